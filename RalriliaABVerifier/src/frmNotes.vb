Partial Friend NotInheritable Class frmNotes

    Public Sub New(ByVal Notes As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The text is shown unselected, with the caret at its end, ready for more notes.
        Me.txtNotes.Text = Notes
        Me.txtNotes.SelectionStart = Me.txtNotes.TextLength
    End Sub

    ''' <summary>
    ''' The text as edited in the dialog. The caller reads it only after OK.
    ''' </summary>
    Public ReadOnly Property Notes() As String
        Get
            Return Me.txtNotes.Text
        End Get
    End Property

End Class
