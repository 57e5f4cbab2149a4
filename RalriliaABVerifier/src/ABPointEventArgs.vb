''' <summary>Event arguments carrying a single point.</summary>
''' <remarks></remarks>
<DebuggerStepThrough()> _
Friend NotInheritable Class ABPointEventArgs
    Inherits EventArgs

    Private _ABPoint As ABPoint

#Region "Constructors"
    ''' <summary>
    ''' The reference is kept as given, so handlers see later changes to the same point, and Nothing
    ''' is accepted.
    ''' </summary>
    Public Sub New(Point As ABPoint)
        _ABPoint = Point
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property ABPoint As ABPoint
        Get
            Return _ABPoint
        End Get
    End Property

#End Region

End Class
