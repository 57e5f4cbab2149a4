' Represents one plot of an ABDocument, holding its stake labels, name, flip flags, stake
' distance, XA/XB/YA/YB values and a list of series. The constructor chooses a primary or
' secondary setup, both of which read their labels, layers, colours and numbering from
' My.Settings. The primary plot gets a fixed four-point break series followed by an empty data
' series, while the secondary plot gets only the data series. A pseudo series is then created for
' either kind but kept outside Series. Assigning the secondary transformation matrix also
' refreshes a stored inverse.
Imports System.ComponentModel.TypeConverter
Imports System.Drawing.Drawing2D
<DebuggerStepThrough()>
Friend NotInheritable Class ABPlot
    Public Sub New(ByVal ABDocument As ABDocument, ByVal IsPrimaryPlot As Boolean)
        ' The setup runs before the pseudo series is created, and _Series is filled only there, so
        ' Series is Nothing until one of the two setup methods has run.
        _Document = ABDocument

        If IsPrimaryPlot Then
            SetupPrimaryPlot()
        Else
            SetupSecondaryPlot()
        End If

        ' The pseudo series is never added to _Series, so code that walks Series does not see it.
        ' The 20 is only the list's starting capacity, not a limit.
        _PseudoSeries = New ABSeries(Me, 20)
        _PseudoSeries.SeriesName = "Pseudo"
    End Sub

    Private Sub SetupPrimaryPlot()
        _LabelA = My.Settings.PrimaryStakeLabel1
        _LabelB = My.Settings.PrimaryStakeLabel2
        _PlotName = "Primary Plot"
        _IsPrimaryPlot = True

        ' Both setups start with X flipped and Y not flipped. The FlipX and FlipY setters can
        ' change this later.
        _FlipX = True
        _FlipY = False

        ' The capacity of 4 matches the four break points added below.
        Dim BreakPointSeries As New ABSeries(Me, 4)

        With BreakPointSeries
            .DrawLines = True
            .Closed = False
            .Removable = False
            .IsBreakSeries = True
            .IsPoolSeries = True
            .SeriesName = "Break Points"
            .SeriesLayer = My.Settings.BreakPointsLayer
            .SeriesColor = My.Settings.ShallowBreakColor
            .LabelColor = My.Settings.ShallowBreakLabel
            .Prefix = String.Empty
            .StartNumber = 1
            ' Points go in as shallow 1, shallow 2, hopper 1, hopper 2. With an empty prefix and a
            ' start number of 1, ResetPointNumbers would label them "1" to "4" in that order.
            .Add(New ABPoint(BreakPointSeries, My.Settings.ShallowBreakPoint1))
            .Add(New ABPoint(BreakPointSeries, My.Settings.ShallowBreakPoint2))
            .Add(New ABPoint(BreakPointSeries, My.Settings.HopperBreakPoint1))
            .Add(New ABPoint(BreakPointSeries, My.Settings.HopperBreakPoint2))
        End With

        ' The data series starts with no points and the default capacity. Unlike the break series
        ' it is marked Closed, and it takes its prefix and start number from settings.
        Dim DataPointSeries As New ABSeries(Me)

        With DataPointSeries
            .DrawLines = True
            .Closed = True
            .Removable = False
            .IsBreakSeries = False
            .IsPoolSeries = True
            .SeriesName = "Data Points"
            .SeriesLayer = My.Settings.DataPointLayer
            .SeriesColor = My.Settings.DataPointColor
            .LabelColor = My.Settings.DataPointLabel
            .Prefix = My.Settings.DataPointNumberPrefix
            .StartNumber = My.Settings.DataPointStartNumber
        End With

        ' The break series sits at index 0 and the data series at index 1. The capacity of 6 only
        ' pre-sizes the list, and it grows if more series are added.
        _Series = New List(Of ABSeries)(6)
        _Series.Add(BreakPointSeries)
        _Series.Add(DataPointSeries)
    End Sub

    Private Sub SetupSecondaryPlot()
        _LabelA = My.Settings.SecondaryStakeLabel1
        _LabelB = My.Settings.SecondaryStakeLabel2
        _PlotName = "Secondary Plot"
        _IsPrimaryPlot = False

        _FlipX = True
        _FlipY = False

        Dim DataPointSeries As New ABSeries(Me)

        With DataPointSeries
            .DrawLines = True
            .Closed = True
            .Removable = False
            .IsBreakSeries = False
            .IsPoolSeries = True
            .SeriesName = "Data Points"
            .SeriesLayer = My.Settings.DataPointLayer
            .SeriesColor = My.Settings.DataPointColor
            .LabelColor = My.Settings.DataPointLabel
            .Prefix = My.Settings.DataPointNumberPrefix
            .StartNumber = My.Settings.DataPointStartNumber
        End With

        ' On a secondary plot the data series is at index 0, because there is no break series.
        _Series = New List(Of ABSeries)(2)
        _Series.Add(DataPointSeries)
    End Sub

    Public ReadOnly Property Document() As ABDocument
        Get
            Return _Document
        End Get
    End Property

    Public ReadOnly Property PseudoSeries() As ABSeries
        Get
            Return _PseudoSeries
        End Get
    End Property

    Public ReadOnly Property IsPrimaryPlot() As Boolean
        Get
            Return _IsPrimaryPlot
        End Get
    End Property

    Public ReadOnly Property PlotName() As String
        Get
            Return _PlotName
        End Get
    End Property

    ''' <summary>
    ''' Plain storage with no validation. It reads 0 until a caller sets it.
    ''' </summary>
    Public Property StakeDistance() As Double
        Get
            Return _StakeDistance
        End Get
        Set(ByVal value As Double)
            _StakeDistance = value
        End Set
    End Property

    Public ReadOnly Property LabelA() As String
        Get
            Return _LabelA
        End Get
    End Property

    Public ReadOnly Property LabelB() As String
        Get
            Return _LabelB
        End Get
    End Property

    ''' <summary>
    ''' The live list is returned, so callers that add or remove series change this plot directly.
    ''' </summary>
    Public ReadOnly Property Series() As List(Of ABSeries)
        Get
            Return _Series
        End Get
    End Property

    Public Property FlipX() As Boolean
        Get
            Return _FlipX
        End Get
        Set(ByVal value As Boolean)
            _FlipX = value
        End Set
    End Property

    Public Property FlipY() As Boolean
        Get
            Return _FlipY
        End Get
        Set(ByVal value As Boolean)
            _FlipY = value
        End Set
    End Property

    ''' <summary>
    ''' XA, XB, YA and YB are stored as given with no range checks, and each is 0 until set.
    ''' </summary>
    Public Property XA() As Double
        Get
            Return _XA
        End Get
        Set(ByVal value As Double)
            _XA = value
        End Set
    End Property

    Public Property XB() As Double
        Get
            Return _XB
        End Get
        Set(ByVal value As Double)
            _XB = value
        End Set
    End Property

    Public Property YA() As Double
        Get
            Return _YA
        End Get
        Set(ByVal value As Double)
            _YA = value
        End Set
    End Property

    Public Property YB() As Double
        Get
            Return _YB
        End Get
        Set(ByVal value As Double)
            _YB = value
        End Set
    End Property

    ''' <summary>
    ''' This is an independent flag. Setting the transformation matrix does not change it.
    ''' </summary>
    Public Property IsSecondaryPlotValid() As Boolean
        Get
            Return _IsSecondaryPlotValid
        End Get
        Set(ByVal value As Boolean)
            _IsSecondaryPlotValid = value
        End Set
    End Property

    ''' <summary>
    ''' The matrix is kept by reference, so later changes to the same Matrix object show through
    ''' this property. The inverse is not recomputed when that happens.
    ''' </summary>
    Public Property SecondaryTransformationMatrix() As Matrix
        Get
            Return _SecondaryTransformationMatrix
        End Get
        Set(ByVal value As Matrix)
            _SecondaryTransformationMatrix = value

            ' Matrix.Invert works in place, so the clone keeps the stored matrix unchanged. A
            ' Nothing or non-invertible matrix, such as one that scales by zero, leaves the
            ' inverse as Nothing, and callers must check for that.
            If Not value Is Nothing AndAlso value.IsInvertible Then
                _SecondaryInvertedTransformationMatrix = value.Clone()
                _SecondaryInvertedTransformationMatrix.Invert()
            Else
                _SecondaryInvertedTransformationMatrix = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is set only through the SecondaryTransformationMatrix setter, so it stays Nothing until
    ''' an invertible matrix has been assigned.
    ''' </summary>
    Public ReadOnly Property SecondaryInvertedTransformationMatrix() As Matrix
        Get
            Return _SecondaryInvertedTransformationMatrix
        End Get
    End Property

    Private _Document As ABDocument
    Private _LabelA As String
    Private _LabelB As String
    Private _PlotName As String
    Private _StakeDistance As Double
    Private _Series As List(Of ABSeries)
    Private _PseudoSeries As ABSeries
    Private _FlipX As Boolean
    Private _FlipY As Boolean
    Private _IsPrimaryPlot As Boolean
    Private _IsSecondaryPlotValid As Boolean
    Private _SecondaryTransformationMatrix As Matrix
    Private _SecondaryInvertedTransformationMatrix As Matrix
    Private _XA As Double
    Private _XB As Double
    Private _YA As Double
    Private _YB As Double
End Class
