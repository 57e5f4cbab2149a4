''' <summary>Defines the properties for a point on a plot. Implements IABObject, ICloneable and IComparable.</summary>
<DebuggerStepThrough()> _
Friend NotInheritable Class ABPoint
    Implements IABObject
    Implements ICloneable
    Implements IComparable(Of ABPoint)

#Region "private fields"
    ''' <summary>
    ''' _A and _B are distances in inches from the A and B stakes (A = Aft * 12 + Ain, Acm = A *
    ''' 2.54). Every setter keeps the inch, feet/inch and centimetre forms in step.
    ''' </summary>
    Private _Series As ABSeries
    Private _IsValid As Boolean
    Private _Label As String
    Private _Number As Integer
    Private _PlotCoordinates As PointF
    Private _ScreenCoordinates As PointF
    Private _A As Double
    Private _B As Double
    Private _Aft As Double
    Private _Ain As Double
    Private _Bft As Double
    Private _Bin As Double
    Private _Acm As Double
    Private _Bcm As Double
    Private _Tag As Object
    ''' <summary>
    ''' Orphan points never raise the document dirty event. Only the orphan constructor,
    ''' SetOrphanPoint and Clone set this flag.
    ''' </summary>
    Private _IsOrphanPoint As Boolean
#End Region

    ' Constructors
#Region "Constructors"
    ''' <summary>Default constructor, points of this type will not calculate label numbers, is_valid, 
    ''' or trigger a document dirty event.</summary>
    ''' <remarks></remarks>
    Private Sub New()
    End Sub

    ''' <summary>Creates an orphan point useful for graphing temporary points.
    ''' The point will not belong to any series, will not calculate its label number,
    ''' is_valid, or trigger a document dirty event.</summary>
    ''' <param name="ABSeries">ABSeries, the plot's PseudoSeries will be used.</param>
    ''' <remarks></remarks>
    Public Sub New(ABSeries As ABSeries)
        ' No label is set, so Label and ToString return Nothing until one is assigned. The number
        ' is fixed at 1.
        _Series = ABSeries
        _IsOrphanPoint = True
        _Number = 1
    End Sub

    ''' <summary>Instantiates a point and instance variables. Does not calculate coordinates.</summary>
    ''' <param name="ABSeries">Series on which the point belongs.</param>
    ''' <param name="Label"></param>
    ''' <remarks></remarks>
    Public Sub New(ABSeries As ABSeries, Label As String)
        _Series = ABSeries
        _Label = Label
        ' _Series must be assigned before this call because GetPointNumber reads the series' break
        ' flag and prefix.
        _Number = GetPointNumber()
    End Sub
#End Region

#Region "Clipboard functions"
    ''' <summary>Flips the Y coordinate of the plot, does nothing if empty.</summary>
    ''' <remarks></remarks>
    Public Sub FlipYCoordinate()
        ' Only the sign of Y changes. A, B, validity and the screen coordinate are left as they
        ' are, and no dirty event is raised.
        If _PlotCoordinates.IsEmpty = False Then _PlotCoordinates.Y = _PlotCoordinates.Y * -1
    End Sub

    ''' <summary>Resets all of the point's data to empty.</summary>
    ''' <remarks></remarks>
    Public Sub SetEmpty()
        _A = 0 : _B = 0 : _Aft = 0 : _Ain = 0 : _Bft = 0 : _Bin = 0 : _Acm = 0 : _Bcm = 0
        _PlotCoordinates = PointF.Empty : _ScreenCoordinates = PointF.Empty : _IsValid = False
        ' Raised for non-orphan points even if the point was already empty.
        If _IsOrphanPoint = False Then _Series.Plot.Document.SetDocumentDirty(True)
    End Sub

    ''' <summary>Sets A and B, and calculates Aft/Ain/Bft/Bin. Triggers coordinate calculations so it
    ''' triggers the document's dirty and IsValid event if called by a series' decendant point.</summary>
    ''' <param name="A">Distance from A stake.</param>
    ''' <param name="B">Distance from B stake.</param>
    Public Sub SetData(A As Double, B As Double)
        _A = A
        _B = B

        ' Example: A = 100 in gives Acm = 254.00. Centimetres are rounded to two decimals, while A
        ' itself is kept as passed.
        _Acm = Math.Round(A * 2.54, 2)
        _Bcm = Math.Round(B * 2.54, 2)

        ' Convert does the feet/inch split. The Aft and Ain setters later rebuild A as Aft * 12 +
        ' Ain, so both forms have to agree.
        Controls.LengthTextBox.Common.Convert(A, _Aft, _Ain, 2)
        Controls.LengthTextBox.Common.Convert(B, _Bft, _Bin, 2)

        CalculateCoordinates()
    End Sub

    ''' <summary>Sets A and B by using feet and inches, and calculates A and B. Triggers coordinate calculations so it
    ''' triggers the document's dirty and IsValid event if called by a series' decendant point.</summary>
    ''' <param name="Aft">A in feet</param>
    ''' <param name="Ain">A in inches</param>
    ''' <param name="Bft">B in feet</param>
    ''' <param name="Bin">B in inches</param>
    Public Sub SetData(Aft As Double, Ain As Double, Bft As Double, Bin As Double)
        _Aft = Aft : _Ain = Ain : _Bft = Bft : _Bin = Bin
        ' Example: 5 ft 3 in gives A = 63 in and Acm = 160.02. Feet and inches are stored as
        ' given.
        _A = Aft * 12 + Ain : _B = Bft * 12 + Bin

        _Acm = Math.Round(_A * 2.54, 2)
        _Bcm = Math.Round(_B * 2.54, 2)

        CalculateCoordinates()
    End Sub

    ''' <summary>Resets the current point's data from the OtherPoint's data.</summary>
    ''' <param name="OtherPoint"></param>
    Public Sub CopyFrom(OtherPoint As ABPoint)
        ' Copies measurements, coordinates and validity only. Label, number, series, orphan flag
        ' and tag stay unchanged, and nothing is recalculated or marked dirty.
        With OtherPoint
            _PlotCoordinates = .PlotCoordinates
            _ScreenCoordinates = .ScreenCoordinates
            _A = .A
            _B = .B
            _Aft = .Aft
            _Ain = .Ain
            _Bft = .Bft
            _Bin = .Bin
            _Acm = .Acm
            _Bcm = .Bcm
            _IsValid = .IsValid
        End With
    End Sub

    ''' <summary>Sets A and B from PlotLocation, and triggers coordinate calculations so it
    ''' triggers the document's dirty and IsValid event if called by a series' decendant point.</summary>
    ''' <param name="PlotLocation"></param>
    ''' <remarks>Resets the screen coordinates.</remarks>
    Public Sub SetPlotCoordinate(PlotLocation As PointF)
        ' Stake A is at the plot origin and stake B is at (StakeDistance, 0). Example: stake
        ' distance 100 and location (36, 48) give A = 60 and B = 80.
        Dim A As Double = Math.Sqrt((PlotLocation.X ^ 2) + (PlotLocation.Y ^ 2))
        Dim B As Double = Math.Sqrt(((_Series.Plot.StakeDistance - PlotLocation.X) ^ 2) + (PlotLocation.Y ^ 2))
        SetData(A, B)

        ' Distances carry no sign, so the recalculated Y comes back non-negative. This puts a
        ' location below the X axis back on that side.
        If PlotLocation.Y < 0 Then _PlotCoordinates.Y = _PlotCoordinates.Y * -1
        ' The plot position changed, so CalculateScreenCoordinates must run before the point can
        ' be drawn or hit-tested.
        _ScreenCoordinates = Point.Empty
    End Sub

    ''' <summary>Resets the ScreenCoordinates to empty.</summary>
    ''' <remarks></remarks>
    Public Sub ResetScreenCoordinates()
        _ScreenCoordinates = Point.Empty
    End Sub

    ''' <summary>Swaps A/Aft/Ain and B/Bft/Bin and ACM/BCM. Triggers coordinate calculations so it
    ''' triggers the document's dirty and IsValid event if called by a series' decendant point.</summary>
    ''' <remarks></remarks>
    Public Sub SwapData()
        ' All four forms are swapped together so that A, feet/inches and centimetres stay paired.
        Dim Temp As Double = _A : _A = _B : _B = Temp
        Temp = _Aft : _Aft = _Bft : _Bft = Temp
        Temp = _Ain : _Ain = _Bin : _Bin = Temp
        Temp = _Acm : _Acm = _Bcm : _Bcm = Temp

        ' The triangle check is symmetric in A and B, so swapping never changes validity. On the
        ' primary plot the point mirrors across x = StakeDistance / 2, e.g. (36, 48) becomes (64,
        ' 48) for stake distance 100.
        If _IsValid Then CalculateCoordinates()
    End Sub

    ''' <summary>Make this point an orphan point.</summary>
    ''' <remarks>The _Series is changed from its series to the PseudoSeries. The label
    ''' will be removed, setting the number property to zero if attempted.
    ''' <para>Because this method does not trigger a calculation call, the point
    ''' will have to be manually calculated for a screen coordinate to exist.</para>
    ''' </remarks>
    Public Sub SetOrphanPoint()
        ' The plot must be read through the old series before it is replaced. The number is not
        ' recomputed here and keeps its last value.
        _Series = _Series.Plot.PseudoSeries
        _IsOrphanPoint = True
        _Label = String.Empty
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' An object that contains data to associate with this point
    ''' </summary>
    ''' <value>Any object containing useful data.</value>
    ''' <returns>Null (Nothing) if not set, returns the last assigned
    ''' value.</returns>
    ''' <remarks>
    ''' No events or calculations occur by setting this value.
    ''' </remarks>
    Public Property Tag As Object
        Get
            Return _Tag
        End Get
        Set(ByVal value As Object)
            _Tag = value
        End Set
    End Property

    ''' <summary>Alphanumeric string for identifying the point. Changes the _Number.</summary>
    ''' <value>New label.</value>
    ''' <returns>The current label.</returns>
    ''' <remarks>The number property will become 1 if the series prefix is not applied and the new
    ''' label has a non-numeric string.</remarks>
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal value As String)
            _Label = value
            ' The number is recalculated on every assignment, even when the label is the same.
            _Number = GetPointNumber()
        End Set
    End Property

    ''' <summary>The point number, calculates anytime the label changes.</summary>
    ''' <value>Numerical representation of the label.</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Number() As Integer
        Get
            Return _Number
        End Get
    End Property

    ''' <summary>True if the point does not belong to a series, false otherwise.</summary>
    ''' <value></value>
    ''' <returns>Boolean</returns>
    ''' <remarks>Orphan points are not supposed to call a calculation and doesn't trigger a
    ''' document dirty event.</remarks>
    Public ReadOnly Property IsOrphanPoint() As Boolean
        Get
            Return _IsOrphanPoint
        End Get
    End Property

    ''' <summary>Reference to the series at which this point belongs.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Orphan points will have the PseudoSeries.</remarks>
    Public ReadOnly Property Series() As ABSeries
        Get
            Return _Series
        End Get
    End Property

    ''' <summary>Point's location in the plot's coordinates.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>If the point cannot be plotted, the returned point is empty.</remarks>
    Public ReadOnly Property PlotCoordinates() As PointF
        Get
            Return _PlotCoordinates
        End Get
    End Property

    ''' <summary>Point's location in the screen coordinates.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>If the point cannot be plotted, the returned point is empty.</remarks>
    Public ReadOnly Property ScreenCoordinates() As PointF
        Get
            Return _ScreenCoordinates
        End Get
    End Property

    ''' <summary>Exposes the X coordinate of the plot location.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PlotX() As Single
        Get
            Return _PlotCoordinates.X
        End Get
    End Property

    ''' <summary>Exposes the Y coordinate of the plot location.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PlotY() As Single
        Get
            Return _PlotCoordinates.Y
        End Get
    End Property

    ''' <summary>Gets AND sets A. A value change triggers Aft/Ain/Acm calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property A() As Double
        Get
            Return _A
        End Get
        Set(ByVal value As Double)
            ' The equality check skips recalculation and the dirty event when the value does not
            ' change. The other unit setters follow the same rule.
            If _A <> value Then
                _A = value
                Controls.LengthTextBox.Common.Convert(_A, _Aft, _Ain, 2)
                _Acm = Math.Round(_A * 2.54, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets B. A value change triggers Bft/Bin/Bcm calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property B() As Double
        Get
            Return _B
        End Get
        Set(ByVal value As Double)
            If _B <> value Then
                _B = value
                Controls.LengthTextBox.Common.Convert(_B, _Bft, _Bin, 2)
                _Bcm = Math.Round(_B * 2.54, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets Aft. A value change triggers A/Acm calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Aft() As Double
        Get
            Return _Aft
        End Get
        Set(ByVal value As Double)
            If _Aft <> value Then
                _Aft = value
                ' Uses the current _Ain. Example: Aft = 5 with Ain = 3 gives A = 63 and Acm =
                ' 160.02.
                _A = _Aft * 12 + _Ain
                _Acm = Math.Round(_A * 2.54, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets Ain. A value change triggers A/Acm calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Ain() As Double
        Get
            Return _Ain
        End Get
        Set(ByVal value As Double)
            If _Ain <> value Then
                _Ain = value
                _A = _Aft * 12 + _Ain
                _Acm = Math.Round(_A * 2.54, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets Bft. A value change triggers B/Bcm calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Bft() As Double
        Get
            Return _Bft
        End Get
        Set(ByVal value As Double)
            If _Bft <> value Then
                _Bft = value
                _B = _Bft * 12 + _Bin
                _Bcm = Math.Round(_B * 2.54, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets Bin. A value change triggers B/Bcm calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Bin() As Double
        Get
            Return _Bin
        End Get
        Set(ByVal value As Double)
            If _Bin <> value Then
                _Bin = value
                _B = _Bft * 12 + _Bin
                _Bcm = Math.Round(_B * 2.54, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets ACM. A value change triggers A/Aft/Ain calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Acm() As Double
        Get
            Return _Acm
        End Get
        Set(ByVal value As Double)
            If _Acm <> value Then
                _Acm = value
                ' A is rounded to three decimals, e.g. Acm = 100 gives A = 39.37. Acm itself is
                ' kept as entered, not recomputed from A.
                _A = Math.Round(_Acm / 2.54, 3)
                Controls.LengthTextBox.Common.Convert(_A, _Aft, _Ain, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

    ''' <summary>Gets AND sets BCM. A value change triggers B/Bft/Bin calculations.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Bcm() As Double
        Get
            Return _Bcm
        End Get
        Set(ByVal value As Double)
            If _Bcm <> value Then
                _Bcm = value
                _B = Math.Round(_Bcm / 2.54, 3)
                Controls.LengthTextBox.Common.Convert(_B, _Bft, _Bin, 2)
                CalculateCoordinates()
            End If
        End Set
    End Property

