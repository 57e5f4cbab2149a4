' Holds one plot document: job and customer details, a primary and a secondary ABPlot with their
' point series, an ordered list of drawing objects with an optional grid, and print options, and
' reads and writes all of it as XML. Opening runs from the file-name constructor through Open and
' OpenABVFile, which reads the root Version attribute and hands the parsed tree to a version 1 or
' version 2 reader. Both readers fill the existing fields and plots in place and link
' drawing-object points to series points that are already loaded, so the plots must be read before
' the drawing objects. Save always writes the version 2 layout through SaveABVFile and its Write
' helpers, then clears the dirty flag. _IsInitializing and _IsDirty are shared with the plots
' through SetDocumentDirty, BeginInit and EndInit, which together decide when DirtyStateChanged
' and RedrawRequired are raised.
Option Strict On
Option Explicit On
Imports System
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Collections
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Ralrilia.Security.SecurityUtilities
''' <summary>
''' Each instance owns its two plots, its print document and its drawing-object list, and passes a
''' reference to itself into the plots and the print document when it creates them.
''' </summary>
Friend NotInheritable Class ABDocument
#Region "Fields"
    'Plot fields
    Private _UnitSystem As Main.UnitSystems
    ''' <summary>
    ''' Saved as the enum's numeric value; on load, a value that does not parse or is not below the
    ''' number of Logos members falls back to the default logo.
    ''' </summary>
    Private _Logo As Main.Logos
    ''' <summary>
    ''' Filled from the current user for new documents, or from the encoded Misc1 record on load;
    ''' Open falls back to the file name when it is still empty after reading.
    ''' </summary>
    Private _CreatedByUser As String
    ''' <summary>
    ''' Overwritten with the current user name each time SaveABVFile runs, just before the Misc
    ''' record is encoded.
    ''' </summary>
    Private _LastSavedByUser As String
    ''' <summary>
    ''' Today for new documents; on load it comes from the Misc1 record, and if it is still
    ''' DateTime.MinValue afterwards, Open uses the file's creation time instead.
    ''' </summary>
    Private _CreatedOnDate As DateTime
    ''' <summary>
    ''' Computer and domain are captured once at creation and are only replaced by values read from
    ''' a file's Misc1 record.
    ''' </summary>
    Private _CreatedOnComputer As String
    Private _CreatedOnDomain As String
    ''' <summary>
    ''' Nothing until a file is opened or saved successfully; IsNewDocument tests it and the
    ''' parameterless Save writes to it.
    ''' </summary>
    Private _FilePath As String
    Private _JobName As String
    Private _Customer As String
    Private _Contact As String
    Private _Address As String
    Private _City As String
    Private _Province As String
    Private _PostalCode As String
    Private _Phone As String
    Private _Fax As String
    Private _Email As String
    Private _Notes As String
    Private _PoolAddress As String
    Private _MeasuredBy As String
    Private _MeasuredByContact As String
    Private _MeasuredByPhone As String
    Private _MeasuredByEmail As String
    ''' <summary>
    ''' Length, Width and Perimeter are only stored, loaded and saved here, each paired with its
    ''' Override flag; nothing in this class computes them from the plots.
    ''' </summary>
    Private _Length As Double
    Private _Width As Double
    Private _Perimeter As Double
    Private _LengthOverride As Boolean
    Private _WidthOverride As Boolean
    Private _PerimeterOverride As Boolean
    'Plot objects
    Private _PrimaryPlot As ABPlot
    Private _SecondaryPlot As ABPlot
    'Drawing fields
    Private _GridObject As ABGrid
    ''' <summary>
    ''' List order is drawing order; MoveForward, MoveBackward, BringToFront and SendToBack reorder
    ''' it and SaveABVFile writes objects in this order. The capacity of 20 only presizes the list.
    ''' </summary>
    Private _DrawingObjectList As List(Of IABObject)
    ''' <summary>
    ''' Document-wide label flag, saved as the DrawLabel attribute and exposed through the DrawLabel
    ''' property.
    ''' </summary>
    Private _DrawLabels As Boolean
    ''' <summary>
    ''' Version 1 files have its sign adjusted by the plot's flip flags on load; version 2 files
    ''' store it as is.
    ''' </summary>
    Private _Rotation As Single
    'Document fields
    Private _IsDirty As Boolean
    ''' <summary>
    ''' While True, SetDocumentDirty still marks the document dirty but raises no RedrawRequired; it
    ''' is True inside both constructors and between BeginInit and EndInit.
    ''' </summary>
    Private _IsInitializing As Boolean

    ''' <summary>
    ''' Declared WithEvents so PrintDocument_PrintPlotNow can relay the print document's
    ''' PrintPlotNow event with this document as sender.
    ''' </summary>
    Private WithEvents _PrintDocument As ABPrintDocument
