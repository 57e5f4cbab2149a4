Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports Ralrilia.Controls

Partial Friend NotInheritable Class ABPrintDocument
    Inherits PrintDocument

    Private _Document As ABDocument

    ' Print Options
    Private _PrintDimensions As Boolean
    Private _Point1 As ABPoint
    Private _Point2 As ABPoint
    Private _PrintTexts As Boolean
    Private _PrintGrids As Boolean
    Private _PrintDrawingObjects As Boolean
    Private _PrintTitleBlock As Boolean
    Private _PrintData As Boolean
    Private _PrintPlot As Boolean
    Private _PrintInColor As Boolean

    ' Supporting Fonts
    Private _RegularFontPrint As Font ' Size is set inside the PrintPage function.
    Private _ItalicFontPrint As Font
    Private _BoldItalicFontPrint As Font
    Private _BoldFontPrint As Font

    ' Supporting Variables
    Private _PageNumber As Integer
    Private _LineIndex As Integer
    Private _SeriesIndex As Integer
    Private _PrintPlotNow As Boolean
    Private _PrimaryPlotPrinted As Boolean
    Private _SecondaryPlotPrinted As Boolean
    Private _PrimaryPlotPointList As List(Of Object)
    Private _SecondaryPlotPointList As List(Of Object)

    ' Plot Members (Point list and stats are now stored at the page level (due to multi-page plots)
    Private _PlotViewport As RectangleF
    Private _PlotCanvas As Graphics

    Public Event PrintPlotNow(ByVal sender As Object, ByVal e As EventArgs)

#Region " Constructors "

    Public Sub New(ByVal Document As ABDocument)
        MyBase.New()

        _Document = Document

        ' Options start from the saved user settings, but data and plot printing always start
        ' on.
        Me._PrintDimensions = My.Settings.PrintDimensions
        Me._PrintTexts = My.Settings.PrintTexts
        Me._PrintGrids = My.Settings.PrintGrids
        Me._PrintDrawingObjects = My.Settings.PrintDrawingObjects
        Me._PrintTitleBlock = My.Settings.PrintTitleBlock
        Me._PrintInColor = My.Settings.PrintInColor

        Me._PrintData = True
        Me._PrintPlot = True
        ' Margins are in hundredths of an inch. Data pages use these, while plot pages get
        ' their own in QueryPageSettings.
        Me.DefaultPageSettings.Margins = New Margins(50, 50, 30, 30)

        AddHandler PrintPage, AddressOf ABPrintDocument_PrintPage
    End Sub

#End Region

