Imports Ralrilia.ABVerifier

Public Class BuildTests

    <Fact>
    Public Sub StartStopsAtTheLicenceCheck()
        Dim captions As New List(Of String)
        AnswerDialog(Sub(f)
                         captions.Add(f.Text)
                         f.DialogResult = DialogResult.OK
                     End Sub, Sub() Main.Main(), True)
        ' The product's key is not in this source, so the check refuses with one error box and no window opens.
        Assert.Single(captions)
        Assert.False(Application.OpenForms.OfType(Of frmMain)().Any())
    End Sub

    <Fact>
    Public Sub TheRunningCopyOpensTheFileAnotherStartHandsIt()
        Dim mainForm As frmMain = StartMain()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".abv")
        Dim data As New NativeMethods.CopyData()
        Dim message As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(data))
        Try
            Assert.True(New ABDocument().Save(path))
            ' WM_COPYDATA with "/OPEN:<path>", as Main sends it to the copy that runs already.
            Dim text As String = "/open:" & path
            data.lpData = Runtime.InteropServices.Marshal.StringToHGlobalAuto(text)
            data.cbData = text.Length * Runtime.InteropServices.Marshal.SystemDefaultCharSize
            Runtime.InteropServices.Marshal.StructureToPtr(data, message, False)
            Invoke(mainForm, "WndProc", System.Windows.Forms.Message.Create(mainForm.Handle, 74, IntPtr.Zero, message))
            Assert.Equal(path, DirectCast(Assert.Single(mainForm.MdiChildren), frmABVerifier).FilePath)
        Finally
            Runtime.InteropServices.Marshal.FreeHGlobal(data.lpData)
            Runtime.InteropServices.Marshal.FreeHGlobal(message)
            IO.File.Delete(path)
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FileNewOpensNumberedWindowsThatTheWindowsMenuListsAndClosesAll()
        Dim mainForm As frmMain = StartMain()
        Try
            Assert.True(mainForm.MainMenuStrip.Items.Count > 0)
            Dim first As frmABVerifier = NewPlot(mainForm)
            Dim second As frmABVerifier = NewPlot(mainForm)
            Assert.Equal(2, mainForm.MdiChildren.Length)
            Assert.NotEqual(first.Text, second.Text)

            Dim windowsMenu As ToolStripMenuItem = Member(Of ToolStripMenuItem)(mainForm, "mnuWindows")
            Dim listed As List(Of String) = windowsMenu.DropDownItems.OfType(Of ToolStripMenuItem)().Where(Function(i) TypeOf i.Tag Is frmABVerifier).Select(Function(i) i.Text).ToList()
            Assert.Equal({first.Text, second.Text}, listed)

            Member(Of ToolStripMenuItem)(mainForm, "mnuWindowsCloseAll").PerformClick()
            Application.DoEvents()
            Assert.Empty(mainForm.MdiChildren)
            Assert.False(windowsMenu.DropDownItems.OfType(Of ToolStripMenuItem)().Any(Function(i) TypeOf i.Tag Is frmABVerifier))
            ' With no window left the document items are off, and File > New turns them on again.
            Dim saveAs As ToolStripMenuItem = Member(Of ToolStripMenuItem)(mainForm, "mnuFileSaveAs")
            Assert.False(saveAs.Enabled)
            NewPlot(mainForm)
            Assert.True(saveAs.Enabled)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheSplashWithItsLogo()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim shown As Form = Nothing
            Dim logo As Image = Nothing
            AnswerDialog(Sub(f)
                             shown = f
                             logo = Member(Of PictureBox)(f, "picLogo").Image
                             Member(Of Button)(f, "btnOK").PerformClick()
                         End Sub, Sub() Member(Of ToolStripButton)(mainForm, "btnAbout").PerformClick())
            Assert.IsType(Of frmSplashScreen)(shown)
            Assert.NotNull(logo)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ToolsFlipAndRotateChangeThePlot()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            Dim doc As ABDocument = plot.Document
            Dim flipX As Boolean = doc.PrimaryPlot.FlipX
            Dim flipY As Boolean = doc.PrimaryPlot.FlipY

            Member(Of ToolStripMenuItem)(mainForm, "mnuToolsFlipHand").PerformClick()
            Assert.Equal(Not flipX, doc.PrimaryPlot.FlipX)
            Member(Of ToolStripMenuItem)(mainForm, "mnuToolsFlipEnds").PerformClick()
            Assert.Equal(Not flipY, doc.PrimaryPlot.FlipY)

            Member(Of ToolStripMenuItem)(mainForm, "mnuToolsRotateCW").PerformClick()
            Assert.Equal(Global.Ralrilia.ABVerifier.My.MySettings.Default.RotationAngle, Math.Abs(doc.Rotation))
            Member(Of ToolStripMenuItem)(mainForm, "mnuToolsRotateCCW").PerformClick()
            Assert.Equal(0.0F, doc.Rotation)
            Assert.True(doc.IsDirty)
        Finally
            AnswerDialogs(DialogResult.No, Sub() mainForm.Dispose())
        End Try
    End Sub

    <Fact>
    Public Sub ClearDimensionsThenClearAllObjectsEmptyTheDrawingList()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim doc As ABDocument = NewPlot(mainForm).Document
            Dim pseudo As ABSeries = doc.PrimaryPlot.PseudoSeries
            Dim line As New ABLine(New ABPoint(pseudo), New ABPoint(pseudo))
            doc.AddEntity(line)
            doc.AddEntity(New ABLinearDimension(New ABPoint(pseudo), New ABPoint(pseudo)))

            AnswerDialog(DialogResult.No, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuToolsClearDimensions").PerformClick())
            Assert.Equal(2, doc.DrawingObjectList.Count)
            AnswerDialog(DialogResult.Yes, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuToolsClearDimensions").PerformClick())
            Assert.Equal({CType(line, IABObject)}, doc.DrawingObjectList)
            AnswerDialog(DialogResult.Yes, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuToolsClearAllObjects").PerformClick())
            Assert.Empty(doc.DrawingObjectList)
        Finally
            AnswerDialogs(DialogResult.No, Sub() mainForm.Dispose())
        End Try
    End Sub

End Class
