<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class frmABVerifier
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private _IsInitialized As Boolean
    Private _IsClosed As Boolean
    Private _PushDataRequired As Boolean
    Private _CustomerTextChanged As Boolean
    Private _SuspendPointSelectionChangedEventFlag As Boolean
    Private _DocumentIndex As Integer
    Private _FlashCount As Integer
    Private _CenterStringFormat As System.Drawing.StringFormat
    Private _frmPrint As frmPrint
    Private _activeCommandBeforePrint As ABGraphControl.Commands
    Private _printWindowSelectionMode As Boolean
    Private _SeriesTabControl As List(Of System.Windows.Forms.TabControl)

    Public Event SaveAsCompleted As SaveAsCompletedEventHandler

    'Form overrides dispose to clean up the component list.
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

End Class
