' Defines the two base classes for drawn objects. ABLineBase stores line color, dash style and
' thickness, with defaults of white, solid and 1. ABArrowBase extends it with start and end arrow
' styles and an arrow size, and offers two shared functions that build an arrowhead GraphicsPath
' at a tip point aimed toward a direction point. The overload taking ABPoints works in plot
' coordinates and scales the head's length and angle by the line thickness. The overload taking
' PointF uses the given points directly, with a fixed 15-degree angle.
#Region "ABLineBase"

Friend MustInherit Class ABLineBase

#Region "Constants"

    ''' <summary>
    ''' The members are byte-valued widths; VeryThick jumps from 4 to 6.
    ''' </summary>
    Friend Enum LineThickness As Byte
        VeryThin = 1
        Thin = 2
        Medium = 3
        Thick = 4
        VeryThick = 6
    End Enum

#End Region 'Constants

#Region "Class Variables"

    Protected _LineColor As Color = Color.White
    Protected _DashStyle As System.Drawing.Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
    ''' <summary>
    ''' The stored thickness may be any value; the Thickness getter enforces the lower bound.
    ''' </summary>
    Protected _Thickness As Single = 1
    Protected _HasLineAttributes As Boolean = True

#End Region 'Class Variables

#Region "Properties"

    Public ReadOnly Property HasLineAttributes() As Boolean
        Get
            Return _HasLineAttributes
        End Get
    End Property

    ' The color of this line.
    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(ByVal NewColor As Color)
            _LineColor = NewColor
        End Set
    End Property

    ' The thickness of this line.
    Public Property Thickness() As Single
        Get
            ' Clamped to at least 0.5, so a stored value of 0 or below reads as 0.5.
            Return Math.Max(_Thickness, 0.5F)
        End Get
        Set(ByVal LineThickness As Single)
            _Thickness = LineThickness
        End Set
    End Property

    Public Property DashStyle() As Drawing2D.DashStyle
        Get
            Return _DashStyle
        End Get
        Set(ByVal NewDashStyle As Drawing2D.DashStyle)
            _DashStyle = NewDashStyle
        End Set
    End Property

#End Region 'Properties

End Class

#End Region 'ABLineBase

#Region "ABArrowBase"

Friend MustInherit Class ABArrowBase
    Inherits ABLineBase

#Region "Enums"

    Friend Enum ArrowStyle As Byte
        None = 0
        ClosedFilled = 1
        ClosedBlank = 2
        DotFilled = 3
        DotBlank = 4
        Oblique = 5
        Open = 6
    End Enum

#End Region 'Enums

#Region "Class Variables"

    ''' <summary>
    ''' With a size of 0, a dot head is a zero-size ellipse, and the other heads collapse onto the
    ''' tip.
    ''' </summary>
    Protected _ArrowSize As Single = 0
    Protected _StartArrowStyle As ArrowStyle = ArrowStyle.None
    Protected _EndArrowStyle As ArrowStyle = ArrowStyle.None
    Protected _HasArrowAttributes As Boolean = True

#End Region 'Class Variables

#Region "Properties"

    Public ReadOnly Property HasArrowAttributes() As Boolean
        Get
            Return _HasArrowAttributes
        End Get
    End Property

    Public Overridable Property StartArrowStyle() As ArrowStyle
        Get
            Return _StartArrowStyle
        End Get
        Set(ByVal NewStartArrowStyle As ArrowStyle)
            _StartArrowStyle = NewStartArrowStyle
        End Set
    End Property

    Public Overridable Property EndArrowStyle() As ArrowStyle
        Get
            Return _EndArrowStyle
        End Get
        Set(ByVal NewEndArrowStyle As ArrowStyle)
            _EndArrowStyle = NewEndArrowStyle
        End Set
    End Property

    Public Property ArrowSize() As Single
        Get
            Return _ArrowSize
        End Get
        Set(ByVal NewArrowSize As Single)
            _ArrowSize = NewArrowSize
        End Set
    End Property

#End Region 'Properties

