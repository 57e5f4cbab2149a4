Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing

Public NotInheritable Class ColorPickerCtrl
    Inherits UserControl

#Region " Control Settings "

    Private _Buffer1 As Bitmap
    Private _Buffer2 As Bitmap

    Private _Font As Font
    Private _Brush As SolidBrush

    Private _Rect1 As Rectangle
    Private _Rect2 As Rectangle
    Private _Rect3 As Rectangle

    Private _ArrowPoints As Point()

    Private _MouseOnControl As Boolean
    Private _MouseOnArrow As Boolean
    Private _ColorPanelShowing As Boolean
    Private _ColorPanelOffset As Size

    Private WithEvents ColorPanelCtrl As ColorPanelCtrl

    Private _DisplayStyle As Styles

#End Region

#Region " Constructors "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Every host gives the picker 31 x 21 and the Size setter ignores the value, so the size
        ' is set here: the color on the left, the 12 x 20 arrow area on the right.
        MyBase.Size = New Size(31, 21)
        ' White is the DefaultValue of Value.
        _Brush = New SolidBrush(Color.White)
        ' The "A" of the Text style, drawn at (4, 2) above the color bar.
        _Font = New Font("Arial", 9.0!, FontStyle.Bold)
        ' _Rect1 is the Background swatch, _Rect2 the Text color bar under the "A", and _Rect3
        ' the arrow hit area, whose 8 x 18 cell at (21, 1) fits inside the outline.
        _Rect1 = New Rectangle(3, 3, 14, 14)
        _Rect2 = New Rectangle(3, 15, 14, 3)
        _Rect3 = New Rectangle(19, 0, 12, 20)
        ' The down arrow, centered in the arrow cell.
        _ArrowPoints = New Point() {New Point(23, 9), New Point(28, 9), New Point(25, 12)}
        Me.ColorPanelCtrl = New ColorPanelCtrl()
    End Sub

#End Region

#Region " Properties "

    Public Shadows Property Size() As System.Drawing.Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal value As System.Drawing.Size)

        End Set
    End Property

    ''' <summary>The current color represented by the control.</summary>
    ''' <value>The color set as the current color.</value>
    ''' <remarks>This property will return Color.Empty if no color was set.</remarks>
    <Browsable(True), _
    DefaultValue(GetType(Color), "White"), _
    Category("Appearance")> _
    Public Property Value() As Color
        Get
            ' WhiteSmoke is the stored marker for "no color", so a caller who sets
            ' Color.WhiteSmoke itself reads back Color.Empty.
            If _Brush.Color = Color.WhiteSmoke Then
                Return Color.Empty
            Else
                Return _Brush.Color
            End If
        End Get
        Set(ByVal value As Color)
            ' The test is against the stored brush color, so setting Empty while the marker is
            ' already stored still rebuilds the buffers, to the same image.
            If _Brush.Color <> value Then
                ' Empty and Transparent both become the WhiteSmoke marker, so either one reads
                ' back as Color.Empty and gets the red X.
                If value.IsEmpty OrElse value = Color.Transparent Then
                    _Brush.Color = Color.WhiteSmoke
                Else
                    _Brush.Color = value
                End If
                ' Before the handle exists nothing is drawn yet, and the first Paint builds the
                ' buffers from the new color.
                If Me.IsHandleCreated Then
                    If _Buffer1 IsNot Nothing Then
                        _Buffer1.Dispose()
                        _Buffer1 = Nothing
                    End If
                    ' _Buffer2 is a copy of _Buffer1, so it has to be thrown away whenever
                    ' _Buffer1 is, or the hover image keeps the old color.
                    If _Buffer2 IsNot Nothing Then
                        _Buffer2.Dispose()
                        _Buffer2 = Nothing
                    End If
                    DrawState(_MouseOnArrow)
                End If
            End If
        End Set
    End Property

    ''' <summary>This is the display style of the control.</summary>
    ''' <value>ColorPickerCtrl.Styles.Background (default) or ColorPickerCtrl.Styles.Text</value>
    ''' <remarks>These control styles have no effect on the ColorPanelCtrl.</remarks>
    <Browsable(True), _
    DefaultValue(GetType(Styles), "Background"), _
    Category("Appearance")> _
    Public Property DisplayStyle() As Styles
        Get
            Return _DisplayStyle
        End Get
        Set(ByVal value As Styles)
            _DisplayStyle = value
            If Me.IsHandleCreated Then
                If _Buffer1 IsNot Nothing Then
                    _Buffer1.Dispose()
                    _Buffer1 = Nothing
                End If
                If _Buffer2 IsNot Nothing Then
                    _Buffer2.Dispose()
                    _Buffer2 = Nothing
                End If
                DrawState(_MouseOnArrow)
            End If
        End Set
    End Property

    ''' <summary>The offset (X, Y) from the bottom-left corner of the control where the ColorPanel should appear.</summary>
    ''' <value>Default is (0, 0)</value>
    <Browsable(False)> _
    Public Property ColorPanelOffset() As Size
        Get
            Return _ColorPanelOffset
        End Get
        Set(ByVal value As Size)
            _ColorPanelOffset = value
        End Set
    End Property