#Region " Supporting Methods "

    ''' <summary>
    ''' Printing writes a "&gt;" onto series names in the point lists, so a reused list would
    ''' show every series already printed as continued. Clearing the lists here makes the next
    ''' BeginPrint build them fresh.
    ''' </summary>
    Public Sub Reset()

        ' Mark the point lists the be rebuilt since they contain
        ' prompts based on the position of the page breaks.
        ' They should be rebuild in the BeginPrint event.
        _PrimaryPlotPointList = Nothing
        _SecondaryPlotPointList = Nothing

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property Canvas() As Graphics
        Get
            Return _PlotCanvas
        End Get
    End Property

    Public ReadOnly Property Viewport() As RectangleF
        Get
            Return _PlotViewport
        End Get
    End Property

    Public Property PrintDimensions() As Boolean
        Get
            Return _PrintDimensions
        End Get
        Set(ByVal value As Boolean)
            _PrintDimensions = value
        End Set
    End Property

    Public ReadOnly Property PrintExtents() As Boolean
        Get
            ' True when the print window is not fully set, meaning either corner is missing or
            ' invalid.
            Return _Point1 Is Nothing OrElse _Point2 Is Nothing OrElse _
                   Not _Point1.IsValid OrElse Not _Point2.IsValid
        End Get
    End Property

    Public Property PrintTexts() As Boolean
        Get
            Return _PrintTexts
        End Get
        Set(ByVal value As Boolean)
            _PrintTexts = value
        End Set
    End Property

    Public Property PrintGrid() As Boolean
        Get
            Return _PrintGrids
        End Get
        Set(ByVal value As Boolean)
            _PrintGrids = value
        End Set
    End Property

    Public Property PrintDrawingObjects() As Boolean
        Get
            Return _PrintDrawingObjects
        End Get
        Set(ByVal value As Boolean)
            _PrintDrawingObjects = value
        End Set
    End Property

    Public Property PrintTitleBlock() As Boolean
        Get
            Return _PrintTitleBlock
        End Get
        Set(ByVal value As Boolean)
            _PrintTitleBlock = value
        End Set
    End Property

    Public Property PrintInColor() As Boolean
        Get
            Return _PrintInColor
        End Get
        Set(ByVal value As Boolean)
            _PrintInColor = value
        End Set
    End Property

    Public Property PrintData() As Boolean
        Get
            Return _PrintData
        End Get
        Set(ByVal value As Boolean)
            _PrintData = value
        End Set
    End Property

    Public Property PrintPlot() As Boolean
        Get
            Return _PrintPlot
        End Get
        Set(ByVal value As Boolean)
            _PrintPlot = value
        End Set
    End Property

    Public Property PrintWindow_Point1() As ABPoint
        Get
            Return _Point1
        End Get
        Set(ByVal value As ABPoint)
            _Point1 = value
        End Set
    End Property

    Public Property PrintWindow_Point2() As ABPoint
        Get
            Return _Point2
        End Get
        Set(ByVal value As ABPoint)
            _Point2 = value
        End Set
    End Property

#End Region

#Region " Supporting Methods "

    ''' <summary>
    ''' Builds one flat list per plot. For each series with data it holds the name (String),
    ''' then the column header line (String), then the ABPoint entries. PrintPlotData depends on
    ''' this layout. A series with no data adds nothing, so the list can be empty.
    ''' </summary>
    Private Sub SetupPointList(ByVal Plot As ABPlot, ByRef PointList As List(Of Object))

        Dim LabelA As String = Plot.LabelA
        Dim LabelB As String = Plot.LabelB

        PointList = New List(Of Object)(100)

        For Each Series As ABSeries In Plot.Series

            Dim Ending As Integer = -1

            If Series.IsBreakSeries Then

                ' A break series is included only when one of its first four points has a
                ' distance above zero, and then with every point. Otherwise it is left out.
                ' These four indexes assume the series holds at least four points.
                If Series(0).A > 0.0 OrElse Series(0).B > 0.0 OrElse _
                   Series(1).A > 0.0 OrElse Series(1).B > 0.0 OrElse _
                   Series(2).A > 0.0 OrElse Series(2).B > 0.0 OrElse _
                   Series(3).A > 0.0 OrElse Series(3).B > 0.0 Then

                    ' If this series has points with data and is a break series,
                    ' then we will treat it like a normal series and print all of
                    ' these points, not just the first data point.
                    Ending = Series.Count - 1

                End If

            Else

                ' Scanning from the end drops trailing points whose distances are both zero or
                ' less. Zero points before the last data point are kept and print in gray. A
                ' series whose points are all zero is skipped.
                For I As Integer = Series.Count - 1 To 0 Step -1
                    Dim Pt As ABPoint = Series(I)
                    If Pt.A > 0.0 OrElse Pt.B > 0.0 Then
                        Ending = I
                        Exit For
                    End If
                Next

            End If

            If Ending >= 0 Then

                ' Start a series by entering the name as a string.
                PointList.Add(Series.SeriesName)
                PointList.Add(String.Format("Pt#       Dist to {0}         Dist to {1}", LabelA, LabelB))

                ' Add these points.
                For I As Integer = 0 To Ending
                    PointList.Add(Series(I))
                Next

            End If

        Next

    End Sub

#End Region

