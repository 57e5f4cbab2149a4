''' <summary>Event arguments carrying a list of points and the active point.</summary>
''' <remarks></remarks>
<DebuggerStepThrough()> _
Friend NotInheritable Class ABPointListEventArgs
    Inherits EventArgs

    Private _ActivePoint As ABPoint
    Private _PointList As List(Of ABPoint)

#Region "Constructors"
    ''' <summary>
    ''' Both references are stored as given with no check. The list is not copied, so its contents
    ''' are shared with the caller. Nothing ties ActivePoint to an entry of PointList.
    ''' </summary>
    Public Sub New(PointList As List(Of ABPoint), ActivePoint As ABPoint)
        _PointList = PointList
        _ActivePoint = ActivePoint
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property PointList As List(Of ABPoint)
        Get
            Return _PointList
        End Get
    End Property

    Public ReadOnly Property ActivePoint As ABPoint
        Get
            Return _ActivePoint
        End Get
    End Property

#End Region

End Class