#End Region

#Region "Private methods"
    ''' <summary>Calculates the coordinate given the A and B values, all other coordinates are reset and 
    ''' Is_valid is set as calculation results. DirtyDocument is triggered if the coordinates changes.</summary>
    ''' <param name="IsInitializing">Boolean, true will still calculate the plot coordinates, but 
    ''' do not change the peripherals which handles points being displayed and a document dirty event.
    ''' Elements such as the button/status bar and dirty document events will be triggered by the ABGraphScreen 
    ''' once the screen is done initializing.</param>
    Public Sub CalculateCoordinates(Optional IsInitializing As Boolean = False)
        ' A successful calculation always raises the dirty event, even if the coordinates did not
        ' move. A failure raises it only when the point goes from valid to invalid.
        If CalculatePlotCoordinates() = True Then
            _IsValid = True
            ' IsInitializing suppresses only the event. Coordinates and validity are still
            ' updated.
            If _IsOrphanPoint = False AndAlso IsInitializing = False Then _Series.Plot.Document.SetDocumentDirty(True)
        Else
            If _IsValid = True Then
                _IsValid = False
                If _IsOrphanPoint = False AndAlso IsInitializing = False Then _Series.Plot.Document.SetDocumentDirty(True)
            End If
        End If
    End Sub

    ''' <summary>Calculates the coordinates for the point below the X axis if it's the primary plot
    ''' or reflects it if it's a secondary plot SecondaryTransformMatrix.</summary>
    ''' <returns>True if calculations successfully completed. False otherwise.</returns>
    ''' <remarks>Screen coordinates will get reset and the plot point will reflect accordingly.</remarks>
    Private Function CalculatePlotCoordinates() As Boolean
        ' make sure plot coordinates are not calculated if it's a secondary plot without a valid SecondaryTransformMatrix,
        ' or they're not calculatable (A = 0 or B = 0 or StakeDistance = 0)
        If _Series.Plot.IsPrimaryPlot = False AndAlso _Series.Plot.IsSecondaryPlotValid = False Then
            _PlotCoordinates = Point.Empty
            ' On every failure path the old screen coordinate is left in place.
            ' CalculateScreenCoordinates clears it for invalid points.
            Return False
        End If

        Dim StakeDistance As Double = _Series.Plot.StakeDistance
        ' A zero stake distance or zero A would divide by zero in the cosine below.
        If (StakeDistance <= 0) OrElse (_A <= 0) OrElse (_B <= 0) Then
            _PlotCoordinates = Point.Empty
            Return False
        End If

        ' Law of cosines: SigmaXY is the cosine of the angle at stake A. Example: stake distance
        ' 100, A = 60, B = 80 give (10000 + 3600 - 6400) / 12000 = 0.6.
        Dim SigmaXY As Double = ((StakeDistance ^ 2) + (_A ^ 2) - (_B ^ 2)) / (2 * StakeDistance * _A)

        ' Coordinate set to empty if the sigma_xy angle cannot be calculated
        If Math.Abs(SigmaXY) > 1 Then
            ' Outside -1 to 1 the three lengths cannot form a triangle. Example: stake distance
            ' 100 with A = B = 10 gives 5.
            _PlotCoordinates = Point.Empty
            Return False
        End If

        ' Continuing the example: X = 0.6 * 60 = 36 and Y = sqrt(3600 - 1296) = 48. Both are
        ' narrowed to Single, and Y is never negative here. On the stake line the narrowed X can
        ' be a little larger than A in size, so the root's argument is held at 0 and Y is 0.
        _PlotCoordinates.X = CSng(SigmaXY * _A)
        _PlotCoordinates.Y = CSng(Math.Sqrt(Math.Max((_A ^ 2) - (_PlotCoordinates.X ^ 2), 0)))

        ' Transpose/flip the plot coordinates if it's a secondary plot
        If _Series.Plot.IsPrimaryPlot = False Then
            ' The mirrors are applied before the secondary transformation matrix, so the matrix
            ' sees the reflected point.
            If _Series.Plot.FlipX = False Then _PlotCoordinates.Y = (-1) * _PlotCoordinates.Y
            If _Series.Plot.FlipY = True Then _PlotCoordinates.X = (-1) * _PlotCoordinates.X
            Tools.ApplyTransformPoint(_PlotCoordinates, _Series.Plot.SecondaryTransformationMatrix)
        End If

        ' Reset screen coordinate
        _ScreenCoordinates = Point.Empty
        Return True
    End Function

