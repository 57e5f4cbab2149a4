Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Ralrilia.ABVerifier

''' <summary>
''' File > Print and Print Preview (issue 5): ABPrintDocument's pages through frmMain, and frmPrint.
''' The pages are built with a PreviewPrintController, as the preview dialog does.
''' </summary>
Public Class PrintTests

    ' 250 primary points fill more than one data page (three columns of about 65 rows on A4).
    Private Const PrimaryPointCount As Integer = 250
    Private Const SecondaryPointCount As Integer = 5

    <Fact>
    Public Sub PrintPreviewGivesDataPagesThenOneLandscapePlotPage()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim doc As ABDocument = NewPlotWithTwoSeries(mainForm)

            Dim landscape As New List(Of Boolean)
            Dim first As List(Of Bitmap) = PreviewPages(doc, landscape)

            ' Primary list over two pages, secondary list on one, then the plot page last.
            Assert.Equal({False, False, False, True}, landscape.ToArray())
            ' The first data page holds the table's text (the A and B columns of the points).
            Assert.True(InkIn(first(0), New Rectangle(100, 90, 150, 200)) > 500)

            ' A second preview of the same document gives the same pages: the lists start
            ' afresh rather than as "(continue)".
            Dim second As List(Of Bitmap) = PreviewPages(doc, Nothing)
            Assert.Equal(first.Count, second.Count)
            For i As Integer = 0 To first.Count - 1
                Assert.True(SamePixels(first(i), second(i)), "page " & (i + 1) & " differs in the second preview")
            Next
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PrintDialogShowsPrinterWithoutWinspoolAndDataOnlyPrintsNoPlotPage()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim doc As ABDocument = NewPlotWithTwoSeries(mainForm)

            ' File > Print: choose the PDF printer and "Data only", Apply, then Cancel. The clicks
            ' run after the timer tick, so a message box they raise is answered too.
            Dim boxes As New List(Of String)
            Dim printEnabled As Boolean
            AnswerDialog(Sub(f)
                             If TypeOf f Is frmPrint Then
                                 f.BeginInvoke(New Action(Sub()
                                                              Dim printers As ListView = Member(Of ListView)(f, "lstPrinters")
                                                              printers.SelectedItems.Clear()
                                                              printers.Items("PDF").Selected = True
                                                              printEnabled = Member(Of Button)(f, "btnPrint").Enabled
                                                              Member(Of RadioButton)(f, "optPrintDataOnly").PerformClick()
                                                              Member(Of Button)(f, "btnApply").PerformClick()
                                                              Member(Of Button)(f, "btnCancel").PerformClick()
                                                          End Sub))
                             Else
                                 boxes.Add(f.Text)
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuFilePrint").PerformClick(), True)

            ' Without winspool.drv (Mono) the printer shows without status, no error box.
            Assert.Empty(boxes)
            ' The printer status is read at Windows' PRINTER_INFO_2 offset: 13 pointers, then 5 Integers.
            Assert.Equal(13 * IntPtr.Size + 20, Marshal.OffsetOf(GetType(frmPrint.PRINTER_INFO), "Status").ToInt32())
            Assert.True(printEnabled)
            Assert.False(doc.PrintDocument.PrintPlot)

            Dim landscape As New List(Of Boolean)
            PreviewPages(doc, landscape)
            Assert.Equal({False, False, False}, landscape.ToArray())
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PreviewTwiceThenPrintGivesThePagesAndAPdf()
        ' CUPS-PDF writes into the PDF folder of the user's own home.
        Dim home As String = IO.File.ReadLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5)
        Dim folder As New IO.DirectoryInfo(IO.Path.Combine(home, "PDF"))
        Dim started As Date = Date.Now.AddSeconds(-1)
        Dim mainForm As frmMain = StartMain()
        Try
            Dim doc As ABDocument = NewPlotWithTwoSeries(mainForm)
            Dim pages, previewed As Integer
            AddHandler doc.PrintDocument.PrintPage, Sub() pages += 1
            ' A preview builds its pages when it is first drawn, so each is drawn before it is closed.
            AnswerDialog(Sub(f) CloseDrawn(f), Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuFilePrintPreview").PerformClick())
            Assert.Equal(4, pages)

            ' File > Print: Preview (closed), then Print.
            pages = 0
            AnswerDialog(Sub(f)
                             If TypeOf f Is frmPrint Then
                                 f.BeginInvoke(New Action(Sub()
                                                              Member(Of Button)(f, "btnPreview").PerformClick()
                                                              previewed = pages
                                                              Member(Of Button)(f, "btnPrint").PerformClick()
                                                          End Sub))
                             Else
                                 CloseDrawn(f)
                             End If
                         End Sub, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuFilePrint").PerformClick(), True)
            Assert.Equal({4, 8}, {previewed, pages})
            Dim waited As Date = Date.Now.AddSeconds(30)
            Do Until (folder.Exists AndAlso folder.GetFiles("*.pdf").Any(Function(f) f.LastWriteTime >= started)) OrElse Date.Now > waited
                Threading.Thread.Sleep(200)
                folder.Refresh()
            Loop
            Assert.True(folder.GetFiles("*.pdf").Any(Function(f) f.LastWriteTime >= started), "no PDF from the printer")
        Finally
            mainForm.Dispose()
        End Try
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' File > New, a 20' stake distance typed into the A-B distance box, and points in the
    ''' primary and secondary "Data Points" series, added as the grid's new row adds them.
    ''' </summary>
    Private Shared Function NewPlotWithTwoSeries(ByVal mainForm As frmMain) As ABDocument
        Dim child As frmABVerifier = NewPlot(mainForm)
        Dim doc As ABDocument = child.Document

        Dim feet As Control = Member(Of Control)(Member(Of Control)(child, "txtABDistance1"), "txtFtPart")
        Invoke(feet, "OnKeyPress", New KeyPressEventArgs("2"c))
        feet.Text = "20"
        Invoke(feet, "OnValidating", New System.ComponentModel.CancelEventArgs())
        Assert.Equal(240.0, doc.PrimaryPlot.StakeDistance)

        AddPoints(doc, doc.PrimaryPlot.Series(1), PrimaryPointCount)
        AddPoints(doc, doc.SecondaryPlot.Series(0), SecondaryPointCount)
        Return doc
    End Function

    Private Shared Sub AddPoints(ByVal doc As ABDocument, ByVal series As ABSeries, ByVal count As Integer)
        doc.BeginInit()
        For i As Integer = 1 To count
            Dim pt As New ABPoint(series, String.Format("{0}{1}", series.Prefix, series.Count + series.StartNumber))
            series.Add(pt)
            pt.SetData(120 + i Mod 60, 130)
        Next
        doc.EndInit(True)
        Application.DoEvents()
    End Sub

    ''' <summary>Closes a preview once its pages have been drawn, as a user sees them before closing it.</summary>
    Private Shared Sub CloseDrawn(ByVal f As Form)
        DirectCast(f, PrintPreviewDialog).PrintPreviewControl.Refresh()
        f.Close()
    End Sub

    ''' <summary>Builds the pages as a preview does; records each page's orientation if asked.</summary>
    Private Shared Function PreviewPages(ByVal doc As ABDocument, ByVal landscape As List(Of Boolean)) As List(Of Bitmap)
        Dim controller As New PreviewPrintController()
        Dim record As PrintPageEventHandler = Sub(s, e) If landscape IsNot Nothing Then landscape.Add(e.PageSettings.Landscape)
        doc.PrintDocument.PrintController = controller
        AddHandler doc.PrintDocument.PrintPage, record
        Try
            doc.PrintDocument.Print()
        Finally
            RemoveHandler doc.PrintDocument.PrintPage, record
        End Try
        Return controller.GetPreviewPageInfo().Select(Function(p) New Bitmap(p.Image)).ToList()
    End Function

    Private Shared Function Pixels(ByVal page As Bitmap) As Integer()
        Dim data As BitmapData = page.LockBits(New Rectangle(Point.Empty, page.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Try
            Dim values(page.Width * page.Height - 1) As Integer
            Marshal.Copy(data.Scan0, values, 0, values.Length)
            Return values
        Finally
            page.UnlockBits(data)
        End Try
    End Function

    Private Shared Function SamePixels(ByVal a As Bitmap, ByVal b As Bitmap) As Boolean
        Return a.Size = b.Size AndAlso Pixels(a).SequenceEqual(Pixels(b))
    End Function

    ''' <summary>The number of dark pixels inside an area of the page.</summary>
    Private Shared Function InkIn(ByVal page As Bitmap, ByVal area As Rectangle) As Integer
        Dim values() As Integer = Pixels(page)
        Dim ink As Integer = 0
        For y As Integer = area.Top To area.Bottom - 1
            For x As Integer = area.Left To area.Right - 1
                Dim c As Color = Color.FromArgb(values(y * page.Width + x))
                If c.A > 0 AndAlso c.GetBrightness() < 0.5 Then ink += 1
            Next
        Next
        Return ink
    End Function

#End Region

End Class