#Region "Methods"

    ' Returns a GraphicsPath of the supplied ArrowStyle in the size passed.
    ' Arrow line thickness is a multiple of 2 and 3 for tuning (trial and error'ed).
    Public Shared Function GetArrowGraphicPath(ByVal ArrowPoint As ABPoint, ByVal DirectionPoint As ABPoint, ByVal ArrowStyle As ArrowStyle, ByVal ArrowSize As Single, ByVal LineThickness As Single) As System.Drawing.Drawing2D.GraphicsPath
        ' The caller receives a new GraphicsPath and owns it; ArrowStyle.None matches no case and
        ' returns the path empty.
        Dim path As New Drawing2D.GraphicsPath
        Select Case ArrowStyle
            Case ArrowStyle.ClosedFilled, ArrowStyle.ClosedBlank, ArrowStyle.Open
                Dim StartPoint As PointF = ArrowPoint.PlotCoordinates
                Dim EndPoint As PointF = DirectionPoint.PlotCoordinates
                Dim DistanceBetweenPoints As Double = ABGraphControl.GetDistance(StartPoint, EndPoint)
                ' The step runs from the tip toward DirectionPoint, with length
                ' ArrowSize×(LineThickness+1)/2; the two points must differ because their distance
                ' is the divisor. ArrowSize 4 with LineThickness 1 gives a length of 4.
                Dim dx As Double = (EndPoint.X - StartPoint.X) * ArrowSize * ((LineThickness + 1S) / 2S) / DistanceBetweenPoints
                Dim dy As Double = (EndPoint.Y - StartPoint.Y) * ArrowSize * ((LineThickness + 1S) / 2S) / DistanceBetweenPoints
                Dim arrow_midpoint As New PointF(CSng(CDbl(StartPoint.X) + dx), CSng(CDbl(StartPoint.Y) + dy))
                Dim u_matrix As New Drawing2D.Matrix
                ' The head's half-angle is 12+3×LineThickness degrees, so a thickness of 1 gives
                ' ±15 degrees.
                u_matrix.RotateAt(12 + (3 * LineThickness), StartPoint)
                Dim l_matrix As New Drawing2D.Matrix
                l_matrix.RotateAt(-12 - (3 * LineThickness), StartPoint)

                ' With a tip at (0,0), a direction point at (10,0) and the numbers above, the
                ' midpoint (4,0) rotates to about (3.86,1.04) and (3.86,−1.04).
                Dim u_point As PointF = Tools.GetTransformPoint(arrow_midpoint, u_matrix)
                Dim l_point As PointF = Tools.GetTransformPoint(arrow_midpoint, l_matrix)
                u_matrix.Dispose()
                l_matrix.Dispose()

                path.AddLines(New PointF() {u_point, StartPoint, l_point})
                ' ClosedFilled and ClosedBlank get a closed triangle; Open stays as two strokes
                ' meeting at the tip.
                If ArrowStyle <> ArrowStyle.Open Then
                    path.CloseFigure()
                End If
            Case ArrowStyle.Oblique
                Dim StartPoint As PointF = ArrowPoint.PlotCoordinates
                Dim EndPoint As PointF = DirectionPoint.PlotCoordinates
                Dim DistanceBetweenPoints As Double = ABGraphControl.GetDistance(StartPoint, EndPoint)
                Dim dx As Double = (EndPoint.X - StartPoint.X) * ArrowSize / DistanceBetweenPoints
                Dim dy As Double = (EndPoint.Y - StartPoint.Y) * ArrowSize / DistanceBetweenPoints
                Dim p1 As New PointF(CSng(CDbl(StartPoint.X) + dx), CSng(CDbl(StartPoint.Y) + dy))
                ' The stroke has length 2×ArrowSize and is centered on the tip, running along the
                ' line: ArrowSize 3 toward +X gives (3,0) and (−3,0).
                Dim p2 As New PointF(CSng(CDbl(StartPoint.X) - dx), CSng(CDbl(StartPoint.Y) - dy))
                Dim pts() As PointF = New PointF() {p1, p2}
                Dim matrix As New Drawing2D.Matrix()
                ' The 45-degree turn about the tip makes the tick cross the line diagonally.
                matrix.RotateAt(45, StartPoint)
                matrix.TransformPoints(pts)
                matrix.Dispose()
                path.AddLine(pts(0), pts(1))
            Case ArrowStyle.DotFilled, ArrowStyle.DotBlank
                ' A circle of diameter ArrowSize centered on the tip; the filled and blank dot
                ' styles share this geometry.
                path.AddEllipse(ArrowPoint.PlotX - (ArrowSize / 2S), ArrowPoint.PlotY - (ArrowSize / 2S), ArrowSize, ArrowSize)
        End Select
        Return path
    End Function

    ' Returns a GraphicsPath of the supplied ArrowStyle in the size passed.
    Public Shared Function GetArrowGraphicPath(ByVal ArrowPoint As PointF, ByVal DirectionPoint As PointF, ByVal ArrowStyle As ArrowStyle, ByVal ArrowSize As Single) As System.Drawing.Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath
        Select Case ArrowStyle
            Case ArrowStyle.ClosedFilled, ArrowStyle.ClosedBlank, ArrowStyle.Open
                Dim StartPoint As PointF = ArrowPoint
                Dim EndPoint As PointF = DirectionPoint
                Dim DistanceBetweenPoints As Double = ABGraphControl.GetDistance(StartPoint, EndPoint)
                ' Unlike the ABPoint overload, the length here is ArrowSize alone, with no
                ' thickness factor, and the points are used as passed.
                Dim dx As Double = (EndPoint.X - StartPoint.X) * ArrowSize / DistanceBetweenPoints
                Dim dy As Double = (EndPoint.Y - StartPoint.Y) * ArrowSize / DistanceBetweenPoints
                Dim arrow_midpoint As New PointF(CSng(CDbl(StartPoint.X) + dx), CSng(CDbl(StartPoint.Y) + dy))
                Dim u_matrix As New Drawing2D.Matrix
                ' A fixed half-angle of 15 degrees, equal to what the other overload gives for a
                ' thickness of 1.
                u_matrix.RotateAt(15, StartPoint)
                Dim l_matrix As New Drawing2D.Matrix
                l_matrix.RotateAt(-15, StartPoint)

                Dim u_point As PointF = Tools.GetTransformPoint(arrow_midpoint, u_matrix)
                Dim l_point As PointF = Tools.GetTransformPoint(arrow_midpoint, l_matrix)
                u_matrix.Dispose()
                l_matrix.Dispose()

                path.AddLines(New PointF() {u_point, StartPoint, l_point})
                If ArrowStyle <> ArrowStyle.Open Then
                    path.CloseFigure()
                End If
            Case ArrowStyle.Oblique
                Dim StartPoint As PointF = ArrowPoint
                Dim EndPoint As PointF = DirectionPoint
                Dim DistanceBetweenPoints As Double = ABGraphControl.GetDistance(StartPoint, EndPoint)
                Dim dx As Double = (EndPoint.X - StartPoint.X) * ArrowSize / DistanceBetweenPoints
                Dim dy As Double = (EndPoint.Y - StartPoint.Y) * ArrowSize / DistanceBetweenPoints
                Dim p1 As New PointF(CSng(CDbl(StartPoint.X) + dx), CSng(CDbl(StartPoint.Y) + dy))
                Dim p2 As New PointF(CSng(CDbl(StartPoint.X) - dx), CSng(CDbl(StartPoint.Y) - dy))
                Dim pts() As PointF = New PointF() {p1, p2}
                Dim matrix As New Drawing2D.Matrix()
                matrix.RotateAt(45, StartPoint)
                matrix.TransformPoints(pts)
                matrix.Dispose()
                path.AddLine(pts(0), pts(1))
            Case ArrowStyle.DotFilled, ArrowStyle.DotBlank
                ' The same dot geometry as the ABPoint overload, read from the PointF coordinates.
                path.AddEllipse(ArrowPoint.X - (ArrowSize / 2S), ArrowPoint.Y - (ArrowSize / 2S), ArrowSize, ArrowSize)
        End Select
        Return path
    End Function

#End Region 'Methods

End Class

#End Region 'ABArrowBase