#End Region
#Region "Events"
    ''' <summary>
    ''' PrintPlotNow relays the print document; GridVisibleChanged comes from AddEntity,
    ''' RemoveEntity and the GridVisible setter; DirtyStateChanged from the clean-to-dirty change
    ''' and each successful Save; RedrawRequired from SetDocumentDirty and EndInit.
    ''' </summary>
    Public Event PrintPlotNow(ByVal sender As Object, ByVal e As EventArgs)
    Public Event GridVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event RedrawRequired(ByVal sender As Object, ByVal e As EventArgs)
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Builds an empty document: feet-and-inches units, the default logo, empty customer strings,
    ''' labels on, measured-by values from user settings and creation details from the current
    ''' machine and user. _FilePath stays Nothing, so IsNewDocument is True.
    ''' </summary>
    Public Sub New()
        _IsInitializing = True
        _UnitSystem = Main.UnitSystems.Imperial_FeetInches
        _Logo = Main.Logos.Ralrilia
        _JobName = String.Empty
        _PoolAddress = String.Empty
        _Customer = String.Empty
        _Contact = String.Empty
        _Address = String.Empty
        _City = String.Empty
        _Province = String.Empty
        _PostalCode = String.Empty
        _Phone = String.Empty
        _Fax = String.Empty
        _Email = String.Empty
        _Notes = String.Empty
        _DrawLabels = True
        ' Measured-by details default from the user's settings, so each new document repeats them;
        ' an opened version 2 file replaces each one only when its attribute is present.
        _MeasuredBy = My.Settings.MeasuredBy
        _MeasuredByContact = My.Settings.MeasuredByContact
        _MeasuredByPhone = My.Settings.MeasuredByPhone
        _MeasuredByEmail = My.Settings.MeasuredByEmail
        _CreatedOnDate = Today
        _CreatedOnComputer = GetLocalComputerName()
        _CreatedOnDomain = GetCurrentUserDomain()
        _CreatedByUser = GetCurrentUserName()
        _LastSavedByUser = String.Empty
        _PrimaryPlot = New ABPlot(Me, True)
        _SecondaryPlot = New ABPlot(Me, False)
        _DrawingObjectList = New List(Of IABObject)(20)
        Me._PrintDocument = New ABPrintDocument(Me)
        _IsInitializing = False
        _IsDirty = False 'We set IsDirty to false as Save checks it before setting the file name and it's important that it always looks as if it was saved
    End Sub

    ''' <summary>
    ''' Creates empty plots, list and print document first and lets Open fill them. String fields
    ''' the file does not supply stay Nothing here, unlike in the parameterless constructor, which
    ''' sets them to empty strings. Drive, directory and file-not-found exceptions from OpenABVFile
    ''' propagate unchanged; any other read failure becomes the generic exception below.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        _IsInitializing = True
        _DrawLabels = True
        _Rotation = 0.0!
        _PrimaryPlot = New ABPlot(Me, True) 'If we set these are fields then they will override anything set by OpenABVFile
        _SecondaryPlot = New ABPlot(Me, False) 'If we set these are fields then they will override anything set by OpenABVFile
        _DrawingObjectList = New List(Of IABObject)(20)
        Me._PrintDocument = New ABPrintDocument(Me)

        'We raise the exception back to the caller
        If (Open(FileName)) Then
            ' The path is stored only after a successful read, so Save() on this instance writes
            ' back to the opened file.
            _FilePath = FileName
        Else
            ' Reached when Open returns False, meaning OpenABVFile caught a failure other than a
            ' missing path; the message names the upper-cased file name only and carries none of
            ' the caught exception's details.
            Throw New Exception(String.Format("Unabled to read '{0}'. The file was damage or in invalid format.", System.IO.Path.GetFileName(FileName.ToUpper)))
        End If
        ' Not reached when an exception is thrown above, but in that case the constructor never
        ' returns an instance to the caller.
        _IsInitializing = False
        _IsDirty = False 'We set IsDirty to false as Save checks it before setting the file name and it's important that it always looked as if it was saved
    End Sub
#End Region
#Region "Load"
    ''' <summary>
    ''' Runs the XML reader and, only on success, fills creation details that older files lack: an
    ''' empty creator becomes the file name without its folder, and a date still at
    ''' DateTime.MinValue becomes the file system's creation time.
    ''' </summary>
    Private Function Open(ByVal FileName As String) As Boolean
        Dim Success As Boolean = OpenABVFile(FileName)

        If Success Then
            'Legacy support
            If String.IsNullOrEmpty(_CreatedByUser) Then _CreatedByUser = IO.Path.GetFileName(FileName)
            If _CreatedOnDate = DateTime.MinValue Then _CreatedOnDate = IO.File.GetCreationTime(FileName)
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Chooses a reader from the root Version attribute parsed as Double: "2.0" goes to the version
    ''' 2 reader, "1.5" to version 1, "3.1" shows a notice and then uses version 2, and "0.9", a
    ''' missing attribute or text that is not a number throws "Unknown file version". Path
    ''' exceptions are rethrown to the caller; every other failure, including malformed XML, a
    ''' missing required node in a version 1 file and that version exception, is caught and returned
    ''' as False.
    ''' </summary>
    Private Function OpenABVFile(ByVal FileName As String) As Boolean
        Try
            Dim doc As XmlDocument = New XmlDocument
            doc.Load(FileName)
            Dim Root As XmlElement = doc.DocumentElement
            Dim VersionAttribute As XmlAttribute = Root.GetAttributeNode("Version")

            Dim FileVersion As Double
            If VersionAttribute IsNot Nothing AndAlso Double.TryParse(VersionAttribute.Value, FileVersion) Then
                If FileVersion >= 3 Then
                    ' Newer files are read with the version 2 reader once the box is dismissed;
                    ' elements and attributes that reader does not know are simply not read.
                    MessageBox.Show(String.Format("{0} was created by a newer version of Ralrilia AB Verifier. The program will now try to load the file but some of the new features might be lost.", IO.Path.GetFileName(FileName).ToUpper), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return OpenABVFileVersion2(doc, Root)
                ElseIf FileVersion >= 2 Then
                    Return OpenABVFileVersion2(doc, Root)
                ElseIf FileVersion >= 1 Then
                    Return OpenABVFileVersion1(doc, Root)
                Else
                    Throw New Exception("Unknown file version.")
                End If
            Else
                Throw New Exception("Unknown file version.")
            End If
        Catch ex As IO.DriveNotFoundException
            Throw ex
        Catch ex As IO.DirectoryNotFoundException
            Throw ex
        Catch ex As IO.FileNotFoundException
            Throw ex
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the version 1 layout, where every node and attribute is required: a missing one raises
    ''' a null reference and a bad number or boolean makes CDbl or CBool throw, and OpenABVFile
    ''' turns either into False. Series are matched by name, and dimension points are read last so
    ''' they can be matched by value against points already loaded.
    ''' </summary>
    Private Function OpenABVFileVersion1(ByVal Document As XmlDocument, ByVal AB_Verifier As XmlElement) As Boolean
        'Load the display and plot orientation
        Dim GraphNode As XmlNode = AB_Verifier.Item("GraphInformation")
        ' Any Display value other than exactly "Imperial" maps to Metric; version 1 has no
        ' inches-only system.
        _UnitSystem = CType(IIf(GraphNode.Attributes("Display").Value = "Imperial", Main.UnitSystems.Imperial_FeetInches, Main.UnitSystems.Metric), Main.UnitSystems)
        _PrimaryPlot.StakeDistance = CDbl(GraphNode.Attributes("StakeDistance").Value)
        ' Version 1 stored orientation as Vertical and Horizontal flags with the opposite sense:
        ' Vertical=True gives FlipX=False, and Horizontal=True gives FlipY=False.
        _PrimaryPlot.FlipX = Not CBool(GraphNode.Attributes("Vertical").Value)
        _PrimaryPlot.FlipY = Not CBool(GraphNode.Attributes("Horizontal").Value)
        ' The stored rotation is multiplied by -1 when FlipY is set and by -1 when FlipX is not
        ' set. Example: 30 with neither flip gives 30 × 1 × -1 = -30, with both flips 30 × -1 × 1
        ' = -30, and with only FlipX 30 × 1 × 1 = 30.
        _Rotation = CSng(GraphNode.Attributes("Rotation").Value) * CSng(IIf(_PrimaryPlot.FlipY, -1.0!, 1.0!)) * CSng(IIf(_PrimaryPlot.FlipX, 1.0!, -1.0!))

        'Load the plot information for legacy support from version 1 XML
        Dim PlotNode As XmlNode = AB_Verifier.Item("PlotInformation")
        _JobName = PlotNode.Attributes("JobName").Value
        _Contact = PlotNode.Attributes("Contact").Value
        ' Version 1 used Company, State and ZipCode; they fill Customer, Province and PostalCode.
        _Customer = PlotNode.Attributes("Company").Value
        _Address = PlotNode.Attributes("Address").Value
        _City = PlotNode.Attributes("City").Value
        _Province = PlotNode.Attributes("State").Value
        _PostalCode = PlotNode.Attributes("ZipCode").Value
        _Phone = PlotNode.Attributes("Phone").Value
        _Fax = PlotNode.Attributes("Fax").Value
        _Email = PlotNode.Attributes("Email").Value
        ' Notes are the inner text of PlotInformation's first child node, whatever that element
        ' is.
        _Notes = PlotNode.FirstChild.InnerText
        ' Length, Width and Perimeter each need both a Value and an Override attribute, or the
        ' whole read fails.
        Dim LengthNode As XmlNode = PlotNode.Item("Length")
        _Length = CDbl(LengthNode.Attributes("Value").Value)
        _LengthOverride = CBool(LengthNode.Attributes("Override").Value)
        Dim WidthNode As XmlNode = PlotNode.Item("Width")
        _Width = CDbl(WidthNode.Attributes("Value").Value)
        _WidthOverride = CBool(WidthNode.Attributes("Override").Value)
        Dim PerimeterNode As XmlNode = PlotNode.Item("Perimeter")
        _Perimeter = CDbl(PerimeterNode.Attributes("Value").Value)
        _PerimeterOverride = CBool(PerimeterNode.Attributes("Override").Value)

        ' Every branch of the Select below assigns it: 0 for the two break series, 1 for the
        ' data-points series and the new index for any other name. The later steps use it to pick
        ' the target series.
        Dim SeriesIndex As Integer
        Dim SeriesName As String

        'No need to do special checking here for legacy files as the older points without labels are no longer being loaded
        'by the ABPoint object, but we are reading the three old points in the correct order. If we ever opened an older (version 2)
        'file with DataPoints but not break points then we have a problem with no legacy points, but there won't be any we'll ever run
        'in to dealing with. The A&B break points will always be there in the older files and they are the 4 points for the Breakseries
        'in the new files, the closest points to the break line inflection points are the last two in the array.
        Dim OldBreakSeries As ABSeries
        ' Holds the current series' Point nodes; it is only used to size a newly created series.
        Dim Dimensionpoints As XmlNodeList
        Dim PointNode As XmlNode
        For Each SeriesNode As XmlNode In AB_Verifier.SelectNodes("SeriesInformation/Series")
            Dimensionpoints = SeriesNode.SelectNodes("Point")
            SeriesName = SeriesNode.Attributes("Name").Value
            ' Names are compared exactly, so "shallow break" in different casing would be treated
            ' as an extra series.
            Select Case SeriesName
                Case "Shallow Break"
                    ' SeriesIndex 0 skips the point loop below. Only the first and last child of
                    ' the node are read as points.
                    SeriesIndex = 0
                    ' Shallow-break points fill entries 0 and 1 of the primary plot's first series
                    ' and hopper-break points fill entries 2 and 3, so that series must already
                    ' hold at least four points.
                    LoadPoint(SeriesNode.FirstChild, _PrimaryPlot.Series(0).Item(0))
                    LoadPoint(SeriesNode.LastChild, _PrimaryPlot.Series(0).Item(1))
                Case "Hopper Break"
                    SeriesIndex = 0
                    LoadPoint(SeriesNode.FirstChild, _PrimaryPlot.Series(0).Item(2))
                    LoadPoint(SeriesNode.LastChild, _PrimaryPlot.Series(0).Item(3))
                Case "Data Points"
                    SeriesIndex = 1
                    ' In version 1 the label flag is stored on the data-points series instead of
                    ' on the graph information.
                    _DrawLabels = CBool(SeriesNode.Attributes("DrawLabels").Value)
                Case Else
                    'Create a new series as we should now be encountering all the extra addittional series
                    '-> note the Dimensionpoints.Count + 1 (there needs to be a BreakSeries in a plot series)
                    OldBreakSeries = New ABSeries(_PrimaryPlot, (Dimensionpoints.Count + 1))
                    With OldBreakSeries
                        .Removable = True 'Mark as removable so we can dispose when plot is removed
                        .SeriesName = SeriesName
                    End With
                    _PrimaryPlot.Series.Add(OldBreakSeries) 'Add a new series to the list
                    ' The series just added is last, so its index is Count - 1; if the plot held
                    ' two series, the first extra series gets index 2.
                    SeriesIndex = _PrimaryPlot.Series.Count - 1
            End Select

            'Load up the series points
            If SeriesIndex >= 1 Then 'No points for Ain & Bin Series
                ' Each Point becomes a new point labelled from its Label attribute and is appended
                ' after LoadPoint fills its A/B values. Index 0 is excluded by the check above, so
                ' the break points set in the Select are not appended a second time.
                With _PrimaryPlot.Series(SeriesIndex)
                    For Each PointNode In SeriesNode.SelectNodes("Point")
                        .Add(LoadPoint(PointNode, New ABPoint(_PrimaryPlot.Series(SeriesIndex), PointNode.Attributes("Label").Value)))
                    Next
                End With
            End If

            'Load up the series info
            _PrimaryPlot.Series(SeriesIndex).Prefix = SeriesNode.Attributes("Prefix").Value
            ' These properties go to whatever SeriesIndex points at, so both break entries write
            ' into series 0 and the one read later sets the final prefix, start number, colours
            ' and other values.
            _PrimaryPlot.Series(SeriesIndex).StartNumber = CInt(SeriesNode.Attributes("StartNumber").Value)
            _PrimaryPlot.Series(SeriesIndex).Closed = CBool(SeriesNode.Attributes("Closed").Value)
            _PrimaryPlot.Series(SeriesIndex).DrawLines = CBool(SeriesNode.Attributes("DrawLines").Value)
            _PrimaryPlot.Series(SeriesIndex).SeriesLayer = SeriesNode.Attributes("Layer").Value
            _PrimaryPlot.Series(SeriesIndex).SeriesColor = Color.FromName(SeriesNode.Attributes("SeriesColor").Value)
            _PrimaryPlot.Series(SeriesIndex).LabelColor = Color.FromName(SeriesNode.Attributes("LabelColor").Value)
        Next

        'Load the Dimension points
        'We are going to achieve this by create LienarDimensionEntity rather than calling LoadLeaderEntity as the LeaderEntity is very different and have 
        'been updated much more by the time we reach to version 2 (such as arrow styles and/or text location.
        Dim DimensionpointsLL As XmlNodeList = AB_Verifier.SelectNodes("DimensionPointList/LinearDimension")
        If Not DimensionpointsLL Is Nothing Then
            Dim EndPoint As ABPoint
            Dim StartPoint As ABPoint
            Dim DimensionPointNode As XmlElement
            For Each DimensionPointNode In DimensionpointsLL
                'We will duplicate the DimensionPoint Points here to save us from doing it in every Document Change area.
                StartPoint = GetDrawingObjectPoint1(DimensionPointNode.Item("StartPoint"))
                EndPoint = GetDrawingObjectPoint1(DimensionPointNode.Item("EndPoint"))
                ' Version 1 dimensions use the two-point constructor, so their text, line and
                ' arrow styles come from the class's defaults instead of from the file.
                _DrawingObjectList.Add(New ABLinearDimension(StartPoint, EndPoint))
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the version 2 layout tolerantly: every element and attribute is optional, and a
    ''' missing or unreadable value falls back to a default or to the value the field already holds.
    ''' Both plots are read before DrawingObjects because GetDrawingObjectPoint2 looks up points by
    ''' series name and label in the loaded plots. Exceptions that still escape, such as a series
    ''' Point without a Label, reach OpenABVFile's catch and make the open fail.
    ''' </summary>
    Private Function OpenABVFileVersion2(ByVal Document As XmlDocument, ByVal AB_Verifier As XmlElement) As Boolean
        'Load the display and plot orientation
        Dim GraphNode As XmlNode = AB_Verifier.Item("GraphInformation")
        If GraphNode IsNot Nothing Then
            Dim UnitSystemAttribute As XmlAttribute = GraphNode.Attributes("Display")
            If UnitSystemAttribute IsNot Nothing Then
                ' Display holds the enum name as Save writes it; an unmatched name, including
                ' version 1's "Imperial", falls to feet-and-inches, while a missing attribute
                ' leaves the unit system unchanged.
                Select Case UnitSystemAttribute.Value
                    Case Main.UnitSystems.Metric.ToString
                        _UnitSystem = Main.UnitSystems.Metric
                    Case Main.UnitSystems.Imperial_InchesOnly.ToString
                        _UnitSystem = Main.UnitSystems.Imperial_InchesOnly
                    Case Else
                        _UnitSystem = Main.UnitSystems.Imperial_FeetInches
                End Select
            End If

            Dim LogoAttribute As XmlAttribute = GraphNode.Attributes("Logo")
            Dim LogoAttributeValue As Integer
            ' The value must parse as an integer and be below the number of Logos members; for
            ' example, with three members "2" is accepted and "3" gives the default logo.
            If LogoAttribute IsNot Nothing AndAlso Integer.TryParse(LogoAttribute.Value, LogoAttributeValue) AndAlso LogoAttributeValue < [Enum].GetValues(GetType(Main.Logos)).Length Then
                _Logo = CType(LogoAttributeValue, Main.Logos)
            Else
                _Logo = Main.Logos.Ralrilia
            End If

            Dim RotationAttribute As XmlAttribute = GraphNode.Attributes("Rotation")
            ' TryParse writes straight into the field; a missing or unreadable value leaves the
            ' rotation at 0.
            If RotationAttribute Is Nothing OrElse Not Single.TryParse(RotationAttribute.Value, _Rotation) Then
                _Rotation = 0
            End If

            Dim DrawLabelsAttribute As XmlAttribute = GraphNode.Attributes("DrawLabel")
            ' A missing or unreadable DrawLabel value turns labels on.
            If DrawLabelsAttribute Is Nothing OrElse Not Boolean.TryParse(DrawLabelsAttribute.Value, _DrawLabels) Then
                _DrawLabels = True
            End If
        End If

        'Load the plot information
        Dim PlotInfoNode As XmlNode = AB_Verifier.Item("PlotInformation")
        If PlotInfoNode IsNot Nothing Then
            Dim JobNameAttribute As XmlAttribute = PlotInfoNode.Attributes("JobName")
            ' Each text field is replaced only when its attribute exists; otherwise it keeps what
            ' the constructor gave it, which is Nothing when a file is being opened.
            If JobNameAttribute IsNot Nothing Then _JobName = JobNameAttribute.Value

            Dim PoolAddress As XmlAttribute = PlotInfoNode.Attributes("PoolAddress")
            If PoolAddress IsNot Nothing Then _PoolAddress = PoolAddress.Value

            Dim ContactAttribute As XmlAttribute = PlotInfoNode.Attributes("Contact")
            If ContactAttribute IsNot Nothing Then _Contact = ContactAttribute.Value

            Dim CustomerAttribute As XmlAttribute = PlotInfoNode.Attributes("Customer")
            If CustomerAttribute IsNot Nothing Then _Customer = CustomerAttribute.Value

            Dim AddressAttribute As XmlAttribute = PlotInfoNode.Attributes("Address")
            If AddressAttribute IsNot Nothing Then _Address = AddressAttribute.Value

            Dim CityAttribute As XmlAttribute = PlotInfoNode.Attributes("City")
            If CityAttribute IsNot Nothing Then _City = CityAttribute.Value

            Dim ProvinceAttribute As XmlAttribute = PlotInfoNode.Attributes("Province")
            If ProvinceAttribute IsNot Nothing Then _Province = ProvinceAttribute.Value

            Dim PostalCodeAttribute As XmlAttribute = PlotInfoNode.Attributes("PostalCode")
            If PostalCodeAttribute IsNot Nothing Then _PostalCode = PostalCodeAttribute.Value

            Dim PhoneAttribute As XmlAttribute = PlotInfoNode.Attributes("Phone")
            If PhoneAttribute IsNot Nothing Then _Phone = PhoneAttribute.Value

            Dim FaxAttribute As XmlAttribute = PlotInfoNode.Attributes("Fax")
            If FaxAttribute IsNot Nothing Then _Fax = FaxAttribute.Value

            Dim EmailAttribute As XmlAttribute = PlotInfoNode.Attributes("Email")
            If EmailAttribute IsNot Nothing Then _Email = EmailAttribute.Value

            Dim MeasuredByAttribute As XmlAttribute = PlotInfoNode.Attributes("MeasuredBy")
            If MeasuredByAttribute IsNot Nothing Then _MeasuredBy = MeasuredByAttribute.Value

            Dim MeasuredByContactAttribute As XmlAttribute = PlotInfoNode.Attributes("MeasuredByContact")
            If MeasuredByContactAttribute IsNot Nothing Then _MeasuredByContact = MeasuredByContactAttribute.Value

            Dim MeasuredByPhoneAttribute As XmlAttribute = PlotInfoNode.Attributes("MeasuredByPhone")
            If MeasuredByPhoneAttribute IsNot Nothing Then _MeasuredByPhone = MeasuredByPhoneAttribute.Value

            Dim MeasuredByEmailAttribute As XmlAttribute = PlotInfoNode.Attributes("MeasuredByEmail")
            If MeasuredByEmailAttribute IsNot Nothing Then _MeasuredByEmail = MeasuredByEmailAttribute.Value

            ' Save writes Notes as the first child element of PlotInformation, before Length,
            ' Width and Perimeter, so files saved here always have Notes in that position.
            If PlotInfoNode.FirstChild IsNot Nothing Then _Notes = PlotInfoNode.FirstChild.InnerText

            Dim LengthNode As XmlNode = PlotInfoNode.Item("Length")
            If LengthNode IsNot Nothing Then
                Dim LengthValue As XmlAttribute = LengthNode.Attributes("Value")
                ' The TryParse results are not checked: an unreadable value sets the field to 0 or
                ' False instead of keeping its earlier value.
                If LengthValue IsNot Nothing Then Double.TryParse(LengthValue.Value, _Length)

                Dim LengthOverride As XmlAttribute = LengthNode.Attributes("Override")
                If LengthOverride IsNot Nothing Then Boolean.TryParse(LengthOverride.Value, _LengthOverride)
            End If

            Dim WidthNode As XmlNode = PlotInfoNode.Item("Width")
            If WidthNode IsNot Nothing Then
                Dim WidthValue As XmlAttribute = WidthNode.Attributes("Value")
                If WidthValue IsNot Nothing Then Double.TryParse(WidthValue.Value, _Width)

                Dim WidthOverride As XmlAttribute = WidthNode.Attributes("Override")
                If WidthOverride IsNot Nothing Then Boolean.TryParse(WidthOverride.Value, _WidthOverride)
            End If

            Dim PerimeterNode As XmlNode = PlotInfoNode.Item("Perimeter")
            If PerimeterNode IsNot Nothing Then
                Dim PerimeterValue As XmlAttribute = PerimeterNode.Attributes("Value")
                If PerimeterValue IsNot Nothing Then Double.TryParse(PerimeterValue.Value, _Perimeter)

                Dim PerimeterOverride As XmlAttribute = PerimeterNode.Attributes("Override")
                If PerimeterOverride IsNot Nothing Then Boolean.TryParse(PerimeterOverride.Value, _PerimeterOverride)
            End If
        End If

        'Load the primary plot
        Dim PrimaryPlotNode As XmlNode = AB_Verifier.Item("PrimaryPlot")
        If PrimaryPlotNode IsNot Nothing Then
            Dim StakeDistanceAttribute As XmlAttribute = PrimaryPlotNode.Attributes("StakeDistance")
            ' The plot property is passed ByRef; VB copies the value in and writes the result back
            ' through the setter after the call, so a parsed value lands in the plot, and any
            ' failure is then reset to 0 explicitly.
            If StakeDistanceAttribute Is Nothing OrElse Not Double.TryParse(StakeDistanceAttribute.Value, _PrimaryPlot.StakeDistance) Then
                _PrimaryPlot.StakeDistance = 0.0
            End If

            Dim FlipXAttribute As XmlAttribute = PrimaryPlotNode.Attributes("FlipX")
            If FlipXAttribute Is Nothing OrElse Not Boolean.TryParse(FlipXAttribute.Value, _PrimaryPlot.FlipX) Then
                _PrimaryPlot.FlipX = False
            End If

            Dim FlipYAttribute As XmlAttribute = PrimaryPlotNode.Attributes("FlipY")
            If FlipYAttribute Is Nothing OrElse Not Boolean.TryParse(FlipYAttribute.Value, _PrimaryPlot.FlipY) Then
                _PrimaryPlot.FlipY = False
            End If

            ' Position in document order, not the series name, decides the mapping: the first two
            ' Series elements update the plot's built-in series 0 and 1, and each later one
            ' becomes a new removable series.
            Dim PrimarySeriesIndex As Integer = 0

            For Each SeriesNode As XmlNode In PrimaryPlotNode.SelectNodes("Series")
                Dim Series As ABSeries = Nothing
                Dim PointNodeList As XmlNodeList = SeriesNode.SelectNodes("Point")

                Select Case PrimarySeriesIndex
                    ' Built-in series keep the name and pool flag set by the plot. Only the
                    ' properties in the block below come from the file.
                    Case 0
                        Series = _PrimaryPlot.Series(0)
                    Case 1
                        Series = _PrimaryPlot.Series(1)
                    Case Else
                        ' A new series defaults its name to "Extra Points", its layer to "PLOT"
                        ' and its pool flag to False when those attributes are missing.
                        Series = New ABSeries(_PrimaryPlot, PointNodeList.Count)
                        With Series
                            Dim NameAttribute As XmlAttribute = SeriesNode.Attributes("Name")
                            If NameAttribute Is Nothing Then
                                .SeriesName = "Extra Points"
                            Else
                                .SeriesName = NameAttribute.Value
                            End If

                            ' Prefix and Layer are read again in the shared block below; here they
                            ' only seed the new series before it is added.
                            Dim NewPrefixAttribute As XmlAttribute = SeriesNode.Attributes("Prefix")
                            If NewPrefixAttribute IsNot Nothing Then
                                .Prefix = NewPrefixAttribute.Value
                            End If

                            Dim LayerAttribute As XmlAttribute = SeriesNode.Attributes("Layer")
                            If LayerAttribute Is Nothing Then
                                .SeriesLayer = "PLOT"
                            Else
                                .SeriesLayer = LayerAttribute.Value
                            End If

                            Dim PoolSeriesAttribute As XmlAttribute = SeriesNode.Attributes("PoolSeries")
                            ' IsPoolSeries is passed ByRef through the property, so a successful
                            ' parse writes it directly; a missing or bad value leaves it False.
                            If PoolSeriesAttribute Is Nothing OrElse Not Boolean.TryParse(PoolSeriesAttribute.Value, .IsPoolSeries) Then
                                .IsPoolSeries = False
                            End If
                            .Removable = True 'Mark as removable so we can dispose when plot is removed
                        End With
                        _PrimaryPlot.Series.Add(Series) 'Add a new series to the list
                End Select

                'Set the series properties
                With Series
                    ' From here on the same rules apply to built-in and new series: Prefix and
                    ' Layer change only when present, StartNumber defaults to 1, and DrawLines and
                    ' Visible default to True.
                    Dim PrefixAttribute As XmlAttribute = SeriesNode.Attributes("Prefix")
                    If PrefixAttribute IsNot Nothing Then
                        .Prefix = PrefixAttribute.Value
                    End If

                    Dim LayerAttribute As XmlAttribute = SeriesNode.Attributes("Layer")
                    If LayerAttribute IsNot Nothing Then
                        .SeriesLayer = LayerAttribute.Value
                    End If

                    Dim StartNumberAttribute As XmlAttribute = SeriesNode.Attributes("StartNumber")
                    If StartNumberAttribute IsNot Nothing Then
                        If Not Integer.TryParse(StartNumberAttribute.Value, .StartNumber) Then .StartNumber = 1
                    Else
                        .StartNumber = 1
                    End If

                    Dim DrawLinesAttribute As XmlAttribute = SeriesNode.Attributes("DrawLines")
                    If DrawLinesAttribute IsNot Nothing Then
                        If Not Boolean.TryParse(DrawLinesAttribute.Value, .DrawLines) Then .DrawLines = True
                    Else
                        .DrawLines = True
                    End If

                    Dim ClosedAtribute As XmlAttribute = SeriesNode.Attributes("Closed")
                    If ClosedAtribute IsNot Nothing Then
                        ' Closed defaults to the opposite of IsBreakSeries, so a break series
                        ' stays open and any other series is closed unless the file says
                        ' otherwise.
                        If Not Boolean.TryParse(ClosedAtribute.Value, .Closed) Then .Closed = Not .IsBreakSeries
                    Else
                        .Closed = Not .IsBreakSeries
                    End If

                    Dim VisibleAttribute As XmlAttribute = SeriesNode.Attributes("Visible")
                    If VisibleAttribute IsNot Nothing Then
                        If Not Boolean.TryParse(VisibleAttribute.Value, .Visible) Then .Visible = True
                    Else
                        .Visible = True
                    End If

                    Dim SeriesColorAttribute As XmlAttribute = SeriesNode.Attributes("SeriesColor")
                    If SeriesColorAttribute Is Nothing Then
                        .SeriesColor = System.Drawing.Color.Green
                    Else
                        ' A SeriesColor value is looked up by name; green is used when the
                        ' attribute is missing or the lookup throws, and LabelColor below falls
                        ' back to white in the same way.
                        Try
                            .SeriesColor = System.Drawing.Color.FromName(SeriesColorAttribute.Value)
                        Catch ex As Exception
                            .SeriesColor = System.Drawing.Color.Green
                        End Try
                    End If

                    Dim LabelColorAttribute As XmlAttribute = SeriesNode.Attributes("LabelColor")
                    If LabelColorAttribute Is Nothing Then
                        .LabelColor = System.Drawing.Color.White
                    Else
                        Try
                            .LabelColor = System.Drawing.Color.FromName(LabelColorAttribute.Value)
                        Catch ex As Exception
                            .LabelColor = System.Drawing.Color.White
                        End Try
                    End If
                End With

                ' Break-series points are never appended: up to the first four Point elements
                ' update the series' existing points in place, by position. Example: three Point
                ' elements update points 0 to 2 and leave point 3 as it was; a fifth element is
                ' ignored.
                If Series.IsBreakSeries Then
                    For I As Integer = 0 To Math.Min(PointNodeList.Count, 4) - 1
                        LoadPoint(PointNodeList(I), Series(I))
                    Next
                Else
                    ' Every other series gets one new point per element, labelled from the Label
                    ' attribute, which must be present.
                    For Each PointNode As XmlNode In PointNodeList
                        Series.Add(LoadPoint(PointNode, New ABPoint(Series, PointNode.Attributes("Label").Value)))
                    Next
                End If
                PrimarySeriesIndex += 1
            Next
        End If

        'Load the secondary plot
        Dim SecondaryPlotNode As XmlNode = AB_Verifier.Item("SecondaryPlot")
        If SecondaryPlotNode IsNot Nothing Then
            ' The secondary plot reads the same stake distance and flip attributes as the primary
            ' plot, plus XA, XB, YA and YB; each becomes 0 or False when it is missing or
            ' unreadable.
            Dim StakeDistanceAttribute As XmlAttribute = SecondaryPlotNode.Attributes("StakeDistance")
            If StakeDistanceAttribute Is Nothing OrElse Not Double.TryParse(StakeDistanceAttribute.Value, _SecondaryPlot.StakeDistance) Then
                _SecondaryPlot.StakeDistance = 0.0
            End If

            Dim FlipXAttribute As XmlAttribute = SecondaryPlotNode.Attributes("FlipX")
            If FlipXAttribute Is Nothing OrElse Not Boolean.TryParse(FlipXAttribute.Value, _SecondaryPlot.FlipX) Then
                _SecondaryPlot.FlipX = False
            End If

            Dim FlipYAttribute As XmlAttribute = SecondaryPlotNode.Attributes("FlipY")
            If FlipYAttribute Is Nothing OrElse Not Boolean.TryParse(FlipYAttribute.Value, _SecondaryPlot.FlipY) Then
                _SecondaryPlot.FlipY = False
            End If

            Dim XA_Attribute As XmlAttribute = SecondaryPlotNode.Attributes("XA")
            If XA_Attribute Is Nothing OrElse Not Double.TryParse(XA_Attribute.Value, _SecondaryPlot.XA) Then
                _SecondaryPlot.XA = 0.0
            End If

            Dim XB_Attribute As XmlAttribute = SecondaryPlotNode.Attributes("XB")
            If XB_Attribute Is Nothing OrElse Not Double.TryParse(XB_Attribute.Value, _SecondaryPlot.XB) Then
                _SecondaryPlot.XB = 0.0
            End If

            Dim YA_Attribute As XmlAttribute = SecondaryPlotNode.Attributes("YA")
            If YA_Attribute Is Nothing OrElse Not Double.TryParse(YA_Attribute.Value, _SecondaryPlot.YA) Then
                _SecondaryPlot.YA = 0.0
            End If

            Dim YB_Attribute As XmlAttribute = SecondaryPlotNode.Attributes("YB")
            If YB_Attribute Is Nothing OrElse Not Double.TryParse(YB_Attribute.Value, _SecondaryPlot.YB) Then
                _SecondaryPlot.YB = 0.0
            End If

            ' The secondary plot has one built-in series, at index 0, and every later series is
            ' added. Unlike the primary plot, Visible is not read here.
            Dim SecondarySeriesIndex As Integer = 0

            For Each SeriesNode As XmlNode In SecondaryPlotNode.SelectNodes("Series")
                Dim Series As ABSeries = Nothing
                Dim PointNodeList As XmlNodeList = SeriesNode.SelectNodes("Point")

                Select Case SecondarySeriesIndex
                    Case 0
                        Series = _SecondaryPlot.Series(0)
                    Case Else
                        ' New secondary series get the same defaults as the primary plot's extra
                        ' series: "Extra Points", layer "PLOT" and no pool flag.
                        Series = New ABSeries(_SecondaryPlot, PointNodeList.Count)
                        With Series
                            Dim NameAttribute As XmlAttribute = SeriesNode.Attributes("Name")
                            If NameAttribute Is Nothing Then
                                .SeriesName = "Extra Points"
                            Else
                                .SeriesName = NameAttribute.Value
                            End If

                            Dim PrefixAttribute As XmlAttribute = SeriesNode.Attributes("Prefix")
                            If PrefixAttribute IsNot Nothing Then
                                .Prefix = PrefixAttribute.Value
                            End If

                            Dim LayerAttribute As XmlAttribute = SeriesNode.Attributes("Layer")
                            If LayerAttribute Is Nothing Then
                                .SeriesLayer = "PLOT"
                            Else
                                .SeriesLayer = LayerAttribute.Value
                            End If

                            Dim PoolSeriesAttribute As XmlAttribute = SeriesNode.Attributes("PoolSeries")
                            If PoolSeriesAttribute Is Nothing OrElse Not Boolean.TryParse(PoolSeriesAttribute.Value, .IsPoolSeries) Then
                                .IsPoolSeries = False
                            End If
                            .Removable = True 'Mark as removable so we can dispose when plot is removed
                        End With
                        _SecondaryPlot.Series.Add(Series) 'Add a new series to the list
                End Select

                'Set the series properties
                With Series
                    Dim PrefixAttribute As XmlAttribute = SeriesNode.Attributes("Prefix")
                    If PrefixAttribute IsNot Nothing Then
                        .Prefix = PrefixAttribute.Value
                    End If

                    Dim LayerAttribute As XmlAttribute = SeriesNode.Attributes("Layer")
                    If LayerAttribute IsNot Nothing Then
                        .SeriesLayer = LayerAttribute.Value
                    End If

                    Dim StartNumberAttribute As XmlAttribute = SeriesNode.Attributes("StartNumber")
                    If StartNumberAttribute IsNot Nothing Then
                        If Not Integer.TryParse(StartNumberAttribute.Value, .StartNumber) Then .StartNumber = 1
                    Else
                        .StartNumber = 1
                    End If

                    Dim DrawLinesAttribute As XmlAttribute = SeriesNode.Attributes("DrawLines")
                    If DrawLinesAttribute IsNot Nothing Then
                        If Not Boolean.TryParse(DrawLinesAttribute.Value, .DrawLines) Then .DrawLines = True
                    Else
                        .DrawLines = True
                    End If

                    Dim ClosedAtribute As XmlAttribute = SeriesNode.Attributes("Closed")
                    If ClosedAtribute IsNot Nothing Then
                        If Not Boolean.TryParse(ClosedAtribute.Value, .Closed) Then .Closed = Not .IsBreakSeries
                    Else
                        .Closed = Not .IsBreakSeries
                    End If

                    Dim SeriesColorAttribute As XmlAttribute = SeriesNode.Attributes("SeriesColor")
                    If SeriesColorAttribute Is Nothing Then
                        .SeriesColor = System.Drawing.Color.Green
                    Else
                        Try
                            .SeriesColor = System.Drawing.Color.FromName(SeriesColorAttribute.Value)
                        Catch ex As Exception
                            .SeriesColor = System.Drawing.Color.Green
                        End Try
                    End If

                    Dim LabelColorAttribute As XmlAttribute = SeriesNode.Attributes("LabelColor")
                    If LabelColorAttribute Is Nothing Then
                        .LabelColor = System.Drawing.Color.White
                    Else
                        Try
                            .LabelColor = System.Drawing.Color.FromName(LabelColorAttribute.Value)
                        Catch ex As Exception
                            .LabelColor = System.Drawing.Color.White
                        End Try
                    End If
                End With
                ' Every secondary series, the built-in one at index 0 included, has its points
                ' appended, so the built-in series is filled from the file instead of being
                ' updated in place.
                For Each PointNode As XmlNode In PointNodeList
                    Series.Add(LoadPoint(PointNode, New ABPoint(Series, PointNode.Attributes("Label").Value)))
                Next
                SecondarySeriesIndex += 1
            Next
        End If

        ' Each child element is dispatched by its name and unknown names are skipped; SaveABVFile
        ' writes the Grid element inside DrawingObjects, so the grid arrives through this same
        ' loop.
        Dim DrawingObjectsNode As XmlNode = AB_Verifier.Item("DrawingObjects")
        If DrawingObjectsNode IsNot Nothing AndAlso DrawingObjectsNode.HasChildNodes Then
            For Each DrawingObjectNode As XmlNode In DrawingObjectsNode.ChildNodes
                Select Case DrawingObjectNode.Name
                    Case "LinearDimension"
                        LoadLinearDimensionEntity(DrawingObjectNode)
                    Case "PerimeterDimension"
                        LoadPerimeterDimensionEntity(DrawingObjectNode)
                    Case "Line"
                        LoadLineEntity(DrawingObjectNode)
                    Case "Circle"
                        LoadCircleEntity(DrawingObjectNode)
                    Case "Polygon"
                        LoadPolygonEntity(DrawingObjectNode)
                    Case "Leader"
                        LoadLeaderEntity(DrawingObjectNode)
                    Case "Text"
                        LoadTextEntity(DrawingObjectNode)
                    Case "Grid"
                        LoadGridEntity(DrawingObjectNode)
                End Select
            Next
        End If

        'Load the miscellaneous information
        Dim MiscNode As XmlNode = AB_Verifier.Item("Misc")
        If MiscNode IsNot Nothing Then
            ' Misc1 holds five "|"-separated fields shifted by Encode: creator, last saver,
            ' domain, computer and the creation date as an OLE Automation number. They are applied
            ' only when exactly five parts come back and the fifth parses, so a "|" inside any of
            ' the values makes the whole record be ignored and Open's fallbacks apply.
            Dim MiscAttribute As XmlAttribute = MiscNode.Attributes("Misc1")
            If MiscAttribute IsNot Nothing Then
                Dim MiscString As String() = Decode(MiscAttribute.Value, 13).Split("|"c)
                Dim CreatedOnDateOA As Double
                If MiscString.Length = 5 AndAlso Double.TryParse(MiscString(4), CreatedOnDateOA) Then
                    _CreatedByUser = MiscString(0)
                    _LastSavedByUser = MiscString(1)
                    _CreatedOnDomain = MiscString(2)
                    _CreatedOnComputer = MiscString(3)
                    _CreatedOnDate = Date.FromOADate(CreatedOnDateOA)
                End If
            End If
        End If

        'Load the print informations
        Dim PrintInfoNode As XmlNode = AB_Verifier.Item("PrintInformation")
        If PrintInfoNode IsNot Nothing Then
            ' Each print flag is assigned only when it is present and parses; otherwise the print
            ' document keeps its own default.
            Dim PrintTitleBlockAttribute As XmlAttribute = PrintInfoNode.Attributes("TitleBlock")
            Dim PrintTitleBlockAttributeValue As Boolean
            If PrintTitleBlockAttribute IsNot Nothing AndAlso Boolean.TryParse(PrintTitleBlockAttribute.Value, PrintTitleBlockAttributeValue) Then _PrintDocument.PrintTitleBlock = PrintTitleBlockAttributeValue

            Dim PrintGridAttribute As XmlAttribute = PrintInfoNode.Attributes("Grid")
            Dim PrintGridAttributeValue As Boolean
            If PrintGridAttribute IsNot Nothing AndAlso Boolean.TryParse(PrintGridAttribute.Value, PrintGridAttributeValue) Then _PrintDocument.PrintGrid = PrintGridAttributeValue

            Dim PrintDimensionsAttribute As XmlAttribute = PrintInfoNode.Attributes("Dimensions")
            Dim PrintDimensionsAttributeValue As Boolean
            If PrintDimensionsAttribute IsNot Nothing AndAlso Boolean.TryParse(PrintDimensionsAttribute.Value, PrintDimensionsAttributeValue) Then _PrintDocument.PrintDimensions = PrintDimensionsAttributeValue

            Dim PrintDrawingObjectsAttribute As XmlAttribute = PrintInfoNode.Attributes("DrawingObjects")
            Dim PrintDrawingObjectsAttributeValue As Boolean
            If PrintDrawingObjectsAttribute IsNot Nothing AndAlso Boolean.TryParse(PrintDrawingObjectsAttribute.Value, PrintDrawingObjectsAttributeValue) Then _PrintDocument.PrintDrawingObjects = PrintDrawingObjectsAttributeValue

            Dim PrintTextsAttribute As XmlAttribute = PrintInfoNode.Attributes("TextAndLeader")
            Dim PrintTextsAttributeValue As Boolean
            If PrintTextsAttribute IsNot Nothing AndAlso Boolean.TryParse(PrintTextsAttribute.Value, PrintTextsAttributeValue) Then _PrintDocument.PrintTexts = PrintTextsAttributeValue

            Dim Point1Node As XmlNode = PrintInfoNode.Item("WindowPt1")
            Dim Point2Node As XmlNode = PrintInfoNode.Item("WindowPt2")

            ' The window corners are applied only when both exist; Save leaves them out when
            ' PrintExtents is set, so such files keep the print document's default window.
            If Point1Node IsNot Nothing AndAlso Point2Node IsNot Nothing Then
                ' The corners go through GetDrawingObjectPoint2, so a corner saved from a series
                ' point is linked back to that same point object after loading.
                _PrintDocument.PrintWindow_Point1 = GetDrawingObjectPoint2(PrintInfoNode.Item("WindowPt1"))
                _PrintDocument.PrintWindow_Point2 = GetDrawingObjectPoint2(PrintInfoNode.Item("WindowPt2"))
            End If
        End If

        ' Returns True whenever nothing throws, even if the root contained none of the expected
        ' elements.
        Return True
    End Function

#Region "Drawing Object Loading Methods"
    ''' <summary>
    ''' Builds a linear dimension only when both StartPoint and EndPoint elements exist; otherwise
    ''' the element is skipped without notice. Defaults come from user settings and are then
    ''' overridden by whatever the node supplies through the ByRef helpers. A missing TextPoint
    ''' leaves the text position that the ABLinearDimension constructor chose.
    ''' </summary>
    Private Sub LoadLinearDimensionEntity(ByVal LinearDimensionNode As XmlNode)
        With LinearDimensionNode
            Dim StartPointNode As XmlNode = .Item("StartPoint")
            Dim EndPointNode As XmlNode = .Item("EndPoint")
            Dim TextPointNode As XmlNode = .Item("TextPoint")
            If Not (StartPointNode Is Nothing OrElse EndPointNode Is Nothing) Then
                Dim FixedTextLocationAttribute As XmlAttribute = LinearDimensionNode.Attributes("FixedTextLocation")
                Dim FixedTextLocation As Boolean = False
                If Not FixedTextLocationAttribute Is Nothing Then
                    ' On a bad value TryParse sets its output to False, so the text location is
                    ' not fixed.
                    Boolean.TryParse(FixedTextLocationAttribute.Value, FixedTextLocation)
                End If

                'Set up the defaults
                Dim TextFont As Font = Nothing
                Dim TextColor As Color = My.Settings.DefaultDimensionFontColor
                Dim BackColor As Color = My.Settings.DefaultDimensionBackgroundColor
                Dim BorderColor As Color = My.Settings.DefaultDimensionBorderColor
                Dim LineColor As Color = My.Settings.DefaultDimensionLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultDimensionDashStyle
                Dim LineThickness As Single = My.Settings.DefaultDimensionLineThickness
                Dim StartArrowStyle As ABArrowBase.ArrowStyle = CType(My.Settings.DefaultDimensionArrowStyle, ABArrowBase.ArrowStyle)
                Dim ArrowSize As Single = My.Settings.DefaultDimensionArrowSize

                'Get the settings from file
                LoadTextAttributes(LinearDimensionNode, TextFont, TextColor, BackColor, BorderColor)
                LoadLineAttributes(LinearDimensionNode, LineColor, LineStyle, LineThickness)
                ' The two-argument overload reads the single ArrowStyle attribute that SaveABVFile
                ' writes for linear dimensions.
                LoadArrowAttributes(LinearDimensionNode, StartArrowStyle, ArrowSize)

                Dim StartPoint As ABPoint = GetDrawingObjectPoint2(StartPointNode)
                Dim EndPoint As ABPoint = GetDrawingObjectPoint2(EndPointNode)

                Dim NewLinear As New ABLinearDimension(StartPoint, EndPoint, FixedTextLocation, TextFont, TextColor, BorderColor, BackColor, StartArrowStyle, ArrowSize, LineColor, LineStyle, LineThickness)

                If Not (TextPointNode Is Nothing) Then
                    NewLinear.TextPoint = GetDrawingObjectPoint2(TextPointNode)
                End If
                _DrawingObjectList.Add(NewLinear)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as the linear dimension plus a Direction flag, and without arrow attributes; a
    ''' missing or unreadable flag is False.
    ''' </summary>
    Private Sub LoadPerimeterDimensionEntity(ByVal PerimeterDimensionNode As XmlNode)
        With PerimeterDimensionNode
            Dim StartPointNode As XmlNode = .Item("StartPoint")
            Dim EndPointNode As XmlNode = .Item("EndPoint")
            Dim TextPointNode As XmlNode = .Item("TextPoint")
            If Not (StartPointNode Is Nothing OrElse EndPointNode Is Nothing) Then
                Dim FixedTextLocationAttribute As XmlAttribute = PerimeterDimensionNode.Attributes("FixedTextLocation")
                Dim FixedTextLocationAttributeValue As Boolean
                Dim FixedTextLocation As Boolean = False
                If Not FixedTextLocationAttribute Is Nothing AndAlso Boolean.TryParse(FixedTextLocationAttribute.Value, FixedTextLocationAttributeValue) Then
                    FixedTextLocation = FixedTextLocationAttributeValue
                End If

                Dim DirectionAttribute As XmlAttribute = PerimeterDimensionNode.Attributes("Direction")
                Dim DirectionAttributeValue As Boolean
                Dim Direction As Boolean = False
                If Not DirectionAttribute Is Nothing AndAlso Boolean.TryParse(DirectionAttribute.Value, DirectionAttributeValue) Then
                    Direction = DirectionAttributeValue
                End If

                'Set up the defaults
                Dim TextFont As Font = Nothing
                Dim TextColor As Color = My.Settings.DefaultPerimeterDimensionFontColor
                Dim BackColor As Color = My.Settings.DefaultPerimeterDimensionBackgroundColor
                Dim BorderColor As Color = My.Settings.DefaultPerimeterDimensionBorderColor
                Dim LineColor As Color = My.Settings.DefaultPerimeterDimensionLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultPerimeterDimensionDashStyle
                Dim LineThickness As Single = My.Settings.DefaultPerimeterDimensionLineThickness

                'Get the settings from file
                LoadTextAttributes(PerimeterDimensionNode, TextFont, TextColor, BackColor, BorderColor)
                LoadLineAttributes(PerimeterDimensionNode, LineColor, LineStyle, LineThickness)

                Dim StartPoint As ABPoint = GetDrawingObjectPoint2(StartPointNode)
                Dim EndPoint As ABPoint = GetDrawingObjectPoint2(EndPointNode)

                Dim NewPerimeter As New ABPerimeterDimension(StartPoint, EndPoint, Direction, FixedTextLocation, TextFont, TextColor, BorderColor, BackColor, LineColor, LineStyle, LineThickness)

                If Not (TextPointNode Is Nothing) Then
                    NewPerimeter.TextPoint = GetDrawingObjectPoint2(TextPointNode)
                End If
                _DrawingObjectList.Add(NewPerimeter)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Needs both end elements; line and start/end arrow attributes from the file override the
    ''' user-setting defaults.
    ''' </summary>
    Private Sub LoadLineEntity(ByVal LineNode As XmlNode)
        With LineNode
            Dim StartPointNode As XmlNode = .Item("StartPoint")
            Dim EndPointNode As XmlNode = .Item("EndPoint")
            If Not (StartPointNode Is Nothing OrElse EndPointNode Is Nothing) Then
                'Set up the defaults
                Dim LineColor As Color = My.Settings.DefaultLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultLineDashStyle
                Dim LineThickness As Single = My.Settings.DefaultLineThickness
                Dim StartArrowStyle As ABArrowBase.ArrowStyle = CType(My.Settings.DefaultLineStartArrowStyle, ABArrowBase.ArrowStyle)
                Dim EndArrowStyle As ABArrowBase.ArrowStyle = CType(My.Settings.DefaultLineEndArrowStyle, ABArrowBase.ArrowStyle)
                Dim ArrowSize As Single = My.Settings.DefaultLineArrowSize

                'Get the settings from file
                LoadLineAttributes(LineNode, LineColor, LineStyle, LineThickness)
                LoadArrowAttributes(LineNode, StartArrowStyle, EndArrowStyle, ArrowSize)

                'Create the object
                Dim StartPoint As ABPoint = GetDrawingObjectPoint2(StartPointNode)
                Dim EndPoint As ABPoint = GetDrawingObjectPoint2(EndPointNode)
                _DrawingObjectList.Add(New ABLine(StartPoint, EndPoint, StartArrowStyle, EndArrowStyle, ArrowSize, LineColor, LineStyle, LineThickness))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Needs both the centre and the radius point elements; only line attributes are read from the
    ''' file.
    ''' </summary>
    Private Sub LoadCircleEntity(ByVal CircleNode As XmlNode)
        With CircleNode
            Dim CenterPointNode As XmlNode = .Item("CenterPoint")
            Dim RadiusPointNode As XmlNode = .Item("RadiusPoint")
            If Not (CenterPointNode Is Nothing OrElse RadiusPointNode Is Nothing) Then

                'Set up the defaults for a circle
                Dim LineColor As Color = My.Settings.DefaultCircleLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultCircleDashStyle
                Dim LineThickness As Single = My.Settings.DefaultCircleLineThickness

                'Get the settings from file
                LoadLineAttributes(CircleNode, LineColor, LineStyle, LineThickness)

                'Create the object
                Dim CenterPoint As ABPoint = GetDrawingObjectPoint2(CenterPointNode)
                Dim RadiusPoint As ABPoint = GetDrawingObjectPoint2(RadiusPointNode)
                _DrawingObjectList.Add(New ABCircle(CenterPoint, RadiusPoint, LineColor, LineStyle, LineThickness))
            End If
        End With
    End Sub

    ''' <summary>
    ''' A "Polygon" element needs all four corner elements and becomes an ABRectangle, the type
    ''' SaveABVFile writes under that name.
    ''' </summary>
    Private Sub LoadPolygonEntity(ByVal PolygonNode As XmlNode)
        With PolygonNode
            Dim Point1Node As XmlNode = .Item("Point1")
            Dim Point2Node As XmlNode = .Item("Point2")
            Dim Point3Node As XmlNode = .Item("Point3")
            Dim Point4Node As XmlNode = .Item("Point4")
            If Not (Point1Node Is Nothing OrElse Point2Node Is Nothing OrElse Point3Node Is Nothing OrElse Point4Node Is Nothing) Then

                'Set up the defaults for a polygon
                Dim LineColor As Color = My.Settings.DefaultRectangleLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultRectangleDashStyle
                Dim LineThickness As Single = My.Settings.DefaultRectangleLineThickness

                'Get the settings from file
                LoadLineAttributes(PolygonNode, LineColor, LineStyle, LineThickness)

                'Create the object
                Dim Point1 As ABPoint = GetDrawingObjectPoint2(Point1Node)
                Dim Point2 As ABPoint = GetDrawingObjectPoint2(Point2Node)
                Dim Point3 As ABPoint = GetDrawingObjectPoint2(Point3Node)
                Dim Point4 As ABPoint = GetDrawingObjectPoint2(Point4Node)
                _DrawingObjectList.Add(New ABRectangle(Point1, Point2, Point3, Point4, LineColor, LineStyle, LineThickness))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Skipped unless the first child has non-empty text and all three point elements exist. In
    ''' files from SaveABVFile the first child is Contents, because the attribute writers add only
    ''' attributes and Contents is written before the points.
    ''' </summary>
    Private Sub LoadLeaderEntity(ByVal LeaderNode As XmlNode)
        With LeaderNode
            'Query for the text
            Dim LeaderText As String = Nothing
            If Not LeaderNode.FirstChild Is Nothing Then
                LeaderText = LeaderNode.FirstChild.InnerText
            End If

            Dim StartPointNode As XmlNode = .Item("StartPoint")
            Dim EndPointNode As XmlNode = .Item("EndPoint")
            Dim TextPointNode As XmlNode = .Item("TextPoint")
            If Not String.IsNullOrEmpty(LeaderText) AndAlso Not (StartPointNode Is Nothing OrElse EndPointNode Is Nothing OrElse TextPointNode Is Nothing) Then
                'Set up the text defaults
                Dim TextFont As Font = Nothing
                Dim TextColor As Color = My.Settings.DefaultLeaderFontColor
                Dim BackColor As Color = My.Settings.DefaultLeaderBackgroundColor
                Dim BorderColor As Color = My.Settings.DefaultLeaderBorderColor

                'Set up the line defaults
                Dim LineColor As Color = My.Settings.DefaultLeaderLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultLeaderDashStyle
                Dim LineThickness As Single = My.Settings.DefaultLeaderLineThickness

                'Set up the arrow defaults
                Dim StartArrowStyle As ABArrowBase.ArrowStyle = CType(My.Settings.DefaultLeaderStartArrowStyle, ABArrowBase.ArrowStyle)
                Dim EndArrowStyle As ABArrowBase.ArrowStyle = CType(My.Settings.DefaultLeaderEndArrowStyle, ABArrowBase.ArrowStyle)
                Dim ArrowSize As Single = My.Settings.DefaultLeaderArrowSize

                'Get the settings from file
                LoadTextAttributes(LeaderNode, TextFont, TextColor, BackColor, BorderColor)
                LoadLineAttributes(LeaderNode, LineColor, LineStyle, LineThickness)
                LoadArrowAttributes(LeaderNode, StartArrowStyle, EndArrowStyle, ArrowSize)

                'Create the object
                Dim StartPoint As ABPoint = GetDrawingObjectPoint2(StartPointNode)
                Dim EndPoint As ABPoint = GetDrawingObjectPoint2(EndPointNode)
                Dim TextPoint As ABPoint = GetDrawingObjectPoint2(TextPointNode)
                _DrawingObjectList.Add(New ABLeader(StartPoint, EndPoint, TextPoint, LeaderText, TextFont, TextColor, BorderColor, BackColor, StartArrowStyle, EndArrowStyle, ArrowSize, LineColor, LineStyle, LineThickness))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same rule as the leader: the first child's text must be non-empty and a TextPoint must
    ''' exist, otherwise nothing is added.
    ''' </summary>
    Private Sub LoadTextEntity(ByVal TextNode As XmlNode)
        With TextNode
            'Query for the text
            Dim Text As String = Nothing
            If Not TextNode.FirstChild Is Nothing Then
                Text = TextNode.FirstChild.InnerText
            End If

            Dim TextPointNode As XmlNode = .Item("TextPoint")
            If Not String.IsNullOrEmpty(Text) AndAlso Not (TextPointNode Is Nothing) Then
                'Set up the text defaults
                Dim TextFont As Font = Nothing
                Dim TextColor As Color = My.Settings.DefaultTextFontColor
                Dim BackColor As Color = My.Settings.DefaultTextBackgroundColor
                Dim BorderColor As Color = My.Settings.DefaultTextBorderColor

                'Get the settings from file
                LoadTextAttributes(TextNode, TextFont, TextColor, BackColor, BorderColor)

                'Create the object
                Dim TextLocation As ABPoint = GetDrawingObjectPoint2(TextPointNode)
                _DrawingObjectList.Add(New ABText(TextLocation, Text, TextFont, TextColor, BorderColor, BackColor))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds _GridObject whenever all four corners exist, but inserts it into the drawing list at
    ''' index 0 only when Visible parses as True. A hidden grid stays in _GridObject, so GridVisible
    ''' can show it later and Save still writes it.
    ''' </summary>
    Private Sub LoadGridEntity(ByVal GridNode As XmlNode)
        With GridNode
            Dim Point1Node As XmlNode = .Item("Point1")
            Dim Point2Node As XmlNode = .Item("Point2")
            Dim Point3Node As XmlNode = .Item("Point3")
            Dim Point4Node As XmlNode = .Item("Point4")
            If Not (Point1Node Is Nothing OrElse Point2Node Is Nothing OrElse Point3Node Is Nothing OrElse Point4Node Is Nothing) Then
                'Set up the limes default
                Dim LineColor As Color = My.Settings.DefaultGridLineColor
                Dim LineStyle As DashStyle = My.Settings.DefaultGridDashStyle
                Dim LineThickness As Single = My.Settings.DefaultGridLineThickness

                Dim SpaceXValue As Single = My.Settings.DefaultGridSpaceX
                Dim SpaceYValue As Single = My.Settings.DefaultGridSpaceY

                'Get the space distances
                Dim SpaceXAttribute As XmlAttribute = GridNode.Attributes("SpaceX")
                ' A missing or unreadable spacing falls back to the settings default, for SpaceX
                ' here and SpaceY below.
                If SpaceXAttribute Is Nothing OrElse Not Single.TryParse(SpaceXAttribute.Value, SpaceXValue) Then _
                   SpaceXValue = My.Settings.DefaultGridSpaceX

                Dim SpaceYAttribute As XmlAttribute = GridNode.Attributes("SpaceY")
                If SpaceYAttribute Is Nothing OrElse Not Single.TryParse(SpaceYAttribute.Value, SpaceYValue) Then _
                   SpaceYValue = My.Settings.DefaultGridSpaceY

                'Backward compatibiility. Defaults FirstSpace values to value of SpaceX and SpaceY
                Dim FirstSpaceXValue As Single = SpaceXValue
                Dim FirstSpaceYValue As Single = SpaceYValue

                ' Example: a file with SpaceX="2" and no FirstSpaceX gives a first spacing of 2.
                Dim FirstSpaceXAttribute As XmlAttribute = GridNode.Attributes("FirstSpaceX")
                If FirstSpaceXAttribute Is Nothing OrElse Not Single.TryParse(FirstSpaceXAttribute.Value, FirstSpaceXValue) Then _
                   FirstSpaceXValue = SpaceXValue

                Dim FirstSpaceYAttribute As XmlAttribute = GridNode.Attributes("FirstSpaceY")
                If FirstSpaceYAttribute Is Nothing OrElse Not Single.TryParse(FirstSpaceYAttribute.Value, FirstSpaceYValue) Then _
                   FirstSpaceYValue = SpaceYValue

                'Get the settings from file
                LoadLineAttributes(GridNode, LineColor, LineStyle, LineThickness)

                'Create the object
                Dim GridPoint1 As ABPoint = GetDrawingObjectPoint2(Point1Node)
                Dim GridPoint2 As ABPoint = GetDrawingObjectPoint2(Point2Node)
                Dim GridPoint3 As ABPoint = GetDrawingObjectPoint2(Point3Node)
                Dim GridPoint4 As ABPoint = GetDrawingObjectPoint2(Point4Node)
                ' Each Grid element replaces _GridObject, so the last grid read is the one the
                ' document keeps.
                _GridObject = New ABGrid(GridPoint1, GridPoint2, GridPoint3, GridPoint4, LineColor, LineStyle, LineThickness, SpaceXValue, SpaceYValue, FirstSpaceXValue, FirstSpaceYValue)

                'Check if the grid is visible
                Dim GridVisible As Boolean
                Dim GridVisibleAttribute As XmlAttribute = GridNode.Attributes("Visible")
                If Not GridVisibleAttribute Is Nothing AndAlso Boolean.TryParse(GridVisibleAttribute.Value, GridVisible) Then
                    If GridVisible Then
                        _DrawingObjectList.Insert(0, _GridObject)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Always creates a new Font from FontName (default Arial), FontSize (default 11) and the
    ''' numeric FontStyle (default Regular), replacing whatever TextFont held. Colours keep the
    ''' caller's defaults when missing or when the lookup throws. A FontSize of 0 or below makes the
    ''' Font constructor throw, which is not caught here and fails the whole open.
    ''' </summary>
    Private Overloads Sub LoadTextAttributes(ByVal Node As XmlNode, ByRef TextFont As Font, ByRef ForeColor As Color, ByRef BackColor As Color, ByRef BorderColor As Color)
        'Parse the text information
        Dim FontNameAttribute As XmlAttribute = Node.Attributes("FontName")
        Dim FontNameAttributeValue As String

        If FontNameAttribute Is Nothing Then
            FontNameAttributeValue = "Arial"
        Else
            FontNameAttributeValue = FontNameAttribute.Value
        End If

        Dim FontSizeAttribute As XmlAttribute = Node.Attributes("FontSize")
        Dim FontSizeAttributeValue As Single
        If FontSizeAttribute Is Nothing OrElse Not Single.TryParse(FontSizeAttribute.Value, FontSizeAttributeValue) Then
            FontSizeAttributeValue = 11.0!
        End If

        Dim FontStyleAttribute As XmlAttribute = Node.Attributes("FontStyle")
        Dim FontStyleAttributeValue As Integer
        Dim FontStyle As FontStyle
        If FontStyleAttribute Is Nothing OrElse Not Integer.TryParse(FontStyleAttribute.Value, FontStyleAttributeValue) Then
            FontStyle = Drawing.FontStyle.Regular
        Else
            ' FontStyle is a flags enum, so the integer combines styles; for example 3 means Bold
            ' plus Italic, matching the numeric form WriteDrawingTextAttributes writes.
            FontStyle = CType(FontStyleAttributeValue, FontStyle)
        End If
        TextFont = New Font(FontNameAttributeValue, FontSizeAttributeValue, FontStyle)

        Dim ForeColorAttribute As XmlAttribute = Node.Attributes("ForeColor")
        If Not ForeColorAttribute Is Nothing Then
            Try
                ForeColor = Color.FromName(ForeColorAttribute.Value)
            Catch
            End Try
        End If

        Dim BackColorAttribute As XmlAttribute = Node.Attributes("BackColor")
        If Not BackColorAttribute Is Nothing Then
            Try
                ' "0" is checked before the name lookup because Save writes Color.Name, and an
                ' empty colour's name is "0"; this restores "no background".
                If BackColorAttribute.Value = "0" Then
                    BackColor = Color.Empty
                Else
                    BackColor = Color.FromName(BackColorAttribute.Value)
                End If
            Catch
            End Try
        End If

        Dim BorderColorAttribute As XmlAttribute = Node.Attributes("BorderColor")
        If Not BorderColorAttribute Is Nothing Then
            Try
                If BorderColorAttribute.Value = "0" Then
                    BorderColor = Color.Empty
                Else
                    BorderColor = Color.FromName(BorderColorAttribute.Value)
                End If
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the line colour by name, the dash style as an integer cast to DashStyle (for example
    ''' "1" gives Dash) and the thickness through CSng; each keeps the caller's default when it is
    ''' missing or its conversion throws.
    ''' </summary>
    Private Overloads Sub LoadLineAttributes(ByVal Node As XmlNode, ByRef LineColor As Color, ByRef DashStyle As DashStyle, ByRef Thickness As Single)
        'Parse the Line information
        Dim LineColorAttribute As XmlAttribute = Node.Attributes("LineColor")
        If Not LineColorAttribute Is Nothing Then
            Try
                LineColor = Color.FromName(LineColorAttribute.Value)
            Catch
            End Try
        End If

        Dim DashStyleAttribute As XmlAttribute = Node.Attributes("DashStyle")
        Dim DashStyleValue As Integer
        If Not DashStyleAttribute Is Nothing AndAlso Integer.TryParse(DashStyleAttribute.Value, DashStyleValue) Then
            Try
                DashStyle = CType(DashStyleValue, DashStyle)
            Catch
            End Try
        End If

        Dim ThicknessAttribute As XmlAttribute = Node.Attributes("Thickness")
        If Not ThicknessAttribute Is Nothing Then
            Try
                ' CSng parses with the current culture, the same culture Single.ToString uses when
                ' Save writes the value.
                Thickness = CSng(ThicknessAttribute.Value)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Overload for objects with separate start and end arrows; each style and the size change only
    ''' when present and convertible.
    ''' </summary>
    Private Overloads Sub LoadArrowAttributes(ByVal Node As XmlNode, ByRef StartArrowStyle As ABArrowBase.ArrowStyle, ByRef EndArrowStyle As ABArrowBase.ArrowStyle, ByRef ArrowSize As Single)
        'Parse the Arrow information
        Dim StartArrowStyleAttribute As XmlAttribute = Node.Attributes("StartArrowStyle")
        Dim StartArrowStyleValue As Integer
        If Not StartArrowStyleAttribute Is Nothing AndAlso Integer.TryParse(StartArrowStyleAttribute.Value, StartArrowStyleValue) Then
            Try
                StartArrowStyle = CType(StartArrowStyleValue, ABArrowBase.ArrowStyle)
            Catch
            End Try
        End If

        Dim EndArrowStyleAttribute As XmlAttribute = Node.Attributes("EndArrowStyle")
        Dim EndArrowStyleValue As Integer
        If Not EndArrowStyleAttribute Is Nothing AndAlso Integer.TryParse(EndArrowStyleAttribute.Value, EndArrowStyleValue) Then
            Try
                EndArrowStyle = CType(EndArrowStyleValue, ABArrowBase.ArrowStyle)
            Catch
            End Try
        End If

        Dim ArrowSizeAttribute As XmlAttribute = Node.Attributes("ArrowSize")
        If Not ArrowSizeAttribute Is Nothing Then
            Try
                ArrowSize = CSng(ArrowSizeAttribute.Value)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Overload for linear dimensions, which store a single ArrowStyle attribute.
    ''' </summary>
    Private Overloads Sub LoadArrowAttributes(ByVal Node As XmlNode, ByRef ArrowStyle As ABArrowBase.ArrowStyle, ByRef ArrowSize As Single)
        'Parse the Arrow information
        Dim ArrowStyleAttribute As XmlAttribute = Node.Attributes("ArrowStyle")
        Dim ArrowStyleValue As Integer
        If Not ArrowStyleAttribute Is Nothing AndAlso Integer.TryParse(ArrowStyleAttribute.Value, ArrowStyleValue) Then
            Try
                ArrowStyle = CType(ArrowStyleValue, ABArrowBase.ArrowStyle)
            Catch
            End Try
        End If

        Dim ArrowSizeAttribute As XmlAttribute = Node.Attributes("ArrowSize")
        If ArrowSizeAttribute IsNot Nothing Then
            Try
                ArrowSize = CSng(ArrowSizeAttribute.Value)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The Aft, Ain, Bft and Bin attributes are required and a missing one throws. NegativeY="True"
    ''' calls FlipYCoordinate after SetData, matching the flag Save writes from PlotY &lt; 0.
    ''' </summary>
    Private Function LoadPoint(ByVal PointNode As XmlNode, ByVal Point As ABPoint) As ABPoint
        'We return a referenc to the point.  Since classes carry reference rather than values it would update the point we passed in regardless.
        'However, this makes it clear that we are expecting a point back and not just assume that it updates on its own.
        Point.SetData(CDbl(PointNode.Attributes("Aft").Value), CDbl(PointNode.Attributes("Ain").Value), CDbl(PointNode.Attributes("Bft").Value), CDbl(PointNode.Attributes("Bin").Value))
        Dim NegativeYAttribute As XmlAttribute = PointNode.Attributes("NegativeY")
        If Not NegativeYAttribute Is Nothing Then
            Dim NegativeY As Boolean
            If Boolean.TryParse(NegativeYAttribute.Value, NegativeY) Then
                If NegativeY Then Point.FlipYCoordinate()
            End If
        End If
        Return Point
    End Function

    ''' <summary>
    ''' Called only by the version 1 reader. It returns the first point whose four values all match
    ''' exactly, searching the primary plot's series in order and then the secondary's, so
    ''' equal-valued points always resolve to the first one found. With no match it creates a point
    ''' in the primary pseudo series; NegativeY is not read here.
    ''' </summary>
    Private Function GetDrawingObjectPoint1(ByVal PointNode As XmlNode) As ABPoint
        Dim Aft As Double = CDbl(PointNode.Attributes("Aft").Value), Ain As Double = CDbl(PointNode.Attributes("Ain").Value), Bft As Double = CDbl(PointNode.Attributes("Bft").Value), Bin As Double = CDbl(PointNode.Attributes("Bin").Value)

        For Each Series As ABSeries In _PrimaryPlot.Series
            For Each Point As ABPoint In Series
                If Point.Aft = Aft AndAlso Point.Ain = Ain AndAlso Point.Bft = Bft AndAlso Point.Bin = Bin Then
                    Return Point
                End If
            Next
        Next

        For Each Series As ABSeries In _SecondaryPlot.Series 'Now check the secondary plot
            For Each Point As ABPoint In Series
                If Point.Aft = Aft AndAlso Point.Ain = Ain AndAlso Point.Bft = Bft AndAlso Point.Bin = Bin Then
                    Return Point
                End If
            Next
        Next

        Dim NewPoint As New ABPoint(_PrimaryPlot.PseudoSeries)
        NewPoint.SetData(Aft, Ain, Bft, Bin)
        Return NewPoint
    End Function

    ''' <summary>
    ''' Relinks a saved point by SeriesName and PointLabel within the plot named by PrimaryPlot,
    ''' which defaults to True when missing or unreadable; comparisons are case-sensitive. The
    ''' search stops at the first series with that name, even if the label is not there. Example:
    ''' SeriesName "Extra Points" with PointLabel "P3" returns that series' own P3 point object, not
    ''' a copy.
    ''' </summary>
    Private Function GetDrawingObjectPoint2(ByVal PointNode As XmlNode) As ABPoint
        Dim SeriesNameAttribute As XmlAttribute = PointNode.Attributes("SeriesName")

        'If it has a SeriesName then we are working from a version 2 file (or later)
        If Not SeriesNameAttribute Is Nothing AndAlso String.Compare(SeriesNameAttribute.Value, "Pseudo") <> 0 Then '"Pseudo": It prevents the error from older files. String was changed after first versions
            'Determine which plot we are looking for it in
            Dim PrimaryPlotAttribute As XmlAttribute = PointNode.Attributes("PrimaryPlot")
            Dim PrimaryPlot As Boolean
            If PrimaryPlotAttribute Is Nothing OrElse Not Boolean.TryParse(PrimaryPlotAttribute.Value, PrimaryPlot) Then PrimaryPlot = True

            Dim PointLabelAttribute As XmlAttribute = PointNode.Attributes("PointLabel")
            Dim PointLabel As String

            If Not PointLabelAttribute Is Nothing Then
                PointLabel = PointLabelAttribute.Value

                For Each Series As ABSeries In CType(IIf(PrimaryPlot, _PrimaryPlot, _SecondaryPlot), ABPlot).Series
                    'We first need to find the series based on the label
                    If String.Compare(Series.SeriesName, SeriesNameAttribute.Value) = 0 Then
                        'Next we need to find the point on the series based on the Point Label
                        For Each Point As ABPoint In Series
                            If String.Compare(Point.Label, PointLabel) = 0 Then Return Point
                        Next
                        Exit For
                    End If
                Next
            End If
        End If
        ' Reached for a missing or "Pseudo" series name, a missing label or no match; the new
        ' point always goes into the primary plot's pseudo series, even when PrimaryPlot was
        ' False.
        Return LoadPoint(PointNode, New ABPoint(_PrimaryPlot.PseudoSeries))
    End Function
