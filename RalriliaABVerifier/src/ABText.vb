Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel

' =============================================================================
Friend NotInheritable Class ABText
    Inherits ABTextBase
    Implements IABObject

    ' -------------------------------------------------------------------------
    ' Constructors
    ' -------------------------------------------------------------------------
    Public Sub New()
        ' Creates a text with no point and no string, so IsValid stays False and nothing is drawn
        ' until both are set. The Nothing font selects the default font from settings.
        Me.New(Nothing, Nothing, Nothing, My.Settings.DefaultTextFontColor, My.Settings.DefaultTextBorderColor, My.Settings.DefaultTextBackgroundColor)
    End Sub

    Public Sub New(ByVal TextPoint As ABPoint, _
                   ByVal TextString As String, _
                   ByVal TextFont As Font, _
                   ByVal TextColor As Color, _
                   ByVal BorderColor As Color, _
                   ByVal BackgroundColor As Color)
        MyBase.New(False)

        ' Use the generic default string format.
        _StringFormat = StringFormat.GenericDefault

        ' Establish the insertion point.
        _TextPoint = TextPoint

        ' Set the text.
        _TextString = TextString

        ' Set the desired colours.
        _TextColor = TextColor
        _BorderColor = BorderColor
        _BackgroundColor = BackgroundColor

        ' Check for a font having been supplied.
        If TextFont Is Nothing Then
            ' Establish the default font.
            _TextFont = New Font(My.Settings.DefaultTextFontName, My.Settings.DefaultTextFontSize, My.Settings.DefaultTextFontStyle)
        Else
            ' Set the assigned font.
            _TextFont = TextFont
        End If

        ' We do not have arrow attributes.
        _HasArrowAttributes = False

        ' We do not have line attributes.
        _HasLineAttributes = False
    End Sub

    ' -------------------------------------------------------------------------
    ' Manage properties.
    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the name of this type.
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IABObject.Name
        Get
            Return "Text"
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Check if the instance parameters have been correctly set.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
        Get
            ' Check the text string.
            If String.IsNullOrEmpty(_TextString) Then Return False

            ' Check the text point.
            If _TextPoint Is Nothing OrElse Not _TextPoint.IsValid() Then
                ' Invalid text is skipped by both drawing methods.
                Return False
            End If

            Return True
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' This object can be selected by a mouse click.
    ''' </summary>
    Public ReadOnly Property IsSelectable() As Boolean Implements IABObject.IsSelectable
        Get
            Return True
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Check if the screen coordinate is defined.
    ''' </summary>
    Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
        Get
            ' This needs a text point. When _TextPoint is Nothing, reading this property throws.
            Return _TextPoint.IsScreenCoordinateDefined
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ' Manage methods.
    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Establish an updated screen coordinate.
    ''' </summary>
    ''' <param name="TransformMatrix">The transformation matrix.</param>
    Public Sub CalculateScreenCoordinates(ByVal TransformMatrix As System.Drawing.Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
        If _TextPoint IsNot Nothing Then _TextPoint.CalculateScreenCoordinates(TransformMatrix)
    End Sub

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Return a reference to the draggable point if the cursor is
    ''' near to it.
    ''' </summary>
    ''' <param name="Location">The screen coordinate location.</param>
    ''' <param name="Tolerance">The screen coordinate tolerance.</param>
    Public Function GetDragPoint(ByVal Location As PointF, ByVal Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
        ' Tolerance is not used, so the hit test is exactly the text layout area. The insertion
        ' point is returned as the drag handle, which means a drag moves the whole text.
        Return If(_TextLayoutArea.Contains(Location), _TextPoint, Nothing)
    End Function

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Move our draggable point to match the provided point.
    ''' </summary>
    ''' <param name="NewPosition">The new position.</param>
    Public Sub SetDragPointTo(ByVal NewPosition As IABObject) Implements IABObject.SetDragPointTo
        ' NewPosition must be an ABPoint, because DirectCast throws for any other type. The values
        ' are copied into the existing point, so _TextPoint keeps referring to the same object.
        If _TextPoint IsNot Nothing Then _TextPoint.CopyFrom(DirectCast(NewPosition, ABPoint))
    End Sub

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Draw the active state of this instance.
    ''' </summary>
    ''' <param name="grfx">The graphics object to be used for the drawing.</param>
    Public Sub DrawActiveState(ByVal grfx As System.Drawing.Graphics) Implements IABObject.DrawActiveState
        ' Draws nothing when the text or its point is invalid.
        If Me.IsValid Then DrawTextActiveState(grfx)
    End Sub

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Draw the selection state of this instance.
    ''' </summary>
    ''' <param name="grfx">The graphics object to be used for the drawing.</param>
    Public Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, _
                                  ByVal SelectionPen As Pen) Implements IABObject.DrawSelectionState
        ' SelectionPen is not passed on; the selection look is decided by DrawTextSelectionState.
        If Me.IsValid Then DrawTextSelectionState(grfx)
    End Sub

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Check if the screen location is within the text layout area.
    ''' </summary>
    ''' <param name="Location">The screen coordinate location to check.</param>
    ''' <param name="Tolerance">The screen coordinate tolerance.</param>
    ''' <returns>True or False.</returns>
    Public Function IsOn(ByVal Location As PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn
        ' Tolerance is ignored here, just as in GetDragPoint.
        Return _TextLayoutArea.Contains(Location)
    End Function

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Check if the provided rectangle contains the text layout area.
    ''' </summary>
    ''' <param name="Rectangle">The screen coordinate rectangle to check.</param>
    ''' <returns>True or False.</returns>
    Public Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
        ' The whole layout area must lie inside the rectangle. A text that only partly overlaps it
        ' is not counted.
        Return Rectangle.Contains(_TextLayoutArea)
    End Function

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Return a reference to a snap point.
    ''' </summary>
    ''' <param name="SnapArea">The area within which a snap point may be found.</param>
    Public Function GetSnapPoint(ByVal SnapArea As RectangleF) As IABObject Implements IABObject.GetSnapPoint
        ' There isn't one.
        Return Nothing
    End Function

    ' -------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the smallest screen coordinate rectangle that can contain this
    ''' text.
    ''' </summary>
    Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
        ' Do we not have a reference point?
        If _TextPoint Is Nothing Then
            ' Return an empty rectangle.
            Return RectangleF.Empty
        End If

        ' The box is built from PlotX and PlotY with a size of 1 by 1, not from the layout area.
        ' It therefore marks only the insertion point.
        Return New System.Drawing.RectangleF(_TextPoint.PlotX, _TextPoint.PlotY, 1, 1)
    End Function
End Class