#Region " Printing Events "

    '--------------------------------
    ' Disposed (System.Object.Disposed Event Handler)
    '--------------------------------
    Private Sub ABPrintDocument_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _RegularFontPrint IsNot Nothing Then
            _RegularFontPrint.Dispose()
            _RegularFontPrint = Nothing
        End If
        If _BoldItalicFontPrint IsNot Nothing Then
            _BoldItalicFontPrint.Dispose()
            _BoldItalicFontPrint = Nothing
        End If
        If _BoldFontPrint IsNot Nothing Then
            _BoldFontPrint.Dispose()
            _BoldFontPrint = Nothing
        End If
        If _ItalicFontPrint IsNot Nothing Then
            _ItalicFontPrint.Dispose()
            _ItalicFontPrint = Nothing
        End If
    End Sub

    '--------------------------------
    ' BeginPrint (PrintDocument.BeginPrint Event Handler)
    '--------------------------------
    Private Sub ABPrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles Me.BeginPrint

        If _PrintData Then
            ' Printing the data points from the DataGridview.  However, if there is plot data,
            ' then we are only printing data outside the plot range (i.e. Before the first 
            ' stake or after the last stake).  Inside the range, the plot is printed then 
            ' immediately after the data from the plot is printed.  This is just for graphic
            ' readability.

            ' Set the starting line and start at the top of the primary plot point list.
            _LineIndex = 0
            _SeriesIndex = 0

            If _PrimaryPlotPointList Is Nothing Then
                ' Setup the point lists, if they are not already. 
                SetupPointList(_Document.PrimaryPlot, _PrimaryPlotPointList)
            End If
            If _SecondaryPlotPointList Is Nothing Then
                SetupPointList(_Document.SecondaryPlot, _SecondaryPlotPointList)
            End If

            ' Test to see if there are no points in the primary point list.
            ' If so, mark the plot as printed in advance.
            _PrimaryPlotPrinted = (_PrimaryPlotPointList.Count = 0)
            ' Do the same thing for the secondary point list.
            _SecondaryPlotPrinted = (_SecondaryPlotPointList.Count = 0)

            _PrintPlotNow = False
        Else
            ' With data printing off, only the plot prints, and a plot without a stake
            ' distance cancels the whole job before any page is produced.
            If _Document.PrimaryPlot.StakeDistance = 0 Then
                ' Print plot only, but primary stake distance has not been set.
                ' Cancel printing the plot.
                e.Cancel = True
                Return
            End If

            ' Makes QueryPageSettings switch the first page to landscape.
            _PrintPlotNow = True
        End If

        If String.IsNullOrEmpty(_Document.FilePath) Then
            If String.IsNullOrEmpty(_Document.JobName) Then
                DocumentName = "ABVerifier - Untitled"
            Else
                DocumentName = _Document.JobName + "-PLOT"
            End If
        Else
            ' The job name comes from the file name without its extension, so Site4.dat prints
            ' as "Site4-PLOT".
            DocumentName = IO.Path.GetFileNameWithoutExtension(_Document.FilePath) + "-PLOT"
        End If

        ' Initialize the regular font if necessary.
        If _RegularFontPrint Is Nothing Then
            _RegularFontPrint = New Font("Arial", 10, FontStyle.Regular)
        End If
        ' Initialize the Bold font if necessary.
        If _BoldFontPrint Is Nothing Then
            ' Derived fonts copy the family and size of the regular font. All fonts are made
            ' once, reused by later jobs and released only when the document is disposed.
            _BoldFontPrint = New Font(_RegularFontPrint, FontStyle.Bold)
        End If
        ' Initialize the bold italic font if necessary.
        If _BoldItalicFontPrint Is Nothing Then
            _BoldItalicFontPrint = New Font(_RegularFontPrint, FontStyle.Bold Or FontStyle.Italic)
        End If
        ' And Setup a regular italic font for possible use later.
        If _ItalicFontPrint Is Nothing Then
            _ItalicFontPrint = New Font(_RegularFontPrint, FontStyle.Italic)
        End If

        ' Initialize these items used by the printing functions.
        _PageNumber = 1

    End Sub

    Private Sub ABPrintDocument_QueryPageSettings(sender As Object, e As QueryPageSettingsEventArgs) Handles Me.QueryPageSettings

        ' Runs before each page, so orientation and margins follow whether a plot or a data
        ' page comes next.
        If _PrintPlotNow Then
            e.PageSettings.Landscape = True
            e.PageSettings.Margins = New Margins(30, 30, 30, 60)
        Else
            e.PageSettings.Landscape = False
            e.PageSettings.Margins = DefaultPageSettings.Margins
        End If

    End Sub

    '--------------------------------
    ' PrintPage (PrintDocument.PrintPage Event Handler, attached in the constructor)
    '--------------------------------
    Private Sub ABPrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        Dim grfx As Graphics = e.Graphics
        Dim RowHeight As Single = _RegularFontPrint.GetHeight(grfx)

        If Not _PrintPlotNow AndAlso Not (_PrimaryPlotPrinted AndAlso _SecondaryPlotPrinted) Then
            ' Data pages come first (BeginPrint sets _PrintPlotNow when data is not printed),
            ' each plot list on its own pages. PrintPlotData picks up a list where the last page
            ' left it (_LineIndex).
            If Not _PrimaryPlotPrinted Then
                If Not PrintPlotData(grfx, _Document.PrimaryPlot.PlotName, _Document.PrimaryPlot.StakeDistance, _PrimaryPlotPointList, _
                                     e.MarginBounds.Top, RowHeight, e.MarginBounds.Left, e.MarginBounds.Right, e.MarginBounds.Bottom) Then
                    ' The primary list is done; the secondary list starts from its top.
                    _PrimaryPlotPrinted = True
                    _LineIndex = 0
                End If
            Else
                If Not PrintPlotData(grfx, _Document.SecondaryPlot.PlotName, _Document.SecondaryPlot.StakeDistance, _SecondaryPlotPointList, _
                                     e.MarginBounds.Top, RowHeight, e.MarginBounds.Left, e.MarginBounds.Right, e.MarginBounds.Bottom) Then
                    _SecondaryPlotPrinted = True
                    _LineIndex = 0
                End If
            End If

            If _PrimaryPlotPrinted AndAlso _SecondaryPlotPrinted Then
                ' Both lists are done. The plot page follows (landscape, through
                ' QueryPageSettings) under the same guard BeginPrint uses for a plot only job.
                _PrintPlotNow = _PrintPlot AndAlso _Document.PrimaryPlot.StakeDistance <> 0
                e.HasMorePages = _PrintPlotNow
            Else
                e.HasMorePages = True
            End If

        Else
            ' The plot page is the last page. It also takes the first page when there is no data
            ' to list.
            If _PrintPlot AndAlso _Document.PrimaryPlot.StakeDistance <> 0 Then
                _PlotCanvas = grfx
                _PlotViewport = RectangleF.Intersect(e.MarginBounds, e.PageBounds)
                RaiseEvent PrintPlotNow(Me, EventArgs.Empty)
                ' PrintPlot clips the page to the viewport; the footer below lies outside it.
                grfx.ResetClip()
            End If
            _PrintPlotNow = False
            e.HasMorePages = False
        End If

        ' The footer sits in the bottom margin: the document name on the left and the page
        ' number on the right.
        Dim rFooter As RectangleF = New RectangleF(e.MarginBounds.Left, e.MarginBounds.Bottom, e.MarginBounds.Width, RowHeight)
        Dim sf As StringFormat = New StringFormat(StringFormat.GenericDefault)
        grfx.DrawString(DocumentName, _ItalicFontPrint, Brushes.Black, rFooter, sf)
        sf.Alignment = StringAlignment.Far
        grfx.DrawString(String.Format("Page {0}", _PageNumber), _ItalicFontPrint, Brushes.Black, rFooter, sf)
        sf.Dispose()

        _PageNumber += 1

    End Sub

    Private Sub ABPrintDocument_EndPrint(sender As Object, e As PrintEventArgs) Handles Me.EndPrint
        ' Once a job ends, Canvas returns Nothing and Viewport is empty, so callers cannot
        ' keep drawing on the Graphics of a finished page.
        _PlotViewport = RectangleF.Empty
        _PlotCanvas = Nothing
        ' The point lists carry the "(continue)" marks of this job, so the next job builds them
        ' again.
        Me.Reset()
    End Sub

