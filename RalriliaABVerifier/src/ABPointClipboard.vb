''' <summary>Classes and structures for points copy/paste functions.</summary>
''' <remarks></remarks>
<Serializable()> _
Friend Structure ABPointClipboard
    ''' <summary>
    ''' Only the feet and inch parts are kept; ABPoint's four-value SetData rebuilds A as Aft * 12 +
    ''' Ain, so 2 ft 3 in gives 27.
    ''' </summary>
    Public Aft As Double
    Public Ain As Double
    Public Bft As Double
    Public Bin As Double

#Region "Constructors"
    Public Sub New(Point As ABPoint)
        Aft = Point.Aft : Ain = Point.Ain : Bft = Point.Bft : Bin = Point.Bin
    End Sub

    Public Sub New(Aft As Double, Ain As Double, Bft As Double, Bin As Double)
        Me.Aft = Aft : Me.Ain = Ain : Me.Bft = Bft : Me.Bin = Bin
    End Sub
#End Region

End Structure

<Serializable()> _
Friend NotInheritable Class AbPointClipboardList
    Inherits List(Of ABPointClipboard)

#Region "Constructors"
    ''' <summary>
    ''' Capacity only presizes the storage; the list starts empty.
    ''' </summary>
    Public Sub New(Capacity As Integer)
        MyBase.New(Capacity)
    End Sub
#End Region

End Class