#End Region

#End Region
#Region "Save"
    ''' <summary>
    ''' Saves to _FilePath; for a new document that is Nothing, XmlWriter.Create throws, and
    ''' SaveABVFile reports this in a message box and returns False.
    ''' </summary>
    Public Function Save() As Boolean
        Return Save(_FilePath)
    End Function

    ''' <summary>
    ''' The path and clean state change only after the write succeeds; on failure the document stays
    ''' dirty and keeps its old path. DirtyStateChanged is raised on every successful save, even
    ''' when the document was already clean.
    ''' </summary>
    Public Function Save(ByVal FullName As String) As Boolean
        Dim Success As Boolean = SaveABVFile(FullName)

        If Success Then
            'Set our file path
            _IsDirty = False
            _FilePath = FullName
            RaiseEvent DirtyStateChanged(Me, EventArgs.Empty)
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Always writes the version 2 layout: GraphInformation, PlotInformation, PrintInformation,
    ''' PrimaryPlot, SecondaryPlot, DrawingObjects with the grid at its end, then Misc. The version
    ''' 2 reader finds elements by name, so their order is not needed for reading. Any exception is
    ''' shown in a message box and returns False, and the writer is flushed and closed in Finally in
    ''' both cases.
    ''' </summary>
    Private Function SaveABVFile(ByVal FullName As String) As Boolean
        Dim Writer As XmlWriter = Nothing
        Try
            Dim Settings As New XmlWriterSettings
            Settings.Indent = True
            Writer = XmlWriter.Create(FullName, Settings)
            Writer.WriteStartDocument()
            Writer.WriteComment("This file was generated by AB Verifier version 2.0 application of Ralrilia Industries Ltd.")
            Writer.WriteStartElement("AB_Verifier")
            ' Written as "2.0" whatever version was opened, so a newer file saved here is read
            ' back through the version 2 path without the notice.
            Writer.WriteAttributeString("Version", "2.0")

            'Save the graph information
            Writer.WriteStartElement("GraphInformation")
            Writer.WriteAttributeString("Display", _UnitSystem.ToString)
            ' Logo is written as its number through the "d" format, which is what the reader's
            ' Integer.TryParse expects; Display is written as the enum name.
            Writer.WriteAttributeString("Logo", _Logo.ToString("d"))
            ' Numbers use ToString with the current culture here and in the other writers, and the
            ' readers parse with the current culture as well.
            Writer.WriteAttributeString("Rotation", _Rotation.ToString)
            Writer.WriteAttributeString("DrawLabel", _DrawLabels.ToString)
            Writer.WriteEndElement()

            'Save the plot information
            Writer.WriteStartElement("PlotInformation")
            Writer.WriteAttributeString("JobName", _JobName)
            Writer.WriteAttributeString("PoolAddress", _PoolAddress)
            Writer.WriteAttributeString("Contact", _Contact)
            Writer.WriteAttributeString("Customer", _Customer)
            Writer.WriteAttributeString("Address", _Address)
            Writer.WriteAttributeString("City", _City)
            Writer.WriteAttributeString("Province", _Province)
            Writer.WriteAttributeString("PostalCode", _PostalCode)
            Writer.WriteAttributeString("Phone", _Phone)
            Writer.WriteAttributeString("Fax", _Fax)
            Writer.WriteAttributeString("Email", _Email)
            Writer.WriteAttributeString("MeasuredBy", _MeasuredBy)
            Writer.WriteAttributeString("MeasuredByContact", _MeasuredByContact)
            Writer.WriteAttributeString("MeasuredByPhone", _MeasuredByPhone)
            Writer.WriteAttributeString("MeasuredByEmail", _MeasuredByEmail)
            Writer.WriteElementString("Notes", _Notes)
            Writer.WriteStartElement("Length")
            Writer.WriteAttributeString("Value", _Length.ToString)
            Writer.WriteAttributeString("Override", _LengthOverride.ToString)
            Writer.WriteEndElement()
            Writer.WriteStartElement("Width")
            Writer.WriteAttributeString("Value", _Width.ToString)
            Writer.WriteAttributeString("Override", _WidthOverride.ToString)
            Writer.WriteEndElement()
            Writer.WriteStartElement("Perimeter")
            Writer.WriteAttributeString("Value", _Perimeter.ToString)
            Writer.WriteAttributeString("Override", _PerimeterOverride.ToString)
            Writer.WriteEndElement()
            Writer.WriteEndElement()

            'Save the print information
            Writer.WriteStartElement("PrintInformation")
            Writer.WriteAttributeString("TitleBlock", _PrintDocument.PrintTitleBlock.ToString)
            Writer.WriteAttributeString("Grid", _PrintDocument.PrintGrid.ToString)
            Writer.WriteAttributeString("Dimensions", _PrintDocument.PrintDimensions.ToString)
            Writer.WriteAttributeString("DrawingObjects", _PrintDocument.PrintDrawingObjects.ToString)
            Writer.WriteAttributeString("TextAndLeader", _PrintDocument.PrintTexts.ToString)

            'The print window is only written when print extents is not selected
            If Not _PrintDocument.PrintExtents Then
                WriteXmlDrawingPoint(Writer, "WindowPt1", _PrintDocument.PrintWindow_Point1)
                WriteXmlDrawingPoint(Writer, "WindowPt2", _PrintDocument.PrintWindow_Point2)
            End If
            Writer.WriteEndElement()

            Dim PlotX As ABPlot

            'Save the primary plot
            PlotX = _PrimaryPlot
            Writer.WriteStartElement("PrimaryPlot")
            Writer.WriteAttributeString("StakeDistance", PlotX.StakeDistance.ToString)
            Writer.WriteAttributeString("FlipX", PlotX.FlipX.ToString)
            Writer.WriteAttributeString("FlipY", PlotX.FlipY.ToString)
            ' Series are written in list order, and the reader maps the first two primary series,
            ' and the first secondary series, onto built-in series by that position.
            For Each Series As ABSeries In PlotX.Series
                WriteXmlSeries(Writer, Series)
            Next
            Writer.WriteEndElement()

            'Save the secondary plot
            PlotX = _SecondaryPlot
            Writer.WriteStartElement("SecondaryPlot")
            Writer.WriteAttributeString("StakeDistance", PlotX.StakeDistance.ToString)
            Writer.WriteAttributeString("FlipX", PlotX.FlipX.ToString)
            Writer.WriteAttributeString("FlipY", PlotX.FlipY.ToString)
            Writer.WriteAttributeString("XA", PlotX.XA.ToString)
            Writer.WriteAttributeString("XB", PlotX.XB.ToString)
            Writer.WriteAttributeString("YA", PlotX.YA.ToString)
            Writer.WriteAttributeString("YB", PlotX.YB.ToString)
            For Each Series As ABSeries In PlotX.Series
                WriteXmlSeries(Writer, Series)
            Next
            Writer.WriteEndElement()

            'Save the drawing objects
            Writer.WriteStartElement("DrawingObjects")
            For Each DrawingObject As IABObject In _DrawingObjectList
                ' Objects reporting IsValid False are left out of the file; the grid is written
                ' separately below from _GridObject.
                If Not DrawingObject.IsValid Then Continue For

                ' The type checks run in this order and an object is written under the first type
                ' that matches, with only the attributes that branch writes.
                If TypeOf DrawingObject Is ABLinearDimension Then
                    Dim LinearDimensionEntity As ABLinearDimension = CType(DrawingObject, ABLinearDimension)
                    Writer.WriteStartElement("LinearDimension")
                    Writer.WriteAttributeString("FixedTextLocation", LinearDimensionEntity.IsFixedTextLocation.ToString)
                    WriteDrawingTextAttributes(Writer, CType(DrawingObject, ABTextBase))
                    WriteDrawingLineAttributes(Writer, CType(DrawingObject, ABLineBase))
                    ' Linear dimensions store one ArrowStyle, taken from the start style, which
                    ' the two-argument LoadArrowAttributes reads back.
                    Writer.WriteAttributeString("ArrowStyle", LinearDimensionEntity.StartArrowStyle.ToString("d")) 'Use the numeric value of the enum
                    Writer.WriteAttributeString("ArrowSize", LinearDimensionEntity.ArrowSize.ToString)
                    WriteXmlDrawingPoint(Writer, "StartPoint", LinearDimensionEntity.StartPoint)
                    WriteXmlDrawingPoint(Writer, "EndPoint", LinearDimensionEntity.EndPoint)
                    WriteXmlDrawingPoint(Writer, "TextPoint", LinearDimensionEntity.TextPoint)
                    Writer.WriteEndElement()
                ElseIf TypeOf DrawingObject Is ABPerimeterDimension Then
                    Dim PerimeterDimensionEntity As ABPerimeterDimension = CType(DrawingObject, ABPerimeterDimension)
                    Writer.WriteStartElement("PerimeterDimension")
                    Writer.WriteAttributeString("FixedTextLocation", PerimeterDimensionEntity.IsFixedTextLocation.ToString)
                    Writer.WriteAttributeString("Direction", PerimeterDimensionEntity.Direction.ToString)
                    WriteDrawingTextAttributes(Writer, CType(DrawingObject, ABTextBase))
                    WriteDrawingLineAttributes(Writer, CType(DrawingObject, ABLineBase))
                    WriteXmlDrawingPoint(Writer, "StartPoint", PerimeterDimensionEntity.StartPoint)
                    WriteXmlDrawingPoint(Writer, "EndPoint", PerimeterDimensionEntity.EndPoint)
                    WriteXmlDrawingPoint(Writer, "TextPoint", PerimeterDimensionEntity.TextPoint)
                    Writer.WriteEndElement()
                ElseIf TypeOf DrawingObject Is ABLine Then
                    Dim LineEntity As ABLine = CType(DrawingObject, ABLine)
                    Writer.WriteStartElement("Line")
                    WriteDrawingLineAttributes(Writer, CType(DrawingObject, ABLineBase))
                    WriteDrawingArrowAttributes(Writer, CType(DrawingObject, ABArrowBase))
                    WriteXmlDrawingPoint(Writer, "StartPoint", LineEntity.StartPoint)
                    WriteXmlDrawingPoint(Writer, "EndPoint", LineEntity.EndPoint)
                    Writer.WriteEndElement()
                ElseIf TypeOf DrawingObject Is ABCircle Then
                    Dim CircleObject As ABCircle = CType(DrawingObject, ABCircle)
                    Writer.WriteStartElement("Circle")
                    WriteDrawingLineAttributes(Writer, CType(DrawingObject, ABLineBase))
                    WriteXmlDrawingPoint(Writer, "CenterPoint", CircleObject.CenterPoint)
                    WriteXmlDrawingPoint(Writer, "RadiusPoint", CircleObject.RadiusPoint)
                    Writer.WriteEndElement()
                ElseIf TypeOf DrawingObject Is ABRectangle Then
                    Dim Rectangle As ABRectangle = CType(DrawingObject, ABRectangle)
                    Writer.WriteStartElement("Polygon")
                    WriteDrawingLineAttributes(Writer, CType(DrawingObject, ABLineBase))
                    WriteXmlDrawingPoint(Writer, "Point1", Rectangle.Point1)
                    WriteXmlDrawingPoint(Writer, "Point2", Rectangle.Point2)
                    WriteXmlDrawingPoint(Writer, "Point3", Rectangle.Point3)
                    WriteXmlDrawingPoint(Writer, "Point4", Rectangle.Point4)
                    Writer.WriteEndElement()
                ElseIf TypeOf DrawingObject Is ABLeader Then
                    Dim LeaderEntity As ABLeader = CType(DrawingObject, ABLeader)
                    Writer.WriteStartElement("Leader")
                    WriteDrawingTextAttributes(Writer, CType(DrawingObject, ABTextBase))
                    WriteDrawingLineAttributes(Writer, CType(DrawingObject, ABLineBase))
                    WriteDrawingArrowAttributes(Writer, CType(DrawingObject, ABArrowBase))
                    Writer.WriteElementString("Contents", LeaderEntity.TextString)
                    WriteXmlDrawingPoint(Writer, "StartPoint", LeaderEntity.StartPoint)
                    WriteXmlDrawingPoint(Writer, "EndPoint", LeaderEntity.EndPoint)
                    WriteXmlDrawingPoint(Writer, "TextPoint", LeaderEntity.TextPoint)
                    Writer.WriteEndElement()
                ElseIf TypeOf DrawingObject Is ABText Then
                    Dim TextEntity As ABText = CType(DrawingObject, ABText)
                    Writer.WriteStartElement("Text")
                    WriteDrawingTextAttributes(Writer, CType(DrawingObject, ABTextBase))
                    Writer.WriteElementString("Contents", TextEntity.TextString)
                    WriteXmlDrawingPoint(Writer, "TextPoint", TextEntity.TextPoint)
                    Writer.WriteEndElement()

                End If
            Next

            'Save the grid
            If Not _GridObject Is Nothing Then
                With _GridObject
                    Writer.WriteStartElement("Grid")
                    ' Visible records whether the list currently holds the grid, so a hidden grid
                    ' is saved and reloads hidden.
                    Writer.WriteAttributeString("Visible", _DrawingObjectList.Contains(_GridObject).ToString)
                    Writer.WriteAttributeString("SpaceX", .SpaceX.ToString)
                    Writer.WriteAttributeString("SpaceY", .SpaceY.ToString)
                    Writer.WriteAttributeString("FirstSpaceX", .FirstSpaceX.ToString)
                    Writer.WriteAttributeString("FirstSpaceY", .FirstSpaceY.ToString)
                    WriteDrawingLineAttributes(Writer, _GridObject)
                    WriteXmlDrawingPoint(Writer, "Point1", .Point1)
                    WriteXmlDrawingPoint(Writer, "Point2", .Point2)
                    WriteXmlDrawingPoint(Writer, "Point3", .Point3)
                    WriteXmlDrawingPoint(Writer, "Point4", .Point4)
                    Writer.WriteEndElement()
                End With
            End If
            Writer.WriteEndElement()

            'Save any miscellaneous data
            Writer.WriteStartElement("Misc")
            _LastSavedByUser = GetCurrentUserName()
            ' The five fields are joined with "|" and shifted by Encode with a shift of 13; the
            ' date is written through ToOADate and read back with FromOADate. A "|" inside a user,
            ' domain or computer name changes the field count, and the reader then ignores the
            ' whole record.
            Writer.WriteAttributeString("Misc1", Encode(String.Format("{0}|{1}|{2}|{3}|{4}", _CreatedByUser, _LastSavedByUser, _CreatedOnDomain, _CreatedOnComputer, _CreatedOnDate.ToOADate), 13))
            Writer.WriteEndElement()
            Writer.WriteEndElement()
            Writer.WriteEndDocument()
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("Error saving file '{0}'{1}{2}", System.IO.Path.GetFileName(FullName), ControlChars.NewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not Writer Is Nothing Then
                ' Runs after both success and failure; on success WriteEndDocument has already
                ' closed every open element.
                Writer.Flush()
                Writer.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the font as name, size and numeric style, and the colours through Color.Name;
    ''' Color.Empty's name is "0", which LoadTextAttributes turns back into Color.Empty.
    ''' </summary>
    Private Sub WriteDrawingTextAttributes(ByVal sw As XmlWriter, ByVal TextEntity As ABTextBase)
        With TextEntity
            sw.WriteAttributeString("FontName", .TextFont.Name)
            sw.WriteAttributeString("FontSize", .TextFont.Size.ToString)
            sw.WriteAttributeString("FontStyle", .TextFont.Style.ToString("d"))
            sw.WriteAttributeString("ForeColor", .TextColor.Name)
            sw.WriteAttributeString("BackColor", .BackgroundColor.Name)
            sw.WriteAttributeString("BorderColor", .BorderColor.Name)
        End With
    End Sub

    ''' <summary>
    ''' Arrow styles are written as numbers through the "d" format, matching the Integer.TryParse in
    ''' LoadArrowAttributes.
    ''' </summary>
    Private Sub WriteDrawingArrowAttributes(ByVal sw As XmlWriter, ByVal ArrowEntity As ABArrowBase)
        With ArrowEntity
            sw.WriteAttributeString("StartArrowStyle", .StartArrowStyle.ToString("d"))
            sw.WriteAttributeString("EndArrowStyle", .EndArrowStyle.ToString("d"))
            sw.WriteAttributeString("ArrowSize", .ArrowSize.ToString)
        End With
    End Sub

    ''' <summary>
    ''' Dash style is written as a number and colour by name; LoadLineAttributes reads both back the
    ''' same way.
    ''' </summary>
    Private Sub WriteDrawingLineAttributes(ByVal sw As XmlWriter, ByVal LineEntity As ABLineBase)
        With LineEntity
            sw.WriteAttributeString("LineColor", .LineColor.Name)
            sw.WriteAttributeString("DashStyle", .DashStyle.ToString("d"))
            sw.WriteAttributeString("Thickness", .Thickness.ToString)
        End With
    End Sub

    ''' <summary>
    ''' Writes one Series element with its attributes, then one Point element per point carrying the
    ''' label, the four A/B values and NegativeY from the sign of PlotY. Visible is always "True",
    ''' so every series saved here loads back visible.
    ''' </summary>
    Private Sub WriteXmlSeries(ByVal Writer As XmlWriter, ByVal Series As ABSeries)
        With Series
            'Parse the series information
            Writer.WriteStartElement("Series")
            Writer.WriteAttributeString("Name", .SeriesName)
            Writer.WriteAttributeString("Prefix", .Prefix)
            Writer.WriteAttributeString("StartNumber", .StartNumber.ToString)
            Writer.WriteAttributeString("Layer", .SeriesLayer)

            'Add these four attributes back in now for backward compatibility purposes
            '-When BreakSeries files saved from this version are read by older versions they will create a normal series containing
            'the four points - this carries the break series information in a way that will cause the calculation not to get a break
            'series to work with.
            'Once opened with older software the two changes will be permanent (again, in older version), but they will lose
            'any point with a non 0 label and we can not let that happen.
            'Therefore if we leave them in place the new software will just ignore them in favour of the IsBreakSeries flag
            Writer.WriteAttributeString("BreakSeries", .IsBreakSeries.ToString)
            Writer.WriteAttributeString("PoolSeries", .IsPoolSeries.ToString)
            Writer.WriteAttributeString("DrawLines", .DrawLines.ToString)
            Writer.WriteAttributeString("Closed", .Closed.ToString)
            'This is being saved in case we use it in the future
            Writer.WriteAttributeString("Visible", "True")

            Writer.WriteAttributeString("SeriesColor", .SeriesColor.Name)
            Writer.WriteAttributeString("LabelColor", .LabelColor.Name)
        End With
        'Parse the points
        For Each Point As ABPoint In Series
            Writer.WriteStartElement("Point")
            Writer.WriteAttributeString("Label", Point.Label)
            Writer.WriteAttributeString("Aft", Point.Aft.ToString)
            Writer.WriteAttributeString("Ain", Point.Ain.ToString)
            Writer.WriteAttributeString("Bft", Point.Bft.ToString)
            Writer.WriteAttributeString("Bin", Point.Bin.ToString)
            ' True when PlotY is below zero; LoadPoint then calls FlipYCoordinate after SetData.
            Writer.WriteAttributeString("NegativeY", (Point.PlotY < 0.0!).ToString)
            Writer.WriteEndElement()
        Next
        Writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the point's values plus its plot flag, series name and label, which
    ''' GetDrawingObjectPoint2 uses to relink it on load; Point.Series and its Plot must be set or
    ''' this throws.
    ''' </summary>
    Private Sub WriteXmlDrawingPoint(ByVal Writer As XmlWriter, ByVal PointName As String, ByVal Point As ABPoint)
        Writer.WriteStartElement(PointName)
        Writer.WriteAttributeString("Aft", Point.Aft.ToString)
        Writer.WriteAttributeString("Ain", Point.Ain.ToString)
        Writer.WriteAttributeString("Bft", Point.Bft.ToString)
        Writer.WriteAttributeString("Bin", Point.Bin.ToString)
        Writer.WriteAttributeString("PrimaryPlot", Point.Series.Plot.IsPrimaryPlot.ToString)
        Writer.WriteAttributeString("SeriesName", Point.Series.SeriesName)
        Writer.WriteAttributeString("PointLabel", Point.Label)
        Writer.WriteAttributeString("NegativeY", (Point.PlotY < 0.0!).ToString)
        Writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Adds ByteShift to each character code; with a shift of 13 a character with code 65 becomes
    ''' code 78. Nothing, an empty string or a shift of 0 or less comes back unchanged. Decode with
    ''' the same shift reverses it.
    ''' </summary>
    Private Function Encode(ByVal Source As String, ByVal ByteShift As Integer) As String
        If ByteShift > 0 AndAlso Not String.IsNullOrEmpty(Source) Then
            Dim builder As New StringBuilder(Source.Length)
            For Each Ch As Char In Source
                builder.Append(Chr(Asc(Ch) + ByteShift))
            Next
            Return builder.ToString
        Else
            Return Source
        End If
    End Function

    ''' <summary>
    ''' Subtracts ByteShift from each character code, undoing Encode with the same shift: code 78
    ''' with a shift of 13 becomes 65.
    ''' </summary>
    Private Function Decode(ByVal Source As String, ByVal ByteShift As Integer) As String
        If ByteShift > 0 AndAlso Not String.IsNullOrEmpty(Source) Then
            Dim builder As New StringBuilder(Source.Length)
            For Each Ch As Char In Source
                builder.Append(Chr(Asc(Ch) - ByteShift))
            Next
            Return builder.ToString
        Else
            Return Source
        End If
    End Function
#End Region
#Region "Properties"
    ''' <summary>
    ''' True until a file is opened or saved successfully, or the FilePath setter assigns a path,
    ''' since only those set _FilePath.
    ''' </summary>
    Public ReadOnly Property IsNewDocument() As Boolean
        Get
            Return String.IsNullOrEmpty(_FilePath)
        End Get
    End Property

    ''' <summary>
    ''' True inside the constructors and between BeginInit and EndInit, while SetDocumentDirty holds
    ''' back redraw requests.
    ''' </summary>
    Public ReadOnly Property IsInitializing() As Boolean
        Get
            Return _IsInitializing
        End Get
    End Property

    ''' <summary>
    ''' This setter and the other plain setters below only store the value; none marks the document
    ''' dirty or raises an event, which is left to SetDocumentDirty.
    ''' </summary>
    Public Property UnitSystem() As Main.UnitSystems
        Get
            Return _UnitSystem
        End Get
        Set(ByVal Value As Main.UnitSystems)
            _UnitSystem = Value
        End Set
    End Property

    Public Property Logo() As Main.Logos
        Get
            Return _Logo
        End Get
        Set(ByVal Value As Main.Logos)
            _Logo = Value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' Creation details are read-only and are set only by the constructor or by loading.
    ''' </summary>
    Public ReadOnly Property CreatedOnDate() As DateTime
        Get
            Return _CreatedOnDate
        End Get
    End Property

    Public ReadOnly Property CreatedOnDomain() As String
        Get
            Return _CreatedOnDomain
        End Get
    End Property

    Public ReadOnly Property CreatedOnComputer() As String
        Get
            Return _CreatedOnComputer
        End Get
    End Property

    Public ReadOnly Property CreatedByUser() As String
        Get
            Return _CreatedByUser
        End Get
    End Property

    ''' <summary>
    ''' Empty for a new document until the first save records the current user.
    ''' </summary>
    Public ReadOnly Property LastSavedByUser() As String
        Get
            Return _LastSavedByUser
        End Get
    End Property

    Public Property JobName() As String
        Get
            Return _JobName
        End Get
        Set(ByVal Value As String)
            _JobName = Value
        End Set
    End Property

    Public Property PoolAddress() As String
        Get
            Return _PoolAddress
        End Get
        Set(ByVal Value As String)
            _PoolAddress = Value
        End Set
    End Property

    Public Property Customer() As String
        Get
            Return _Customer
        End Get
        Set(ByVal Value As String)
            _Customer = Value
        End Set
    End Property

    Public Property Contact() As String
        Get
            Return _Contact
        End Get
        Set(ByVal Value As String)
            _Contact = Value
        End Set
    End Property

    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal Value As String)
            _Address = Value
        End Set
    End Property

    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal Value As String)
            _City = Value
        End Set
    End Property

    Public Property Province() As String
        Get
            Return _Province
        End Get
        Set(ByVal Value As String)
            _Province = Value
        End Set
    End Property

    Public Property PostalCode() As String
        Get
            Return _PostalCode
        End Get
        Set(ByVal Value As String)
            _PostalCode = Value
        End Set
    End Property

    Public Property Phone() As String
        Get
            Return _Phone
        End Get
        Set(ByVal Value As String)
            _Phone = Value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal Value As String)
            _Fax = Value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property

    Public Property MeasuredBy() As String
        Get
            Return _MeasuredBy
        End Get
        Set(ByVal Value As String)
            _MeasuredBy = Value
        End Set
    End Property

    Public Property MeasuredByContact() As String
        Get
            Return _MeasuredByContact
        End Get
        Set(ByVal Value As String)
            _MeasuredByContact = Value
        End Set
    End Property

    Public Property MeasuredByPhone() As String
        Get
            Return _MeasuredByPhone
        End Get
        Set(ByVal Value As String)
            _MeasuredByPhone = Value
        End Set
    End Property

    Public Property MeasuredByEmail() As String
        Get
            Return _MeasuredByEmail
        End Get
        Set(ByVal Value As String)
            _MeasuredByEmail = Value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal Value As String)
            _Notes = Value
        End Set
    End Property

    ''' <summary>
    ''' Version 1 files stored this with a sign that depends on the flips, and it is converted on
    ''' load; the value is saved back unchanged.
    ''' </summary>
    Public Property Rotation() As Single
        Get
            Return _Rotation
        End Get
        Set(ByVal value As Single)
            _Rotation = value
        End Set
    End Property

    Public Property Length() As Double
        Get
            Return _Length
        End Get
        Set(ByVal Value As Double)
            _Length = Value
        End Set
    End Property

    Public Property LengthOverride() As Boolean
        Get
            Return _LengthOverride
        End Get
        Set(ByVal Value As Boolean)
            _LengthOverride = Value
        End Set
    End Property

    Public Property Width() As Double
        Get
            Return _Width
        End Get
        Set(ByVal Value As Double)
            _Width = Value
        End Set
    End Property

    Public Property WidthOverride() As Boolean
        Get
            Return _WidthOverride
        End Get
        Set(ByVal Value As Boolean)
            _WidthOverride = Value
        End Set
    End Property

    Public Property Perimeter() As Double
        Get
            Return _Perimeter
        End Get
        Set(ByVal Value As Double)
            _Perimeter = Value
        End Set
    End Property

    Public Property PerimeterOverride() As Boolean
        Get
            Return _PerimeterOverride
        End Get
        Set(ByVal Value As Boolean)
            _PerimeterOverride = Value
        End Set
    End Property

    ''' <summary>
    ''' Saved as the DrawLabel attribute of GraphInformation.
    ''' </summary>
    Public Property DrawLabel() As Boolean
        Get
            Return _DrawLabels
        End Get
        Set(ByVal Value As Boolean)
            _DrawLabels = Value
        End Set
    End Property

    Public ReadOnly Property PrimaryPlot() As ABPlot
        Get
            Return _PrimaryPlot
        End Get
    End Property

    Public ReadOnly Property SecondaryPlot() As ABPlot
        Get
            Return _SecondaryPlot
        End Get
    End Property

    ''' <summary>
    ''' Returns the grid even while it is hidden; Nothing when none was loaded or added, or after
    ''' RemoveAllObjects.
    ''' </summary>
    Public ReadOnly Property GridEntity() As ABGrid
        Get
            Return _GridObject
        End Get
    End Property

    'At the moment this property just hides the Grid being diplayed in the drawing area
    'The grid object is stored at index zero ie the first item drawn
    Public Property GridVisible() As Boolean
        Get
            'When the object is removed it disposes it  so we need to check for nothing
            If Not _GridObject Is Nothing AndAlso _DrawingObjectList.Contains(_GridObject) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True needs an existing grid object, then inserts it at index 0 and raises
            ' GridVisibleChanged; with no grid nothing happens.
            If Value Then
                If Not _GridObject Is Nothing Then
                    _DrawingObjectList.Insert(0, _GridObject)
                    RaiseEvent GridVisibleChanged(Me, EventArgs.Empty)
                End If
            Else
                If GridVisible Then  'This avoids raising the event if we already set it to false (because it does not contain the item)
                    _DrawingObjectList.Remove(_GridObject)
                    RaiseEvent GridVisibleChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, not a copy; changes made through it skip SetDocumentDirty and the
    ''' grid bookkeeping in AddEntity and RemoveEntity.
    ''' </summary>
    Public ReadOnly Property DrawingObjectList() As List(Of IABObject)
        Get
            Return _DrawingObjectList
        End Get
    End Property

    Public ReadOnly Property PrintDocument() As ABPrintDocument
        Get
            Return _PrintDocument
        End Get
    End Property

    ''' <summary>
    ''' Becomes True through SetDocumentDirty and False only after a successful Save or at the end
    ''' of construction.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _IsDirty
        End Get
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Grids go to index 0, become the document's grid object and raise GridVisibleChanged;
    ''' anything else is appended on top of the drawing order. Neither path marks the document
    ''' dirty.
    ''' </summary>
    <DebuggerStepThrough>
    Public Sub AddEntity(ByVal Item As IABObject)
        'We don't want to insert all objects at the top of the stack
        If TypeOf Item Is ABGrid Then
            _DrawingObjectList.Insert(0, Item)
            _GridObject = CType(Item, ABGrid)
            RaiseEvent GridVisibleChanged(Me, EventArgs.Empty)
        Else
            _DrawingObjectList.Add(Item)
        End If
    End Sub

    ''' <summary>
    ''' Removes the item and disposes it when it implements IDisposable. The grid branch clears
    ''' _GridObject and raises GridVisibleChanged only for a grid that is not IDisposable. The
    ''' document is not marked dirty here.
    ''' </summary>
    <DebuggerStepThrough>
    Public Sub RemoveEntity(ByVal Item As IABObject)
        'Remove from the it from the list of items
        _DrawingObjectList.Remove(Item)

        'Reclaim the resources
        If TypeOf Item Is IDisposable Then
            CType(Item, IDisposable).Dispose()
        ElseIf TypeOf Item Is ABGrid Then
            _GridObject = Nothing
            RaiseEvent GridVisibleChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' DirtyStateChanged fires only on the clean-to-dirty change, while RedrawRequired fires on
    ''' every call with PlotChanged True unless initializing. Example: between BeginInit and EndInit
    ''' a plot change marks the document dirty but nothing is drawn until EndInit(True).
    ''' </summary>
    <DebuggerStepThrough>
    Overloads Sub SetDocumentDirty(Optional ByVal PlotChanged As Boolean = False)
        If Not _IsDirty Then
            _IsDirty = True
            RaiseEvent DirtyStateChanged(Me, EventArgs.Empty)
        End If

        'If the IsDirty is already set to true then it's possible that plot changed was not so we don't want to block the draw request
        If Not _IsInitializing AndAlso PlotChanged Then RaiseEvent RedrawRequired(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Pairs with EndInit; there is no nesting count, so any EndInit ends initialization for every
    ''' caller.
    ''' </summary>
    <DebuggerStepThrough>
    Sub BeginInit()
        _IsInitializing = True
    End Sub

    ''' <summary>
    ''' Clears the flag before raising, so handlers of RedrawRequired see IsInitializing as False.
    ''' </summary>
    <DebuggerStepThrough>
    Sub EndInit(ByVal PerformDraw As Boolean)
        _IsInitializing = False
        If PerformDraw Then RaiseEvent RedrawRequired(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Removes every linear and perimeter dimension through the DimensionObjects predicate; dirty
    ''' state and a redraw follow only if the count changed. Removed objects are not disposed here,
    ''' unlike in RemoveEntity.
    ''' </summary>
    Public Sub RemoveAllDimensions()
        Dim Count As Integer = _DrawingObjectList.Count
        _DrawingObjectList.RemoveAll(AddressOf DimensionObjects)
        If _DrawingObjectList.Count <> Count Then SetDocumentDirty(True)
    End Sub

    ''' <summary>
    ''' Disposes every disposable item, empties the list and drops the grid, a hidden one too; the
    ''' check also lets a document whose only object is a hidden grid be cleared and marked dirty.
    ''' </summary>
    Public Sub RemoveAllObjects()
        If _DrawingObjectList.Count > 0 OrElse Not _GridObject Is Nothing Then
            For Each Item As IABObject In _DrawingObjectList
                If TypeOf Item Is IDisposable Then
                    CType(Item, IDisposable).Dispose()
                End If
            Next
            _DrawingObjectList.Clear()
            _GridObject = Nothing
            SetDocumentDirty(True)
        End If
    End Sub

    ''' <summary>
    ''' Predicate for RemoveAll: True only for the two dimension types.
    ''' </summary>
    Private Shared Function DimensionObjects(ByVal item As IABObject) As Boolean
        Return TypeOf item Is ABLinearDimension OrElse TypeOf item Is ABPerimeterDimension
    End Function

    ''' <summary>
    ''' Moves the entity one step toward the top of the drawing order; nothing happens when it is
    ''' absent or already last. Example: [G, A, B] with MoveForward(A) gives [G, B, A].
    ''' </summary>
    Public Sub MoveForward(ByVal Entity As IABObject)
        Dim I As Integer = _DrawingObjectList.IndexOf(Entity)
        If I >= 0 AndAlso I < _DrawingObjectList.Count - 1 Then
            _DrawingObjectList.RemoveAt(I)
            _DrawingObjectList.Insert(I + 1, Entity)
            SetDocumentDirty(True)
        End If
    End Sub

    ''' <summary>
    ''' Moves the entity one step toward the bottom, which can put it below a grid at index 0.
    ''' Example: [G, B, A] with MoveBackward(B) gives [B, G, A].
    ''' </summary>
    Public Sub MoveBackward(ByVal Entity As IABObject)
        Dim I As Integer = _DrawingObjectList.IndexOf(Entity)
        If I > 0 Then
            _DrawingObjectList.RemoveAt(I)
            _DrawingObjectList.Insert(I - 1, Entity)
            SetDocumentDirty(True)
        End If
    End Sub

    ''' <summary>
    ''' Moves the entity to the end of the list so it is drawn last; nothing happens when it is
    ''' absent or already last.
    ''' </summary>
    Public Sub BringToFront(ByVal Entity As IABObject)
        Dim I As Integer = _DrawingObjectList.IndexOf(Entity)
        If I >= 0 AndAlso I < _DrawingObjectList.Count - 1 Then
            _DrawingObjectList.RemoveAt(I)
            _DrawingObjectList.Add(Entity)
            SetDocumentDirty(True)
        End If
    End Sub

    ''' <summary>
    ''' Moves the entity to index 0 so it is drawn first, below a visible grid too; nothing happens
    ''' when it is absent or already first.
    ''' </summary>
    Public Sub SendToBack(ByVal Entity As IABObject)
        Dim I As Integer = _DrawingObjectList.IndexOf(Entity)
        If I > 0 Then
            _DrawingObjectList.RemoveAt(I)
            _DrawingObjectList.Insert(0, Entity)
            SetDocumentDirty(True)
        End If
    End Sub
#End Region
#Region "Print Document Events"
    ''' <summary>
    ''' Relays the print document's request with this document as the sender.
    ''' </summary>
    Private Sub PrintDocument_PrintPlotNow(ByVal sender As Object, ByVal e As EventArgs) Handles _PrintDocument.PrintPlotNow
        RaiseEvent PrintPlotNow(Me, EventArgs.Empty)
    End Sub
#End Region
End Class