#End Region

#Region "Public Methods"
    ''' <summary>Returns the distance to OtherPoint's coordinates.</summary>
    ''' <param name="OtherPoint"></param>
    ''' <returns>Distance in plot unit. Returns 0 if either coordinate isn't valid.</returns>
    ''' <remarks></remarks>
    Public Function GetDistanceTo(OtherPoint As ABPoint) As Double
        ' Returns 0 both for invalid points and for coincident ones, so 0 alone does not mean
        ' invalid.
        If Me.IsValid AndAlso OtherPoint.IsValid Then
            Return Math.Sqrt(((_PlotCoordinates.X - OtherPoint._PlotCoordinates.X) ^ 2) + ((_PlotCoordinates.Y - OtherPoint._PlotCoordinates.Y) ^ 2))
        Else
            Return 0
        End If
    End Function

    ''' <summary>Sets the default point number based on the label.</summary>
    ''' <returns>Integer</returns>
    ''' <remarks>Number defaults to 1 for the following cases:
    ''' <list type="bullet">
    ''' <item>_Label is null or empty.</item>
    ''' <item>Point doesn't belong to the break series and its label doesn't contain the prefix and the suffix is ''not'' a valid integer.</item>
    ''' <item>Point belongs to the break series and its label isn't the defined break point labels.</item>
    ''' </list>
    ''' <para>The label does not need to be a valid number unless it's an integer without the prefix.</para>
    ''' </remarks>
    Private Function GetPointNumber() As Integer
        ' An empty label numbers as 1, the same as an unparseable one.
        If String.IsNullOrEmpty(_Label) Then Return 1

        If _Series.IsBreakSeries Then
            ' Labels are matched against the four configured names. If two settings hold the same
            ' text, the first case wins.
            Select Case _Label
                Case My.Settings.ShallowBreakPoint1 : Return 1
                Case My.Settings.ShallowBreakPoint2 : Return 2
                Case My.Settings.HopperBreakPoint1 : Return 3
                Case My.Settings.HopperBreakPoint2 : Return 4
                Case Else : Return 1
            End Select
        End If

        ' Use the integer following the series prefix as the point number, default to 1 otherwise.
        ' Default to a point number of 1 if no series prefix and the label is not a valid integer.
        If String.IsNullOrEmpty(_Series.Prefix) Then
            Dim PointNumber As Integer
            ' Integer.TryParse accepts a sign and surrounding spaces, so "-3" numbers as -3.
            ' Values outside the Integer range fall back to 1.
            If Integer.TryParse(_Label, PointNumber) Then Return PointNumber
            Return 1
        End If

        If _Label.Length < _Series.Prefix.Length Then Return 1

        ' The leading characters are skipped by length and not compared with the prefix. Example:
        ' with prefix "P", "P12" gives 12 and "P" gives 1.
        Dim Suffix As String = _Label.Substring(_Series.Prefix.Length)
        Dim PointInt As Integer
        If Integer.TryParse(Suffix, PointInt) Then Return PointInt

        Return 1
    End Function
