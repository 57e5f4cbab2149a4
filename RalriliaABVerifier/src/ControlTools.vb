Option Infer Off
''' <summary>
''' Applies a 2-D affine Matrix to points, such as from drawing to screen coordinates.
''' </summary>
Module Tools
#Region "Point/Matrix Transforms"
  <System.Diagnostics.DebuggerStepThrough()> _
  Public Function GetTransformPoint(ByVal Point As System.Drawing.PointF, ByVal Matrix As System.Drawing.Drawing2D.Matrix) As System.Drawing.PointF
    Dim dPointX, dPointY As Single

    ' Elements holds m11, m12, m21, m22, dx and dy in that order. For example, a scale of 2 with
    ' an offset of (10,5) maps (3,4) to (16,13).
    dPointX = Point.X * Matrix.Elements(0) + Point.Y * Matrix.Elements(2) + Matrix.Elements(4)
    dPointY = Point.X * Matrix.Elements(1) + Point.Y * Matrix.Elements(3) + Matrix.Elements(5)

    Return New System.Drawing.PointF(dPointX, dPointY)
  End Function
  <System.Diagnostics.DebuggerStepThrough()> _
  Public Function GetTransformPoints(ByVal PointList As List(Of System.Drawing.PointF), ByVal Matrix As System.Drawing.Drawing2D.Matrix) As List(Of System.Drawing.PointF)
    Dim vRet As List(Of System.Drawing.PointF)
    Dim aPoint As System.Drawing.PointF

    ' Output keeps input order and length, and an empty list gives an empty list.
    vRet = New List(Of System.Drawing.PointF)(PointList.Count)
    For Each aPoint In PointList
      vRet.Add(GetTransformPoint(aPoint, Matrix))
    Next

    Return vRet
  End Function
  <System.Diagnostics.DebuggerStepThrough()> _
  Public Sub ApplyTransformPoint(ByRef Point As System.Drawing.PointF, ByVal Matrix As System.Drawing.Drawing2D.Matrix)
    Dim dPointX, dPointY As Single

    ' Both coordinates are copied first so Y is computed from the original X.
    dPointX = Point.X
    dPointY = Point.Y

    Point.X = dPointX * Matrix.Elements(0) + dPointY * Matrix.Elements(2) + Matrix.Elements(4)
    Point.Y = dPointX * Matrix.Elements(1) + dPointY * Matrix.Elements(3) + Matrix.Elements(5)
  End Sub
  <System.Diagnostics.DebuggerStepThrough()> _
  Public Sub ApplyTransformPoint(ByRef X As Single, ByRef Y As Single, ByVal Matrix As System.Drawing.Drawing2D.Matrix)
    Dim dPointX As Single

    ' X is overwritten before Y is computed, so the original X is kept here.
    dPointX = X

    X = dPointX * Matrix.Elements(0) + Y * Matrix.Elements(2) + Matrix.Elements(4)
    Y = dPointX * Matrix.Elements(1) + Y * Matrix.Elements(3) + Matrix.Elements(5)
  End Sub
#End Region
End Module
#Region "IABObject Interface"
''' <summary>
''' The shared contract for drawable, selectable and draggable items.
''' </summary>
Public Interface IABObject
#Region "Properties"
  ReadOnly Property Name() As String
  ReadOnly Property IsValid() As Boolean
  ReadOnly Property IsSelectable() As Boolean
  ReadOnly Property IsScreenCoordinateDefined() As Boolean
#End Region
#Region "General Functions"
  Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean
  Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean
  Function GetDragPoint(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As IABObject
  Function GetSnapPoint(ByVal SnapArea As System.Drawing.RectangleF) As IABObject
  Function GetBoundingBox() As System.Drawing.RectangleF
#End Region
#Region "Mutators"
  Sub SetDragPointTo(ByVal NewPosition As IABObject)
#End Region
#Region "Height-Specific Algorithm"
  ''' <summary>
  ''' Must run with the current matrix whenever the view transform changes.
  ''' </summary>
  Sub CalculateScreenCoordinates(ByVal TransformMatrix As System.Drawing.Drawing2D.Matrix)
#End Region
#Region "Render"
  Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, ByVal SelectionPen As System.Drawing.Pen)
  Sub DrawActiveState(ByVal grfx As System.Drawing.Graphics)
#End Region
End Interface
#End Region