#End Region

#Region " Events "

    Private Sub ColorPickerCtrl_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged

        'recreate the buffer bitmaps to show enable/disabled arrows
        If Me.IsHandleCreated Then
            If _Buffer1 IsNot Nothing Then
                _Buffer1.Dispose()
                _Buffer1 = Nothing
            End If
            If _Buffer2 IsNot Nothing Then
                _Buffer2.Dispose()
                _Buffer2 = Nothing
            End If
            DrawState(_MouseOnArrow)
        End If

    End Sub

    Private Sub ColorPickerCtrl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        If _MouseOnArrow Then
            ShowColorPanel()
        End If
    End Sub

    Private Sub ColorPickerCtrl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        _MouseOnControl = True
        If _ColorPanelShowing Then
            'the ColorPanel is open, but we are still moving over the control...
            'move the panel away...
            HideColorPanel()
        End If
    End Sub

    Private Sub ColorPickerCtrl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        _MouseOnControl = False
        If _MouseOnArrow Then
            DrawState(False)
        End If
    End Sub

    Private Sub ColorPickerCtrl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Hover state only changes while no button is held, so dragging across the arrow does not
        ' flip the image.
        If e.Button = Windows.Forms.MouseButtons.None Then
            ' _Rect3 is the arrow hit area, and a click opens the panel only after a move has
            ' marked the mouse as over it.
            If _Rect3.Contains(e.Location) Then
                If Not _MouseOnArrow Then
                    DrawState(True)
                End If
            ElseIf _MouseOnArrow Then
                DrawState(False)
            End If
        End If
    End Sub

    Private Sub ColorPickerCtrl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        DrawToScreen(e.Graphics)
    End Sub

    Private Sub ColorPanelCtrl_ColorIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPanelCtrl.ColorIndexChanged
        HideColorPanel()
        ' The panel is hidden first so the repaint done by the Value setter shows the normal image
        ' and not the hover image.
        Me.Value = Me.ColorPanelCtrl.SelectedColor
        ' This fires on every pick from the panel, even when the color did not change, and it
        ' never fires when Value is set in code.
        RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub ColorPanelCtrl_ColorPanelCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPanelCtrl.ColorPanelCancel
        HideColorPanel()
    End Sub

    Private Sub ColorPanelCtrl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPanelCtrl.LostFocus
        'color panel lost focus w/o actually making a selection
        If Not _MouseOnControl Then
            HideColorPanel()
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>Set the current state of the control.</summary>
    ''' <remarks>This method repaints the control.</remarks>
    Private Sub DrawState(ByVal MouseOnArrow As Boolean)
        ' Painting goes straight through CreateGraphics, so the new state shows at once without
        ' waiting for a Paint message.
        _MouseOnArrow = MouseOnArrow
        'repaint the control to draw the state
        Using g As Graphics = Me.CreateGraphics()
            DrawToScreen(g)
        End Using
    End Sub

    ''' <summary>Control painting handled in this method.</summary>
    ''' <remarks>Uses two buffer bitmaps for double-buffering and drawing the control state.</remarks>
    Private Sub DrawToScreen(ByVal grfx As Graphics)

        'lazy-initialize the first buffer bitmap
        If _Buffer1 Is Nothing Then

            'determine what color the downarrow should be
            Dim ArrowBrush As Brush
            ' The arrow color depends on Enabled and is baked into _Buffer1, which is why
            ' EnabledChanged rebuilds both buffers.
            ArrowBrush = IIf(Me.Enabled, Brushes.DarkSlateGray, Brushes.DarkGray)

            'create the main double buffer for drawing the control
            _Buffer1 = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height, grfx)

            'fill the background
            Using g As Graphics = Graphics.FromImage(_Buffer1)
                g.Clear(Me.BackColor)
                If _DisplayStyle = Styles.Background Then
                    'draw the background color style
                    g.FillRectangle(_Brush, _Rect1)
                    g.DrawRectangle(Pens.Gray, _Rect1)
                    'if the color is blank, then draw an X in the background as an indicator
                    If _Brush.Color = Color.WhiteSmoke Then
                        ' The diagonals are inset 1 px, e.g. a rect at (2, 2) sized 20 x 16 gives
                        ' lines (3, 3)-(21, 17) and (3, 17)-(21, 3).
                        g.DrawLine(Pens.Red, _Rect1.Location.X + 1, _Rect1.Location.Y + 1, _Rect1.Location.X + _Rect1.Width - 1, _Rect1.Location.Y + _Rect1.Height - 1)
                        g.DrawLine(Pens.Red, _Rect1.Location.X + 1, _Rect1.Location.Y + _Rect1.Height - 1, _Rect1.Location.X + _Rect1.Width - 1, _Rect1.Location.Y + 1)
                    End If
                Else
                    'draw the text color style
                    g.DrawString("A", _Font, ArrowBrush, 4, 2)
                    g.FillRectangle(_Brush, _Rect2)
                    g.DrawRectangle(Pens.Gray, _Rect2)
                    If _Brush.Color = Color.WhiteSmoke Then
                        g.DrawLine(Pens.Red, _Rect2.Location.X + 1, _Rect2.Location.Y + 1, _Rect2.Location.X + _Rect2.Width - 1, _Rect2.Location.Y + _Rect2.Height - 1)
                        g.DrawLine(Pens.Red, _Rect2.Location.X + 1, _Rect2.Location.Y + _Rect2.Height - 1, _Rect2.Location.X + _Rect2.Width - 1, _Rect2.Location.Y + 1)
                    End If
                End If
                g.FillPolygon(ArrowBrush, _ArrowPoints)
            End Using

        End If

        'lazy initialize the second buffer bitmap
        If _Buffer2 Is Nothing Then

            'create the second double buffer for drawing the arrow down area over the first buffer bitmap
            _Buffer2 = New Bitmap(_Buffer1)

            'after the first buffer is created, draw into the second with the down arrow cell.
            Using g2 As Graphics = Graphics.FromImage(_Buffer2)
                ' The cell is inset 2 px left and right and 1 px top and bottom, e.g. a 12 x 20
                ' _Rect3 gives an 8 x 18 cell.
                Dim RectArrowCell As New Rectangle(_Rect3.X + 2, _Rect3.Y + 1, _Rect3.Width - 4, _Rect3.Height - 2)
                g2.FillRectangle(Brushes.Gold, RectArrowCell)
                g2.FillPolygon(Brushes.Black, _ArrowPoints)
                g2.DrawRectangle(Pens.Goldenrod, RectArrowCell)
                'outline the button
                Dim OutlineRect As New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
                g2.DrawRectangle(Pens.Gray, OutlineRect)
            End Using

        End If

        'draw the proper buffer onto the screen, depending on whether the mouse is over the control or not
        If Me.Enabled AndAlso (_MouseOnArrow OrElse _ColorPanelShowing) Then
            'mouse is over the control, draw the buffer with the arrow down
            grfx.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            grfx.DrawImage(_Buffer2, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        Else
            'the mouse is not over the control, draw the other buffer
            grfx.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            grfx.DrawImage(_Buffer1, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        End If


    End Sub

    Private Sub ShowColorPanel()
        If Not _ColorPanelShowing Then
            ' With the control at (10, 20), a height of 24 and offset (0, 0), the panel lands at
            ' (10, 43), overlapping the bottom border row by 1 px.
            Me.ColorPanelCtrl.Location = New Point(Me.Location.X + Me._ColorPanelOffset.Width, Me.Location.Y + Me._ColorPanelOffset.Height + Me.Size.Height - 1)
            ' The panel is hosted on the parent form, so the control must be on a form before the
            ' arrow is clicked.
            Me.ParentForm.Controls.Add(Me.ColorPanelCtrl)
            _ColorPanelShowing = True
            Me.ColorPanelCtrl.BringToFront()
            Me.ColorPanelCtrl.Focus()
        End If
    End Sub

    Private Sub HideColorPanel()
        If _ColorPanelShowing Then
            ' Removing the panel from the form also lets a later ShowColorPanel add it again.
            Me.ParentForm.Controls.Remove(Me.ColorPanelCtrl)
            _ColorPanelShowing = False
            DrawState(_MouseOnArrow)
        End If
    End Sub

    Private Sub CleanUp()
        If _Font IsNot Nothing Then
            _Font.Dispose()
        End If
        If _Brush IsNot Nothing Then
            _Brush.Dispose()
        End If
        If _Buffer1 IsNot Nothing Then
            _Buffer1.Dispose()
            _Buffer1 = Nothing
        End If
        If _Buffer2 IsNot Nothing Then
            _Buffer2.Dispose()
            _Buffer2 = Nothing
        End If
        ' CleanUp runs only from Dispose(True), so the panel is disposed along with this control.
        Me.ColorPanelCtrl.Dispose()
    End Sub

#End Region

#Region " Public Methods "


    ''' <summary>Overwrite the contents of ColorList with the standard list of named colors from Color.</summary>
    Public Sub LoadStandardColors()
        LoadStandardColors(False)
    End Sub

    ''' <summary>Overwrite the contents of ColorList with the standard list of named colors from Color.</summary>
    ''' <param name="ShowNoColorBox">A check to be made to show an empty color.</param>
    Public Sub LoadStandardColors(ByVal ShowNoColorBox As Boolean)
        With Me.ColorPanelCtrl.ColorList
            .Clear()
            ' Both lists have 6 gray entries followed by 48 colors, 54 in all, and the no-color
            ' box takes the place of LightGray to keep that count.
            If ShowNoColorBox Then
                ' Choosing this entry sets Value to Empty, which is stored as the WhiteSmoke
                ' marker and drawn with the red X.
                .Add(Color.Empty)
                .Add(Color.Black)
                .Add(Color.DimGray)
                .Add(Color.Gray)
                .Add(Color.DarkGray)
                .Add(Color.White)
            Else
                .Add(Color.Black)
                .Add(Color.DimGray)
                .Add(Color.Gray)
                .Add(Color.DarkGray)
                .Add(Color.LightGray)
                .Add(Color.White)
            End If
            .Add(Color.DarkGoldenrod)
            .Add(Color.Goldenrod)
            .Add(Color.Gold)
            .Add(Color.Yellow)
            .Add(Color.Khaki)
            .Add(Color.LemonChiffon)
            .Add(Color.Navy)
            .Add(Color.Blue)
            .Add(Color.CornflowerBlue)
            .Add(Color.SkyBlue)
            .Add(Color.LightBlue)
            .Add(Color.LightCyan)
            .Add(Color.Indigo)
            .Add(Color.DarkSlateBlue)
            .Add(Color.SlateBlue)
            .Add(Color.MediumSlateBlue)
            .Add(Color.MediumPurple)
            .Add(Color.Thistle)
            .Add(Color.DarkViolet)
            .Add(Color.MediumOrchid)
            .Add(Color.Orchid)
            .Add(Color.Plum)
            .Add(Color.LightPink)
            .Add(Color.Pink)
            .Add(Color.Maroon)
            .Add(Color.Firebrick)
            .Add(Color.Red)
            .Add(Color.OrangeRed)
            .Add(Color.Salmon)
            .Add(Color.LightSalmon)
            .Add(Color.SaddleBrown)
            .Add(Color.Sienna)
            .Add(Color.Peru)
            .Add(Color.Tan)
            .Add(Color.Wheat)
            .Add(Color.PapayaWhip)
            .Add(Color.DarkGreen)
            .Add(Color.Green)
            .Add(Color.SeaGreen)
            .Add(Color.LimeGreen)
            .Add(Color.LawnGreen)
            .Add(Color.LightGreen)
            .Add(Color.DarkSlateGray)
            .Add(Color.Teal)
            .Add(Color.LightSeaGreen)
            .Add(Color.MediumSeaGreen)
            .Add(Color.MediumAquamarine)
            .Add(Color.PaleGreen)
        End With
    End Sub

#End Region

#Region " Public Declarations "

    Public Enum Styles
        Background = 0
        Text = 1
    End Enum

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

End Class