#End Region

#Region "IABObject methods and properties"
    ''' <summary>Always returns 'Point'.</summary>
    ''' <value>Property is read-only.</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name() As String Implements IABObject.Name
        Get
            Return "Point"
        End Get
    End Property

    ''' <summary>Returns True if both A and B are valid.</summary>
    ''' <value>Property is read-only.</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
        Get
            Return _IsValid
        End Get
    End Property

    ''' <summary>Whether the drawing object is selectable, generally returns true unless the
    ''' drawings can never be selected.</summary>
    ''' <value>Property is read-only.</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsSelectable() As Boolean Implements IABObject.IsSelectable
        Get
            Return True
        End Get
    End Property

    ''' <summary>Returns True if the screen coordinates is not empty.</summary>
    ''' <value>Property is read-only.</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
        Get
            ' PointF.IsEmpty is true at (0, 0), so a point exactly at the screen origin counts as
            ' undefined.
            Return _ScreenCoordinates.IsEmpty = False
        End Get
    End Property

    ''' <summary>Updates the screen coordinate of the ABPoint.</summary>
    ''' <param name="TransformMatrix">System.Drawing.Drawing2D.Matrix, Transformation matrix 
    ''' used for calculating screen coordinates from PlotCoordinates.</param>
    ''' <remarks></remarks>
    Public Sub CalculateScreenCoordinates(TransformMatrix As System.Drawing.Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
        If _IsValid Then
            ' Invalid points get an empty screen coordinate, which IsScreenCoordinateDefined
            ' reports as undefined.
            _ScreenCoordinates = Tools.GetTransformPoint(_PlotCoordinates, TransformMatrix)
        Else
            _ScreenCoordinates = PointF.Empty
        End If
    End Sub

    ''' <summary>If the mouse is on the point, then return itself so it can be properly
    ''' found as the drag point.</summary>
    ''' <param name="Location">System.Drawing.PointF, mouse location.</param>
    ''' <param name="Tolerance">System.Single, Search radius for snap point as well as treshold for being too close to the boundaries.</param>
    ''' <returns>ABPoint if mouse is on the point, nothing otherwise.</returns>
    ''' <remarks></remarks>
    Public Function GetDragPoint(Location As System.Drawing.PointF, Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
        ' The hit area is a square of side 2 * Tolerance, not a circle. Example: tolerance 5 at
        ' (100, 100) covers 95 to 105 on both axes.
        If Me.IsOn(Location, Tolerance) = True Then
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>The Drag point can now be directly set into.</summary>
    ''' <param name="NewPosition">IABObject, the point whose data is copied into this point.</param>
    ''' <remarks></remarks>
    Public Sub SetDragPointTo(NewPosition As IABObject) Implements IABObject.SetDragPointTo
        ' NewPosition must be an ABPoint, or the cast throws. As with CopyFrom, no dirty event is
        ' raised.
        CopyFrom(CType(NewPosition, ABPoint))
    End Sub

    ''' <summary>Draws an ellipse for a single active point. Does nothing if invalid
    ''' or if the series' visibility is false.</summary>
    ''' <param name="grfx">Graphics</param>
    ''' <remarks></remarks>
    Public Sub DrawActiveState(grfx As Graphics) Implements IABObject.DrawActiveState
        If _IsValid = True AndAlso _Series.Visible = True Then
            ' The screen coordinate must already be calculated. The outline ring is 6 units wider
            ' than the filled dot.
            Dim PointSize As Single = My.Settings.DataPointSize
            ' Draw a filled ellipse for the point and a larger outline around it
            grfx.FillEllipse(Brushes.Red, _ScreenCoordinates.X - (PointSize / 2), _ScreenCoordinates.Y - (PointSize / 2), PointSize, PointSize)
            PointSize = PointSize + 6
            grfx.DrawEllipse(Pens.Yellow, _ScreenCoordinates.X - (PointSize / 2), _ScreenCoordinates.Y - (PointSize / 2), PointSize, PointSize)
        End If
    End Sub

    ''' <summary>Draw the selection state based on a default pen with a data point size thickness.</summary>
    ''' <param name="grfx">Graphics.</param>
    ''' <param name="SelectionPen">Pen, should have DashStyle set to dashed and width
    ''' set to the DataPointSize</param>
    ''' <remarks></remarks>
    Public Sub DrawSelectionState(grfx As System.Drawing.Graphics, SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
        If _IsValid = True AndAlso _Series.Visible = True Then
            ' Same size as the active-state outline, so selection and active markers line up.
            Dim PointSize As Single = My.Settings.DataPointSize + 6
            Dim x As Single = _ScreenCoordinates.X - (PointSize / 2)
            Dim y As Single = _ScreenCoordinates.Y - (PointSize / 2)
            grfx.DrawRectangle(SelectionPen, x, y, PointSize, PointSize)
        End If
    End Sub

    ''' <summary>Draws a filled square centered on the point's screen coordinate.</summary>
    ''' <param name="grfx">System.Drawing.Graphics</param>
    ''' <param name="Brush">System.Drawing.Brush</param>
    ''' <param name="NodeSize">System.Single</param>
    ''' <remarks></remarks>
    Public Sub DrawSquareDot(grfx As System.Drawing.Graphics, Brush As System.Drawing.Brush, NodeSize As Single)
        ' No validity or visibility check is made; the caller decides when to draw.
        grfx.FillRectangle(Brush, New RectangleF(_ScreenCoordinates.X - (NodeSize / 2), _ScreenCoordinates.Y - (NodeSize / 2), NodeSize, NodeSize))
    End Sub

    ''' <summary>True is returned if the location is within +- Tolerance from the drawing.</summary>
    ''' <param name="Location">System.Drawing.PointF</param>
    ''' <param name="Tolerance">System.Single</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsOn(Location As PointF, Tolerance As Single) As Boolean Implements IABObject.IsOn
        Return Me.IsWithinBox(New RectangleF(Location.X - Tolerance, _
                                             Location.Y - Tolerance, _
                                             Tolerance * 2, _
                                             Tolerance * 2))
    End Function

    ''' <summary>Returns true if the point's screen coordinate is within the specified box.</summary>
    ''' <param name="Rectangle">System.Drawing.RectangleF</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsWithinBox(Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
        ' RectangleF.Contains includes the left and top edges but not the right and bottom ones.
        Return Rectangle.Contains(_ScreenCoordinates)
    End Function

    ''' <summary>Returns the current point if it's within the SnapArea.</summary>
    ''' <param name="SnapArea">RectangleF, snap area of points.</param>
    ''' <returns>Current object</returns>
    ''' <remarks></remarks>
    Public Function GetSnapPoint(SnapArea As RectangleF) As IABObject Implements IABObject.GetSnapPoint
        If Me.IsWithinBox(SnapArea) = True Then
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>Returns the plot's X and Y coordinate with a width and height of 0. (points will always be valid with no width and height).</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
        If IsValid = True Then
            ' Uses plot coordinates, not screen ones, with zero size.
            Return New RectangleF(_PlotCoordinates, New SizeF(0, 0))
        End If
        Return RectangleF.Empty
    End Function
#End Region

#Region "ICloneable method"
    ''' <summary>Clone an orphan point with the PseudoSeries.</summary>
    ''' <returns>Cloned orphan point with the Pseudo series</returns>
    ''' <remarks>All data and the label will be kept.</remarks>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The private constructor skips GetPointNumber, so _Number is copied along with the
        ' label. Tag is not copied.
        Dim NewPoint As New ABPoint
        With NewPoint
            ' Clones are orphans on the PseudoSeries, so editing them never marks the document
            ' dirty.
            ._Series = _Series.Plot.PseudoSeries
            ._IsValid = _IsValid
            ._Label = _Label
            ._Number = _Number
            ._PlotCoordinates = _PlotCoordinates
            ._ScreenCoordinates = _ScreenCoordinates
            ._A = _A
            ._B = _B
            ._Aft = _Aft
            ._Ain = _Ain
            ._Bft = _Bft
            ._Bin = _Bin
            ._Acm = _Acm
            ._Bcm = _Bcm
            ._IsOrphanPoint = True
        End With
        Return NewPoint
    End Function
#End Region

#Region "ICompare method"
    Public Function CompareTo(other As ABPoint) As Integer Implements IComparable(Of ABPoint).CompareTo
        ' Points compare by Number only, so labels sharing a number, including every label that
        ' defaults to 1, compare equal. other must not be Nothing.
        Return _Number.CompareTo(other._Number)
    End Function
#End Region

    Public Overrides Function ToString() As String
        ' Returns Nothing for orphan points created without a label.
        Return _Label
    End Function
End Class
