<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class NumberBox

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

#Region " Component Designer generated code "
  Private components As System.ComponentModel.IContainer
  <DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    components = New System.ComponentModel.Container()
    MyBase.Margin = New System.Windows.Forms.Padding(3)
    MyBase.Size = New System.Drawing.Size(60, 20)
  End Sub
#End Region

End Class