#End Region

#Region " Printing Methods "

    Private Function PrintPlotData(ByVal grfx As Graphics, _
                                   ByVal PlotName As String, _
                                   ByVal StakeDistance As Double, _
                                   ByVal PointList As List(Of Object), _
                                   ByVal StartY As Single, _
                                   ByVal RowHeight As Single, _
                                   ByVal Left As Integer, _
                                   ByVal Right As Integer, _
                                   ByVal Bottom As Integer) _
                              As Boolean

        Dim PrintFirstColumnHeaderNames As Boolean
        Dim PrintSecondColumnHeaderNames As Boolean

        Dim w As Integer = Right - Left

        Dim sDistanceText As String = Nothing
        Dim rBounds As RectangleF = New RectangleF(Left, StartY, w, RowHeight)
        ' This centered format is used only for the heading across the top of the page.
        Dim sf As StringFormat = New StringFormat(StringFormat.GenericDefault)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Test to see if the header names for the first or second column needs to printed.
        PrintFirstColumnHeaderNames = True
        PrintSecondColumnHeaderNames = True

        ' Format the stake distance label for printing.
        Select Case _Document.UnitSystem
            Case Main.UnitSystems.Imperial_FeetInches
                sDistanceText = Controls.LengthTextBox.Common.GetFormattedValue(StakeDistance, 2, True)
            Case Main.UnitSystems.Imperial_InchesOnly
                sDistanceText = StakeDistance.ToString("f2") + """"
            Case Else
                ' StakeDistance is held in inches, and the factor 0.0254 converts it to
                ' meters, so 120 prints as "3.05 m".
                sDistanceText = String.Format("{0:f2} m", StakeDistance * 0.0254)
        End Select

        ' Print the heading across the top of the page
        If _LineIndex > 0 Then
            grfx.DrawString(String.Format("{0}, Stake Distance:{1} (continue)", PlotName, sDistanceText), _BoldItalicFontPrint, Brushes.Black, rBounds, sf)
        Else
            grfx.DrawString(String.Format("{0}, Stake Distance:{1}", PlotName, sDistanceText), _BoldItalicFontPrint, Brushes.Black, rBounds, sf)
        End If
        sf.Dispose()
        ' Leaves a gap of 10 below the heading before the first row of the columns.
        StartY += RowHeight + 10

        ' We are printing the plot here, which includes a header for the stake 
        ' name and a table below it for the points.

        ' Find the ending index.
        Dim Ending As Integer = PointList.Count - 1

        ' Mark the position for the next column of data.
        Dim xColumn As Single = Left
        ' Put in place to support the printing of page 2 and later. (continued pages)
        Dim yRow As Single = StartY

        Dim SeriesName As String = Nothing
        Dim SeriesNamesLine As String = Nothing
        Dim yLineStart As Single
        ' On a first page the list always begins with a name and a header line, so the first
        ' point is at index 2. The list must not be empty, which is why BeginPrint marks an
        ' empty list as already printed.
        If _LineIndex = 0 Then
            ' Starting up for the first time, so the _LineIndex is zero.

            SeriesName = PointList(0)
            ' Start out on a line by line basis.
            SeriesNamesLine = PointList(1)
            ' Indicate that this line prompt has already been printed.
            _LineIndex = 2

        ElseIf TypeOf PointList(_LineIndex) Is String Then
            ' Starting on a column, which happens when this column immediately follows
            ' a previous column.  We know this because the _LinIndex value is a string.

            If TypeOf PointList(_LineIndex - 1) Is String Then
                ' Continuing to a new series at the top of a column.
                ' Grab the prompt names for the series from the next two lines.
                SeriesName = PointList(_LineIndex - 1)
                SeriesNamesLine = PointList(_LineIndex)
                _LineIndex += 1
            Else
                ' Find the series and the next line indicates that the prompt strings
                ' for the current series have already been printed at the end of the 
                ' previous column.
                SeriesName = PointList(_LineIndex)
                SeriesNamesLine = PointList(_LineIndex + 1)

                ' Setup for the body of the table to print.
                _LineIndex += 2
            End If

        Else
            ' We picked up in the last column in the middle of a series.
            ' Search backwards until we find the names for this series.
            For J As Integer = _LineIndex To 0 Step -1
                If TypeOf PointList(J) Is String Then
                    SeriesName = PointList(J - 1)
                    SeriesNamesLine = PointList(J)
                    Exit For
                End If
            Next J
        End If

        ' Measure the width of the Second Column Header to see if it will fit in the column below it.
        Dim w2 As Single = grfx.MeasureString(SeriesNamesLine, _BoldFontPrint).Width
        ' Compute the width of the columns we will print.
        Dim ColumnSpacing As Single = Math.Max(45, (w - (3 * w2)) / 2 - 5)

        Do While _LineIndex <= Ending

            If (TypeOf PointList(_LineIndex) Is String) Then
                ' Print prior lines before the next series gets printed.
                PrintTableLines(grfx, xColumn, w2, yLineStart, yRow, RowHeight)

                ' We have hit a new series.  Retrieve the name and prompts.
                SeriesName = PointList(_LineIndex)
                _LineIndex += 1
                SeriesNamesLine = PointList(_LineIndex)
                _LineIndex += 1

                ' Indicate that the sequence prompt lines need to printed since 
                ' we have skipped to a new series.
                PrintFirstColumnHeaderNames = True

                ' Is there is room to print the next series before hitting the bottom?
                If (yRow + RowHeight * 3) >= Bottom Then

                    ' No.  Go to a new column.
                    PrintSecondColumnHeaderNames = True

                    ' Move down the page width to the start of the next column.
                    xColumn += w2 + ColumnSpacing

                    ' Move our y-coordinate back to the top of the column.
                    yRow = StartY

                    ' Make sure that we do not exceed the right side.
                    If xColumn + w2 > Right Then
                        ' We have reached the right edge of the page.
                        ' Time to exit and start a new sheet.
                        Exit Do
                    End If
                End If

                ' Move back to the top.
                Continue Do
            End If

            If PrintFirstColumnHeaderNames Then
                ' Printing type names for the sequence at the beginning of the column.

                If SeriesName.StartsWith(">") Then
                    ' We know only part of the name is at the end of the last column.
                    ' Print the rest of it, but skip the leading caret [>].
                    grfx.DrawString(SeriesName.Substring(1), _BoldFontPrint, Brushes.Black, xColumn, yRow)
                    ' Also tacking on a note that this is a continuation of the last column.
                    grfx.DrawString("(continue)", _ItalicFontPrint, Brushes.Black, xColumn + grfx.MeasureString(SeriesName, _BoldFontPrint).Width, yRow)
                    ' Print the sequence name in full since we know it is complete.
                    yRow += RowHeight
                Else
                    ' Print the first line.
                    grfx.DrawString(SeriesName, _BoldFontPrint, Brushes.Black, xColumn, yRow)
                    ' After printing the name of the sequence at the end of the column,
                    ' put a > in front of the name to indicate that we have already 
                    ' printed the name of this sequence at the end of the prior column.
                    PointList(_LineIndex - 2) = ">"c & PointList(_LineIndex - 2)
                    yRow += RowHeight
                End If

                ' Print the second column related name underneath.
                grfx.DrawString(SeriesNamesLine, _BoldFontPrint, Brushes.Black, xColumn, yRow)
                yRow += RowHeight

                ' We know that we are beyond the need to print the first column
                ' name since it was just printed at the start of the column.
                PrintFirstColumnHeaderNames = False

                ' We know that we are beyond the need to print the second column
                ' name.  It was printed immediately below the first column column.
                PrintSecondColumnHeaderNames = False

                ' Save our current position for table lines that get drawn out later.
                yLineStart = yRow

            ElseIf PrintSecondColumnHeaderNames Then
                ' Printing the second line naming operation when starting mid series.

                ' Move down one row to leave a blank line between the first column name
                ' and the second column names.
                yRow += RowHeight

                ' Print the line for the second column.
                grfx.DrawString(SeriesNamesLine, _BoldFontPrint, Brushes.Black, xColumn, yRow)
                yRow += RowHeight

                ' Set a flag so we do not print these grid names again down this column.
                PrintSecondColumnHeaderNames = False

                ' Save our current position for table lines that get drawn out later.
                yLineStart = yRow
            End If

            ' Retrieve the point and determine the formatted string.
            Dim Pt As ABPoint = PointList(_LineIndex)
            Dim LabelA As String
            Dim LabelB As String
            Select Case _Document.UnitSystem
                Case Main.UnitSystems.Imperial_FeetInches
                    LabelA = String.Format("{0}' {1}""", Pt.Aft, Pt.Ain)
                    LabelB = String.Format("{0}' {1}""", Pt.Bft, Pt.Bin)

                Case Main.UnitSystems.Imperial_InchesOnly
                    LabelA = Pt.A.ToString("f2")
                    LabelB = Pt.B.ToString("f2")

                Case Else
                    LabelA = Pt.Acm.ToString("f2")
                    LabelB = Pt.Bcm.ToString("f2")
            End Select

            ' Set the color and flag the point as invalid is not valid, unless it is
            ' a zeroed out point.
            Dim Brush As Brush
            Dim IsValid As Boolean
            ' A point with both distances zero is only grayed and is never flagged, whatever
            ' its IsValid reports.
            If Pt.A = 0.0 AndAlso Pt.B = 0.0 Then
                Brush = Brushes.DarkGray
                IsValid = True
            Else
                Brush = Brushes.Black
                IsValid = Pt.IsValid
            End If

            ' Measure the column "A" and "B" strings so that they can 
            ' be right justified on the points inside the page.
            Dim ws As Single = grfx.MeasureString(LabelA, _RegularFontPrint).Width
            Dim hs As Single = grfx.MeasureString(LabelB, _RegularFontPrint).Width

            ' Print the name and dimensions on the page.
            grfx.DrawString(Pt.Label, _RegularFontPrint, Brushes.Black, xColumn, yRow)
            ' The right edges of the A and B columns are fixed at 110 and 195 from the column
            ' start. The "???" flag starts at 200, just past the B column.
            grfx.DrawString(LabelA, _RegularFontPrint, Brush, xColumn + 110 - ws, yRow)
            grfx.DrawString(LabelB, _RegularFontPrint, Brush, xColumn + 195 - hs, yRow)
            If Not IsValid Then
                ' If the point is marked as not valid, we need to print the not-valid indicator.
                grfx.DrawString("???", _BoldFontPrint, Brush, xColumn + 200, yRow)
            End If

            ' Move down one row.
            yRow += RowHeight

            ' Increment our index in preparation to process the next point.
            _LineIndex += 1

            ' Test to see if there is room for another row before bottom.
            If yRow + RowHeight >= Bottom Then
                ' No. Move to columns being printed.

                ' Print table lines out before new column starts.
                PrintTableLines(grfx, xColumn, w2, yLineStart, yRow, RowHeight)

                ' Mark that the column names need to be printed at the top of the new column.
                PrintSecondColumnHeaderNames = True

                ' Start over in the next column.
                xColumn += w2 + ColumnSpacing
                ' Move our y-coordinate back to the top for printing the next page.
                yRow = StartY

                ' Make sure we havn't reached the right edge
                If xColumn + w2 > Right Then
                    ' We have reached right edge of this page.
                    ' Time to stop printing and go to the next page.
                    Exit Do
                End If
            End If

        Loop ' while _LineIndex <= Ending

        ' Before exiting, print the last set of grid lines.
        PrintTableLines(grfx, xColumn, w2, yLineStart, yRow, RowHeight)

        ' True means entries remain, and printing of this list must go on to another page
        ' starting at _LineIndex.
        Return (_LineIndex <= Ending)

    End Function

    Private Sub PrintTableLines(ByVal grfx As Graphics, _
                                ByVal xTable As Single, _
                                ByVal TableWidth As Single, _
                                ByRef yLineStart As Single, _
                                ByVal yLineEnd As Single, _
                                ByVal RowHeight As Single)
        ' Nothing is drawn until a header row has set yLineStart. Resetting it to
        ' Single.MinValue afterwards keeps the same table from being lined twice when this is
        ' called again before the next header, as at the end of PrintPlotData.
        If yLineStart > 0 Then
            ' The vertical line separates the point labels from the distances. It starts at
            ' the top of the header line, one row above yLineStart.
            grfx.DrawLine(Pens.Black, xTable + 35, yLineStart - RowHeight, xTable + 35, yLineEnd - 5)
            grfx.DrawLine(Pens.Black, xTable, yLineStart - 5, xTable + TableWidth, yLineStart - 5)
            yLineStart = Single.MinValue
        End If
    End Sub

    Private Function GetSingleLineText(value As String) As String
        ' Only CR+LF pairs become spaces, so a lone CR or LF stays in the text.
        Do While value.Contains(ControlChars.CrLf)
            value = value.Replace(ControlChars.CrLf, " ")
        Loop
        Return value
    End Function

#End Region

End Class
