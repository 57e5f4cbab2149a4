Imports Ralrilia.ABVerifier

Public Class BuildTests

    <Fact>
    Public Sub FileNewOpensANumberedPlotWindow()
        Dim mainForm As frmMain = StartMain()
        Try
            Member(Of ToolStripMenuItem)(mainForm, "mnuFileNew").PerformClick()
            Application.DoEvents()
            Assert.Single(mainForm.MdiChildren)
            Assert.IsType(Of frmABVerifier)(mainForm.MdiChildren(0))
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ClearAllObjectsAsksFirst()
        Dim mainForm As frmMain = StartMain()
        Try
            Member(Of ToolStripMenuItem)(mainForm, "mnuFileNew").PerformClick()
            AnswerDialog(DialogResult.No, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuToolsClearAllObjects").PerformClick())
        Finally
            mainForm.Dispose()
        End Try
    End Sub

End Class
