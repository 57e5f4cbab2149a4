''' <summary>
''' Holds an ordered list of ABPoint that belongs to one plot, together with drawing flags, layer,
''' colours and label numbering settings. Both constructors store the owning plot and make the
''' series visible, and every other flag starts False until the caller sets it, as ABPlot's setup
''' methods do. ResetPointNumbers relabels the points in list order from Prefix and StartNumber.
''' </summary>
<DebuggerStepThrough()>
Friend NotInheritable Class ABSeries
    Inherits List(Of ABPoint)

    Public Sub New(ByVal ABPlot As ABPlot)
        MyBase.New()
        ' The owner is assigned only in the constructors, and Plot has no setter, so a series
        ' stays tied to the plot it was created for.
        _Plot = ABPlot
        _Visible = True
    End Sub

    Public Sub New(ByVal ABPlot As ABPlot, ByVal Capacity As Integer)
        ' The capacity only pre-sizes the underlying list, and adding more points than this grows
        ' it.
        MyBase.New(Capacity)
        _Plot = ABPlot
        _Visible = True
    End Sub

    Public ReadOnly Property Plot() As ABPlot
        Get
            Return _Plot
        End Get
    End Property

    Public Property IsBreakSeries() As Boolean
        Get
            Return _IsBreakSeries
        End Get
        Set(ByVal value As Boolean)
            _IsBreakSeries = value
        End Set
    End Property

    Public Property IsPoolSeries() As Boolean
        Get
            Return _IsPoolSeries
        End Get
        Set(ByVal value As Boolean)
            _IsPoolSeries = value
        End Set
    End Property

    Public Property DrawLines() As Boolean
        Get
            Return _DrawLines
        End Get
        Set(ByVal value As Boolean)
            _DrawLines = value
        End Set
    End Property

    Public Property Closed() As Boolean
        Get
            Return _Closed
        End Get
        Set(ByVal value As Boolean)
            _Closed = value
        End Set
    End Property

    Public Property Removable() As Boolean
        Get
            Return _Removable
        End Get
        Set(ByVal value As Boolean)
            _Removable = value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            Return _SeriesName
        End Get
        Set(ByVal value As String)
            _SeriesName = value
        End Set
    End Property

    Public Property SeriesLayer() As String
        Get
            Return _SeriesLayer
        End Get
        Set(ByVal value As String)
            _SeriesLayer = value
        End Set
    End Property

    Public Property Prefix() As String
        Get
            Return _Prefix
        End Get
        Set(ByVal value As String)
            _Prefix = value
        End Set
    End Property

    ''' <summary>
    ''' This defaults to 0, so a series whose start number was never set numbers its points from 0.
    ''' </summary>
    Public Property StartNumber() As Integer
        Get
            Return _StartNumber
        End Get
        Set(ByVal value As Integer)
            _StartNumber = value
        End Set
    End Property

    Public Property SeriesColor() As Color
        Get
            Return _SeriesColor
        End Get
        Set(ByVal value As Color)
            _SeriesColor = value
        End Set
    End Property

    Public Property LabelColor() As Color
        Get
            Return _LabelColor
        End Get
        Set(ByVal value As Color)
            _LabelColor = value
        End Set
    End Property

    ''' <summary>
    ''' Labels follow list order, so this must be called again after points are inserted, removed or
    ''' reordered. With Prefix "P" and StartNumber 5, three points become "P5", "P6" and "P7". An
    ''' empty series is left unchanged.
    ''' </summary>
    Public Sub ResetPointNumbers()
        Dim Number As Integer = _StartNumber
        For Each Point As ABPoint In Me
            ' String.Format writes a Nothing prefix as an empty string, so the label is then just
            ' the number.
            Point.Label = String.Format("{0}{1}", _Prefix, Number)
            Number += 1
        Next
    End Sub

    Private _Plot As ABPlot
    Private _IsBreakSeries As Boolean
    Private _IsPoolSeries As Boolean
    Private _AllowNew As Boolean
    Private _DrawLines As Boolean
    Private _Closed As Boolean
    Private _Removable As Boolean
    Private _Visible As Boolean
    Private _SeriesName As String
    Private _SeriesLayer As String
    Private _Prefix As String
    Private _StartNumber As Integer
    Private _SeriesColor As Color
    Private _LabelColor As Color
End Class
