' Implements a properties dialog that edits one drawing entity through up to four tab pages: text,
' arrow, line and grid. The constructor checks which base types the entity has, fills the matching
' tabs from the entity's current values and removes the rest. Control events set per-tab change
' flags only after construction ends, so the values loaded at start are not counted as edits. On
' Accept, the values from the controls are written back to the entity and can also be saved as
' user defaults. The dialog result is OK only if some change flag is set.
Imports Ralrilia.Base

Friend NotInheritable Class frmProperties

    ''' <summary>
    ''' Each entity field is assigned only by its tab's Init method, so a field is non-Nothing
    ''' exactly when that tab was kept. The same entity object can fill several of these fields at
    ''' once.
    ''' </summary>
    Private _LineEntity As ABLineBase
    Private _ArrowEntity As ABArrowBase
    Private _TextEntity As ABTextBase
    Private _GridEntity As ABGrid

    ''' <summary>
    ''' Set only at the end of the constructor. Every change handler checks it, so events raised
    ''' while the Init methods load values do not mark anything as changed.
    ''' </summary>
    Private _Initialized As Boolean

    ''' <summary>
    ''' The text change flags decide on Accept whether the font, the colours and the string are
    ''' written back to the text entity.
    ''' </summary>
    Private _TextFontChanged As Boolean
    Private _TextColorChanged As Boolean
    Private _TextChanged As Boolean

    ''' <summary>
    ''' Centred layout for the sample text on the text tab. It is created only when the text tab is
    ''' initialised, so it stays Nothing for entities without text.
    ''' </summary>
    Private _StringFormat As StringFormat

    ''' <summary>
    ''' Unlike the text flags, these three flags do not limit what Accept writes. Arrow, line and
    ''' grid values are always written; the flags only help decide the dialog result.
    ''' </summary>
    Private _LineChanged As Boolean
    Private _ArrowChanged As Boolean

    Private _GridChanged As Boolean

#Region " Constructor and Event Handlers "

    ''' <summary>
    ''' Tabs are handled in the order text, arrow, line, grid. Each tab is either filled or removed,
    ''' so later code can test TabControl.TabPages.Contains to learn which parts apply.
    ''' </summary>
    Public Sub New(ByVal Entity As IABObject)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Create needed ImageLists
        BigButtonImageList.Images.Add(My.Resources.HandWriting)
        ' Image indexes follow the order of the Add calls: the HandWriting image is index 0 and
        ' Close32 is index 1.
        BigButtonImageList.Images.Add(My.Resources.Close32)
        btnAccept.ImageIndex = 0
        btnCancel.ImageIndex = 1

        If TypeOf Entity Is ABTextBase Then
            ' Initialize the text tab page if we are dealing with a text related entity.
            InitTextTabPage(DirectCast(Entity, ABTextBase))
        Else
            ' Else, remove the text tab from consideration.
            TabControl.TabPages.Remove(tpgText)
        End If

        ' An arrow-capable type still loses the arrow tab when HasArrowAttributes is False. The
        ' line tab below follows the same rule with HasLineAttributes.
        If TypeOf Entity Is ABArrowBase AndAlso DirectCast(Entity, ABArrowBase).HasArrowAttributes Then
            ' Initialize the arrow tab page if we are dealing with an arrow related entity.
            InitArrowTabPage(DirectCast(Entity, ABArrowBase))
        Else
            ' Else, remove the arrow tab from consideration.
            TabControl.TabPages.Remove(tpgArrow)
        End If

        If TypeOf Entity Is ABLineBase AndAlso DirectCast(Entity, ABLineBase).HasLineAttributes Then
            ' Initialize the line tab page if we are dealing with a line related entity.
            InitLineTabPage(DirectCast(Entity, ABLineBase))
        Else
            ' Else, remove the line tab from consideration.
            TabControl.TabPages.Remove(tpgLine)
        End If

        ' The grid tab depends on the type alone; there is no attribute flag to check.
        If TypeOf Entity Is ABGrid Then
            InitGridTabPage(DirectCast(Entity, ABGrid))
        Else
            ' Else, remove the grid tab from consideration.
            TabControl.TabPages.Remove(tpgGrid)
        End If

        Text = String.Format("{0} Properties", Entity.Name)
        chkDefault.Text = String.Format("Make current properties default for {0} entities.", Entity.Name)

        ' Must stay the last step. Any change event raised by the Init calls above must still see
        ' False here.
        _Initialized = True

    End Sub

    ''' <summary>
    ''' Gives the text box keyboard focus on open, but only when the text tab was kept.
    ''' </summary>
    Private Sub frmProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' If we are going to deal with text...
        If TabControl.TabPages.Contains(tpgText) Then
            txtContent.Select()
            txtContent.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The cached fonts are the preview Font objects built for the font list. The entity never
    ''' receives one of these, because GetCurrentFont always builds a new Font. Disposing them here
    ''' therefore cannot break the font the entity keeps.
    ''' </summary>
    Private Sub frmProperties_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Free up the Cached Fonts
        For Each Font As Font In cboTextFont.Items
            Font.Dispose()
            Font = Nothing
        Next

        ' _StringFormat is Nothing when the entity had no text tab, so it is checked before
        ' Dispose.
        If _StringFormat IsNot Nothing Then
            _StringFormat.Dispose()
            _StringFormat = Nothing
        End If

    End Sub
#End Region

#Region " Text Tab Page "

    ''' <summary>
    ''' Fills the text tab from the entity. The font combo gets one preview Font per installed
    ''' family, and the size combo gets a fixed list. Font, size and style come from the entity's
    ''' TextFont, or from the saved default settings when TextFont is Nothing.
    ''' </summary>
    Private Sub InitTextTabPage(ByVal TextEntity As ABTextBase)

        ' Copies the generic default format and centres it both ways, so pnlSample_Paint draws the
        ' sample in the middle of its rectangle.
        _StringFormat = New StringFormat(StringFormat.GenericDefault)
        _StringFormat.Alignment = StringAlignment.Center
        _StringFormat.LineAlignment = StringAlignment.Center

        ' Add images to the SmallButtonImageList
        SmallButtonImageList.Images.Add(My.Resources.Bold)
        ' Same index rule as in the constructor: Bold is 0, Italic 1 and Underline 2, matching the
        ' ImageIndex values set below.
        SmallButtonImageList.Images.Add(My.Resources.Italic)
        SmallButtonImageList.Images.Add(My.Resources.Underline)
        chkBold.ImageIndex = 0
        chkItalic.ImageIndex = 1
        chkUnderline.ImageIndex = 2

        ' Initialize color picker dropdowns
        cboBorderColor.LoadStandardColors(True)
        cboBackgroundColor.LoadStandardColors(True)
        cboTextColor.LoadStandardColors()

        ' increase the picker popup heights so that "AutoColor" option is displayed.
        cboTextColor.ColorPanelOffset = New Size(16, 34)
        cboBorderColor.ColorPanelOffset = New Size(16, 34)
        cboBackgroundColor.ColorPanelOffset = New Size(16, 34)

        ' The selection made below (SelectAll) means typing over the old text replaces it when the
        ' box gets focus on load.
        With TextEntity

            ' Set TextString properties
            txtContent.Text = .TextString
            txtContent.SelectAll()

            ' Set TextFont properties
            Dim DefaultFont As Font = Nothing

            Dim DefaultFontName As String
            ' Uses the saved default font name when the entity has no font of its own.
            If .TextFont Is Nothing Then
                DefaultFontName = My.Settings.DefaultTextFontName
            Else
                DefaultFontName = .TextFont.Name
            End If

            ' Families without a Regular style are skipped, because each preview Font is built
            ' with FontStyle.Regular. Each preview uses the combo's own font size, so list rows
            ' keep a similar height.
            For Each FontFamily As FontFamily In FontFamily.Families
                If FontFamily.IsStyleAvailable(FontStyle.Regular) Then

                    Dim FontItem As New Font(FontFamily, cboTextFont.Font.Size, FontStyle.Regular)
                    cboTextFont.Items.Add(FontItem)

                    ' Keeps the first family whose name matches case-insensitively. If no family
                    ' matches, DefaultFont stays Nothing and no font is selected, so Accept will
                    ' ask the user to pick one.
                    If DefaultFont Is Nothing AndAlso
                        String.Compare(FontFamily.Name, DefaultFontName, True) = 0 Then
                        DefaultFont = FontItem
                    End If

                End If
            Next

            ' The sizes are boxed Integers. The loops below and GetCurrentFont convert them to
            ' Single.
            cboTextSize.Items.AddRange(New Object() {6, 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72})
            cboTextFont.SelectedItem = DefaultFont

            If .TextFont Is Nothing Then
                ' Picks the first listed size that is at least the wanted size. For example, a
                ' saved default of 13 shows 14, and 12 stays 12. A size above 72 matches nothing,
                ' and the size text is left unset.
                For Each size As Single In cboTextSize.Items
                    If size >= My.Settings.DefaultTextFontSize Then
                        cboTextSize.Text = size.ToString
                        Exit For
                    End If
                Next

                ' Each style flag is tested by masking. For example, a Bold|Italic style of 3
                ' checks Bold and Italic and leaves Underline unchecked.
                chkBold.Checked = (My.Settings.DefaultTextFontStyle And FontStyle.Bold) = FontStyle.Bold
                chkItalic.Checked = (My.Settings.DefaultTextFontStyle And FontStyle.Italic) = FontStyle.Italic
                chkUnderline.Checked = (My.Settings.DefaultTextFontStyle And FontStyle.Underline) = FontStyle.Underline
            Else
                ' Same rounding-up rule as above, applied to the entity's own font size.
                For Each size As Single In cboTextSize.Items
                    If size >= .TextFont.Size Then
                        cboTextSize.Text = size.ToString
                        Exit For
                    End If
                Next

                chkBold.Checked = (.TextFont.Style And FontStyle.Bold) = FontStyle.Bold
                chkItalic.Checked = (.TextFont.Style And FontStyle.Italic) = FontStyle.Italic
                chkUnderline.Checked = (.TextFont.Style And FontStyle.Underline) = FontStyle.Underline
            End If

            ' Set TextColor
            cboTextColor.Value = .TextColor
            cboBorderColor.Value = .BorderColor
            cboBackgroundColor.Value = .BackgroundColor

        End With

        ' Stored last; the change handlers are still gated by _Initialized at this point.
        _TextEntity = TextEntity

    End Sub

    ''' <summary>
    ''' Owner-draws each font name in its own typeface so the list shows a preview of each font.
    ''' </summary>
    Private Sub cboTextFont_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cboTextFont.DrawItem

        ' Mono draws the edit box with index -1 while nothing is selected.
        If e.Index < 0 Then Return

        Dim Font As Font = DirectCast(cboTextFont.Items(e.Index), Font)
        Dim Brush As Brush

        e.DrawBackground()

        Brush = Nothing

        ' Selected rows get white text to stand out against the highlight that DrawBackground
        ' paints.
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            Brush = Brushes.White
        Else
            Brush = Brushes.Black
        End If

        ' The edit portion of the combo draws the name in the combo's own font at a fixed offset,
        ' so a large or symbol font cannot overflow the closed box. Dropdown rows use the item's
        ' own font.
        If ((e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit) Then
            e.Graphics.DrawString(Font.Name, cboTextFont.Font, Brush, 4, 4)
        Else
            e.Graphics.DrawString(Font.Name, Font, Brush, 2, e.Bounds.Top + 2)
        End If

        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Sizes each row to fit the name drawn in its own font, plus 4 pixels of padding. This matches
    ''' the Top + 2 offset used when drawing.
    ''' </summary>
    Private Sub cboTextFont_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles cboTextFont.MeasureItem

        Dim Font As Font = DirectCast(cboTextFont.Items(e.Index), Font)
        Dim FontSize As SizeF = e.Graphics.MeasureString(Font.Name, Font)

        e.ItemHeight = CInt(FontSize.Height) + 4
        e.ItemWidth = CInt(FontSize.Width)

    End Sub

    ''' <summary>
    ''' Font and size changes both set the same flag and redraw the sample panel.
    ''' </summary>
    Private Sub cboFont_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTextFont.SelectedIndexChanged, cboTextSize.SelectedIndexChanged
        ' Only attempt update if we are initialized (population cboTextSize can bypass initialization)
        If _Initialized Then
            _TextFontChanged = True
            pnlSample.Refresh()
        End If
    End Sub

    Private Sub chkFontStyle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBold.CheckedChanged, chkItalic.CheckedChanged, chkUnderline.CheckedChanged
        If _Initialized Then
            _TextFontChanged = True
            pnlSample.Refresh()
        End If
    End Sub

    Private Sub cboColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTextColor.ValueChanged, cboBorderColor.ValueChanged, cboBackgroundColor.ValueChanged
        If _Initialized Then
            _TextColorChanged = True
            pnlSample.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Only the content flag is set here; the sample panel always shows the fixed words "Sample
    ''' Text", so no redraw is needed.
    ''' </summary>
    Private Sub txtContent_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContent.TextChanged
        If _Initialized Then
            _TextChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Previews the current text-tab settings. Nothing is drawn until both a font and a size are
    ''' selected, because GetCurrentFont needs both.
    ''' </summary>
    Private Sub pnlSample_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSample.Paint

        e.Graphics.Clear(pnlSample.BackColor)

        If cboTextFont.SelectedItem IsNot Nothing AndAlso cboTextSize.SelectedItem IsNot Nothing Then

            ' Insets the drawing area by 5 pixels on every side. For example, a 200x60 client area
            ' becomes a 190x50 rectangle starting at (5,5).
            Dim r As RectangleF = RectangleF.Inflate(pnlSample.ClientRectangle, -5, -5)

            ' An empty colour means no fill and no border.
            If Not cboBackgroundColor.Value.IsEmpty Then
                Using bbrsh As New SolidBrush(cboBackgroundColor.Value)
                    e.Graphics.FillRectangle(bbrsh, r)
                End Using
            End If

            If Not cboBorderColor.Value.IsEmpty Then
                Using brdr As New Pen(cboBorderColor.Value)
                    brdr.Width = 2
                    ' Rectangle.Ceiling rounds the float rectangle up to whole pixels for the
                    ' integer DrawRectangle overload.
                    e.Graphics.DrawRectangle(brdr, Rectangle.Ceiling(r))
                End Using
            End If

            ' GetCurrentFont returns a new Font each time, so it is disposed right after the
            ' sample is drawn.
            Using fnt As Font = Me.GetCurrentFont()
                Using fntbrsh As New SolidBrush(cboTextColor.Value)
                    e.Graphics.DrawString("Sample Text", fnt, fntbrsh, r, _StringFormat)
                End Using
            End Using

        End If

    End Sub

#End Region

#Region " Line Tab Page "

    ''' <summary>
    ''' Fills the line tab. Both list boxes are owner-drawn, with a sample stroke beside each label.
    ''' </summary>
    Private Sub InitLineTabPage(ByVal LineEntity As ABLineBase)

        cboLineColor.LoadStandardColors()
        cboLineColor.ColorPanelOffset = New Size(16, 34)

        lstThickness.Items.AddRange(New Object() {ABLineBase.LineThickness.VeryThin, _
                                                  ABLineBase.LineThickness.Thin, _
                                                  ABLineBase.LineThickness.Medium, _
                                                  ABLineBase.LineThickness.Thick, _
                                                  ABLineBase.LineThickness.VeryThick})

        ' The dash styles are added in the order of their DashStyle values, Solid through
        ' DashDotDot (0 to 4). Because of this, list position and enum value match, and
        ' SelectedIndex can be set from the value, and Accept can turn it back into a value.
        lstDashStyle.Items.AddRange(New Object() {Drawing2D.DashStyle.Solid, _
                                                  Drawing2D.DashStyle.Dash, _
                                                  Drawing2D.DashStyle.Dot, _
                                                  Drawing2D.DashStyle.DashDot, _
                                                  Drawing2D.DashStyle.DashDotDot})

        With LineEntity

            cboLineColor.Value = .LineColor
            lstDashStyle.SelectedIndex = .DashStyle

            ' Maps any thickness onto the nearest bucket at or above it. For example, 2.5 shows as
            ' Medium, 6 or more as VeryThick, and 0 or less as VeryThin.
            If .Thickness <= 1 Then
                lstThickness.SelectedItem = ABLineBase.LineThickness.VeryThin
            ElseIf .Thickness <= 2 Then
                lstThickness.SelectedItem = ABLineBase.LineThickness.Thin
            ElseIf .Thickness <= 3 Then
                lstThickness.SelectedItem = ABLineBase.LineThickness.Medium
            ElseIf .Thickness <= 4 Then
                lstThickness.SelectedItem = ABLineBase.LineThickness.Thick
            Else
                lstThickness.SelectedItem = ABLineBase.LineThickness.VeryThick
            End If

        End With

        _LineEntity = LineEntity

    End Sub

    ''' <summary>
    ''' Draws a sample stroke from x = 5 to 70 at the row's vertical centre, with the label after
    ''' it. The first tab stop at 70 pushes the vbTab-prefixed label just past the stroke.
    ''' </summary>
    Private Sub lstThickness_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstThickness.DrawItem

        e.DrawBackground()

        Using sf As New StringFormat(StringFormat.GenericDefault)

            sf.LineAlignment = StringAlignment.Center
            sf.Alignment = StringAlignment.Near
            sf.SetTabStops(70, New Single() {5})

            Dim b As Brush
            Dim c As Color
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                b = Brushes.White
                c = Color.White
            Else
                b = Brushes.Black
                c = Color.Black
            End If

            Using p As New Pen(c)

                ' Pen widths here are 1, 2, 3, 4 and 6 pixels. VeryThick is drawn at 6, not 5.
                Select Case lstThickness.Items(e.Index)
                    Case ABLineBase.LineThickness.VeryThin
                        p.Width = 1
                        e.Graphics.DrawString(vbTab & "Very Thin", e.Font, b, e.Bounds, sf)

                    Case ABLineBase.LineThickness.Thin
                        p.Width = 2
                        e.Graphics.DrawString(vbTab & "Thin", e.Font, b, e.Bounds, sf)

                    Case ABLineBase.LineThickness.Medium
                        p.Width = 3
                        e.Graphics.DrawString(vbTab & "Medium", e.Font, b, e.Bounds, sf)

                    Case ABLineBase.LineThickness.Thick
                        p.Width = 4
                        e.Graphics.DrawString(vbTab & "Thick", e.Font, b, e.Bounds, sf)

                    Case ABLineBase.LineThickness.VeryThick
                        p.Width = 6
                        e.Graphics.DrawString(vbTab & "Very Thick", e.Font, b, e.Bounds, sf)

                End Select

                Dim p1 As New PointF(5, e.Bounds.Y + e.Bounds.Height / 2)
                Dim p2 As New PointF(70, p1.Y)

                e.Graphics.DrawLine(p, p1, p2)

            End Using
        End Using

        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' A fixed height of 18 pixels leaves room for the 6-pixel stroke and the label.
    ''' </summary>
    Private Sub lstThickness_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lstThickness.MeasureItem
        e.ItemHeight = 18
    End Sub

    ''' <summary>
    ''' Same layout as the thickness list, but the stroke ends at x = 63 with the tab stop there.
    ''' </summary>
    Private Sub lstDashstyle_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstDashStyle.DrawItem

        e.DrawBackground()

        Using sf As New StringFormat(StringFormat.GenericDefault)

            sf.LineAlignment = StringAlignment.Center
            sf.Alignment = StringAlignment.Near
            sf.SetTabStops(63, New Single() {5})

            Dim b As Brush
            Dim c As Color
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                b = Brushes.White
                c = Color.White
            Else
                b = Brushes.Black
                c = Color.Black
            End If

            Using p As New Pen(c)

                Dim p1 As New PointF(5, e.Bounds.Y + e.Bounds.Height / 2)
                Dim p2 As New PointF(63, p1.Y)

                p.Width = 2
                ' Assigns the row index as the dash style. This works only because items were
                ' added in DashStyle value order.
                p.DashStyle = e.Index
                e.Graphics.DrawLine(p, p1, p2)

            End Using

            ' The label is also chosen by comparing the row index with DashStyle values.
            Select Case e.Index

                Case Drawing2D.DashStyle.Solid
                    e.Graphics.DrawString(vbTab & "Solid", e.Font, b, e.Bounds, sf)

                Case Drawing2D.DashStyle.Dash
                    e.Graphics.DrawString(vbTab & "Dash", e.Font, b, e.Bounds, sf)

                Case Drawing2D.DashStyle.Dot
                    e.Graphics.DrawString(vbTab & "Dot", e.Font, b, e.Bounds, sf)

                Case Drawing2D.DashStyle.DashDot
                    e.Graphics.DrawString(vbTab & "Dash Dot", e.Font, b, e.Bounds, sf)

                Case Drawing2D.DashStyle.DashDotDot
                    e.Graphics.DrawString(vbTab & "Dash Dot Dot", e.Font, b, e.Bounds, sf)

            End Select
        End Using

        e.DrawFocusRectangle()

    End Sub

    Private Sub lstDashstyle_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lstDashStyle.MeasureItem

        e.ItemHeight = 18

    End Sub

    ''' <summary>
    ''' Both line lists share this handler.
    ''' </summary>
    Private Sub lstLineType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDashStyle.SelectedIndexChanged, lstThickness.SelectedIndexChanged
        If _Initialized Then
            _LineChanged = True
        End If
    End Sub

    Private Sub cboLineColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLineColor.ValueChanged
        If _Initialized Then
            _LineChanged = True
        End If
    End Sub

#End Region

#Region " Arrow Tab Page "

    ''' <summary>
    ''' Fills the arrow tab. The code treats each list position as the ArrowStyle value: it selects
    ''' by the entity's style, draws by casting the row index, and Accept stores the selected index
    ''' as the style.
    ''' </summary>
    Private Sub InitArrowTabPage(ByVal ArrowEntity As ABArrowBase)

        lstStartArrow.Items.AddRange(New Object() {ABArrowBase.ArrowStyle.None, _
                                                   ABArrowBase.ArrowStyle.ClosedFilled, _
                                                   ABArrowBase.ArrowStyle.ClosedBlank, _
                                                   ABArrowBase.ArrowStyle.DotFilled, _
                                                   ABArrowBase.ArrowStyle.DotBlank, _
                                                   ABArrowBase.ArrowStyle.Oblique, _
                                                   ABArrowBase.ArrowStyle.Open})

        lstEndArrow.Items.AddRange(New Object() {ABArrowBase.ArrowStyle.None, _
                                                 ABArrowBase.ArrowStyle.ClosedFilled, _
                                                 ABArrowBase.ArrowStyle.ClosedBlank, _
                                                 ABArrowBase.ArrowStyle.DotFilled, _
                                                 ABArrowBase.ArrowStyle.DotBlank, _
                                                 ABArrowBase.ArrowStyle.Oblique, _
                                                 ABArrowBase.ArrowStyle.Open})

        With ArrowEntity

            txtArrowSize.Value = .ArrowSize
            lstStartArrow.SelectedIndex = .StartArrowStyle
            lstEndArrow.SelectedIndex = .EndArrowStyle

        End With

        _ArrowEntity = ArrowEntity

    End Sub

    ''' <summary>
    ''' Draws the start-arrow samples with the head at the left end, point p1 at x = 5. The shaft
    ''' runs to x = 63, where the first tab stop places the label.
    ''' </summary>
    Private Sub lstStartArrow_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstStartArrow.DrawItem

        e.DrawBackground()

        Using sf As New StringFormat(StringFormat.GenericDefault)

            sf.LineAlignment = StringAlignment.Center
            sf.Alignment = StringAlignment.Near
            sf.SetTabStops(63, New Single() {5})

            Dim bgt As Brush
            Dim pn As Pen
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                bgt = Brushes.White
                pn = Pens.White
            Else
                bgt = Brushes.Black
                pn = Pens.Black
            End If

            Dim p1 As New PointF(5, e.Bounds.Y + e.Bounds.Height / 2)
            Dim p2 As New PointF(63, p1.Y)
            ' p3 and p4 sit 15 pixels right of the tip and 3.5 pixels above and below it, forming
            ' a 7-pixel-wide head pointing left.
            Dim p3 As New PointF(p1.X + 15, p1.Y + 3.5F)
            Dim p4 As New PointF(p3.X, p1.Y - 3.5F)

            Select Case CType(e.Index, ABArrowBase.ArrowStyle)

                Case ABArrowBase.ArrowStyle.None
                    e.Graphics.DrawLine(pn, p1, p2)

                    e.Graphics.DrawString(vbTab & "None", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.ClosedFilled
                    e.Graphics.DrawLine(pn, p1, p2)

                    ' The polygon repeats p3 at the end so the filled and outlined triangles close
                    ' back on their first point.
                    e.Graphics.FillPolygon(bgt, New PointF() {p3, p1, p4, p3})

                    e.Graphics.DrawString(vbTab & "Closed Filled", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.ClosedBlank
                    e.Graphics.DrawLine(pn, p1, p2)

                    e.Graphics.DrawLines(pn, New PointF() {p3, p1, p4, p3})

                    e.Graphics.DrawString(vbTab & "Closed Blank", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.DotFilled
                    e.Graphics.DrawLine(pn, p1, p2)

                    ' An 8x8 circle whose left edge is the tip, centred on the shaft: it spans x =
                    ' 5 to 13 around centre (9, y).
                    e.Graphics.FillEllipse(bgt, p1.X, p1.Y - 4, 8, 8)

                    e.Graphics.DrawString(vbTab & "Dot Filled", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.DotBlank
                    ' The shaft starts at the circle's centre (x = 9) instead of at the tip.
                    e.Graphics.DrawLine(pn, New PointF(p1.X + 4, p1.Y), New PointF(p2.X, p2.Y))

                    e.Graphics.DrawEllipse(pn, p1.X, p1.Y - 4, 8, 8)

                    e.Graphics.DrawString(vbTab & "Dot Blank", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.Oblique
                    ' Redefines p3 and p4 as a slash from (5, y-4) to (13, y+4), which crosses the
                    ' shaft at x = 9, where the shaft begins.
                    p3 = New PointF(p1.X, p1.Y - 4)
                    p4 = New PointF(p1.X + 8, p1.Y + 4)

                    e.Graphics.DrawLine(pn, New PointF(p1.X + 4, p1.Y), New PointF(p2.X, p2.Y))

                    e.Graphics.DrawLine(pn, p3, p4)

                    e.Graphics.DrawString(vbTab & "Oblique", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.Open
                    e.Graphics.DrawLine(pn, p1, p2)

                    ' Open uses the same head points as Closed but draws only the two sides,
                    ' without closing back to p3.
                    e.Graphics.DrawLines(pn, New PointF() {p3, p1, p4})

                    e.Graphics.DrawString(vbTab & "Open", e.Font, bgt, e.Bounds, sf)

            End Select
        End Using

        e.DrawFocusRectangle()

    End Sub

    Private Sub lstStartArrow_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lstStartArrow.MeasureItem

        e.ItemHeight = 18

    End Sub

    ''' <summary>
    ''' Mirror image of lstStartArrow_DrawItem: the head sits at p2 (x = 63), and the shaft and
    ''' circle offsets count back from there.
    ''' </summary>
    Private Sub lstEndArrow_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstEndArrow.DrawItem

        e.DrawBackground()

        Using sf As New StringFormat(StringFormat.GenericDefault)

            sf.LineAlignment = StringAlignment.Center
            sf.Alignment = StringAlignment.Near
            sf.SetTabStops(63, New Single() {5})

            Dim bgt As Brush
            Dim pn As Pen
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                bgt = Brushes.White
                pn = Pens.White
            Else
                bgt = Brushes.Black
                pn = Pens.Black
            End If

            Dim p1 As New PointF(5, e.Bounds.Y + e.Bounds.Height / 2)
            Dim p2 As New PointF(63, p1.Y)
            ' The head base is 15 pixels left of the tip, at x = 48, with points 3.5 pixels above
            ' and below the shaft.
            Dim p3 As New PointF(p2.X - 15, p2.Y + 3.5F)
            Dim p4 As New PointF(p3.X, p2.Y - 3.5F)

            Select Case CType(e.Index, ABArrowBase.ArrowStyle)

                Case ABArrowBase.ArrowStyle.None
                    e.Graphics.DrawLine(pn, p1, p2)

                    e.Graphics.DrawString(vbTab & "None", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.ClosedFilled
                    e.Graphics.DrawLine(pn, p1, p2)

                    e.Graphics.FillPolygon(bgt, New PointF() {p3, p2, p4, p3})

                    e.Graphics.DrawString(vbTab & "Closed Filled", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.ClosedBlank
                    e.Graphics.DrawLine(pn, p1, p2)

                    e.Graphics.DrawLines(pn, New PointF() {p3, p2, p4, p3})

                    e.Graphics.DrawString(vbTab & "Closed Blank", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.DotFilled
                    e.Graphics.DrawLine(pn, p1, p2)

                    ' The circle spans x = 55 to 63, so its right edge touches the tip.
                    e.Graphics.FillEllipse(bgt, p2.X - 8, p2.Y - 4, 8, 8)

                    e.Graphics.DrawString(vbTab & "Dot Filled", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.DotBlank
                    ' The shaft stops at the circle's centre, x = 59.
                    e.Graphics.DrawLine(pn, p1.X, p1.Y, p2.X - 4, p2.Y)

                    e.Graphics.DrawEllipse(pn, p2.X - 8, p2.Y - 4, 8, 8)

                    e.Graphics.DrawString(vbTab & "Dot Blank", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.Oblique
                    ' The slash runs from (63, y+4) to (55, y-4) and crosses the shaft's end at x
                    ' = 59.
                    p3 = New PointF(p2.X, p2.Y + 4)
                    p4 = New PointF(p2.X - 8, p2.Y - 4)

                    e.Graphics.DrawLine(pn, p1.X, p1.Y, p2.X - 4, p2.Y)

                    e.Graphics.DrawLine(pn, p3, p4)

                    e.Graphics.DrawString(vbTab & "Oblique", e.Font, bgt, e.Bounds, sf)

                Case ABArrowBase.ArrowStyle.Open
                    e.Graphics.DrawLine(pn, p1, p2)

                    e.Graphics.DrawLines(pn, New PointF() {p3, p2, p4})

                    e.Graphics.DrawString(vbTab & "Open", e.Font, bgt, e.Bounds, sf)

            End Select
        End Using

        e.DrawFocusRectangle()

    End Sub

    Private Sub lstEndArrow_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lstEndArrow.MeasureItem

        e.ItemHeight = 18

    End Sub

    ''' <summary>
    ''' For linear dimensions, the two ends are kept equal by copying this selection to the end
    ''' list. Accept relies on this, because it saves only StartArrowStyle as the dimension default.
    ''' </summary>
    Private Sub lstStartArrow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstStartArrow.SelectedIndexChanged
        If _Initialized Then
            If TypeOf _ArrowEntity Is ABLinearDimension Then
                lstEndArrow.SelectedIndex = lstStartArrow.SelectedIndex
            End If

            _ArrowChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the start handler: for linear dimensions, the end choice is copied back to the
    ''' start list.
    ''' </summary>
    Private Sub lstEndArrow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEndArrow.SelectedIndexChanged
        If _Initialized Then
            If TypeOf _ArrowEntity Is ABLinearDimension Then
                lstStartArrow.SelectedIndex = lstEndArrow.SelectedIndex
            End If

            _ArrowChanged = True
        End If
    End Sub

    Private Sub txtArrowSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArrowSize.ValueChanged
        If _Initialized Then
            _ArrowChanged = True
        End If
    End Sub

#End Region

#Region " Grid Tab Page "

    ''' <summary>
    ''' Fills the grid tab with the four spacing values. Each box's range is 12 to 72, widened so
    ''' that it also includes the current value.
    ''' </summary>
    Private Sub InitGridTabPage(ByVal GridEntity As ABGrid)

        ' The behaviour name is SetToNearestValidValue, matching the clamping ranges set below.
        txtSpaceX.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        txtSpaceY.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        txtFirstSpaceX.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        txtFirstSpaceY.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue

        ' Get values for each of the grid parameters
        With GridEntity

            ' Set formatted current values
            txtSpaceX.Value = .SpaceX
            txtSpaceY.Value = .SpaceY
            txtFirstSpaceX.Value = .FirstSpaceX
            txtFirstSpaceY.Value = .FirstSpaceY

            ' Update range of values for each parameter based on current value
            ' so that this particular value is accessible.
            txtSpaceX.Minimum = Math.Min(12, .SpaceX)
            txtSpaceY.Minimum = Math.Min(12, .SpaceY)
            txtFirstSpaceX.Minimum = Math.Min(12, .FirstSpaceX)
            txtFirstSpaceY.Minimum = Math.Min(12, .FirstSpaceY)
            txtSpaceX.Maximum = Math.Max(72, .SpaceX)
            txtSpaceY.Maximum = Math.Max(72, .SpaceY)
            txtFirstSpaceX.Maximum = Math.Max(72, .FirstSpaceX)
            txtFirstSpaceY.Maximum = Math.Max(72, .FirstSpaceY)

        End With

        ' Stored after the values and ranges are set; the ValueChanged handler is still gated by
        ' _Initialized.
        _GridEntity = GridEntity

    End Sub

    Private Sub txtGrid_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtSpaceX.ValueChanged, txtSpaceY.ValueChanged, txtFirstSpaceX.ValueChanged, txtFirstSpaceY.ValueChanged

        If _Initialized Then
            _GridChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Preset buttons for 3x3 and 5x5 spacing. The value comes from the clicked button's Tag, so
    ''' the Tag must hold something CSng can convert. The same value goes to all four spacing boxes.
    ''' </summary>
    Private Sub btnGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrid3x3.Click, btnGrid5x5.Click

        txtSpaceX.Value = CSng(DirectCast(sender, Button).Tag)
        txtSpaceY.Value = CSng(DirectCast(sender, Button).Tag)
        txtFirstSpaceX.Value = CSng(DirectCast(sender, Button).Tag)
        txtFirstSpaceY.Value = CSng(DirectCast(sender, Button).Tag)

    End Sub

    ''' <summary>
    ''' Lets a caller force _GridChanged, so Accept returns OK even when the user edits nothing on
    ''' the grid tab.
    ''' </summary>
    Public Sub SetNewGridEntityFlag()

        _GridChanged = True

    End Sub

#End Region

#Region " General Button Handlers "

    ''' <summary>
    ''' Cancel writes nothing to the entity.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Writes every kept tab back to the entity, optionally saves the values as defaults, then
    ''' closes the dialog. The dialog result is OK only if some change flag is set.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        ' Set all entity properties
        If Not _TextEntity Is Nothing Then

            ' Validation applies only when there is a text entity. Exit Sub leaves the dialog open
            ' so the user can correct the choice.
            If cboTextFont.SelectedItem Is Nothing Then
                MessageBox.Show("Please select a font.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            ElseIf cboTextSize.SelectedItem Is Nothing Then
                MessageBox.Show("Please select a font size.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' A new font is always built when the entity had none, even if untouched, so the
            ' entity leaves with a font. The replaced font is disposed first, because a fresh Font
            ' takes its place.
            If _TextEntity.TextFont Is Nothing OrElse _TextFontChanged Then
                If _TextEntity.TextFont IsNot Nothing Then
                    _TextEntity.TextFont.Dispose()
                End If

                _TextEntity.TextFont = Me.GetCurrentFont
            End If

            If _TextColorChanged Then
                _TextEntity.TextColor = cboTextColor.Value
                _TextEntity.BorderColor = cboBorderColor.Value
                _TextEntity.BackgroundColor = cboBackgroundColor.Value
            End If

            If _TextChanged Then
                ' Empty content is stored as a single space rather than an empty string.
                If String.IsNullOrEmpty(txtContent.Text) Then
                    _TextEntity.TextString = " "
                ElseIf TypeOf _TextEntity Is ABLinearDimension Then
                    _TextEntity.TextString = txtContent.Text.Replace("<>", DirectCast(_TextEntity, ABLinearDimension).DimensionTextString)
                ElseIf TypeOf _TextEntity Is ABPerimeterDimension Then
                    _TextEntity.TextString = txtContent.Text.Replace("<>", DirectCast(_TextEntity, _
                        ABPerimeterDimension).DimensionTextString.Substring(DirectCast(_TextEntity, _
                        ABPerimeterDimension).DimensionTextString.IndexOf(":"c) + 2))
                Else
                    _TextEntity.TextString = txtContent.Text
                End If
            End If
        End If

        ' Arrow, line and grid values are written whether or not their change flags were set.
        If Not _ArrowEntity Is Nothing Then
            _ArrowEntity.ArrowSize = txtArrowSize.Value
            ' The list index is cast back to the style; this depends on list order matching the
            ' enum values.
            _ArrowEntity.StartArrowStyle = CType(lstStartArrow.SelectedIndex, ABArrowBase.ArrowStyle)
            _ArrowEntity.EndArrowStyle = CType(lstEndArrow.SelectedIndex, ABArrowBase.ArrowStyle)
        End If

        If Not _LineEntity Is Nothing Then
            _LineEntity.LineColor = cboLineColor.Value
            _LineEntity.DashStyle = CType(lstDashStyle.SelectedIndex, Drawing2D.DashStyle)
            ' The stored thickness is the chosen LineThickness value converted to Single.
            _LineEntity.Thickness = CType(lstThickness.SelectedItem, Single)
        End If

        ' Only the spacing values are written here; grid line properties come through the line tab
        ' when the grid also has line attributes.
        If Not _GridEntity Is Nothing Then
            _GridEntity.SpaceX = txtSpaceX.Value
            _GridEntity.SpaceY = txtSpaceY.Value
            _GridEntity.FirstSpaceX = txtFirstSpaceX.Value
            _GridEntity.FirstSpaceY = txtFirstSpaceY.Value
        End If

        ' Each block below picks one settings group by type, and the first matching branch wins.
        ' The order of the TypeOf checks therefore decides where an entity that matches more than
        ' one type is saved.
        If chkDefault.Checked Then
            If Not _TextEntity Is Nothing Then
                ' TextFont cannot be Nothing here, because the font step above assigns one when it
                ' was missing.
                If TypeOf _TextEntity Is ABText Then

                    My.Settings.DefaultTextBackgroundColor = _TextEntity.BackgroundColor
                    My.Settings.DefaultTextBorderColor = _TextEntity.BorderColor
                    My.Settings.DefaultTextFontColor = _TextEntity.TextColor
                    My.Settings.DefaultTextFontName = _TextEntity.TextFont.Name
                    My.Settings.DefaultTextFontSize = _TextEntity.TextFont.Size
                    My.Settings.DefaultTextFontStyle = _TextEntity.TextFont.Style

                ElseIf TypeOf _TextEntity Is ABLinearDimension Then

                    My.Settings.DefaultDimensionBackgroundColor = _TextEntity.BackgroundColor
                    My.Settings.DefaultDimensionBorderColor = _TextEntity.BorderColor
                    My.Settings.DefaultDimensionFontColor = _TextEntity.TextColor
                    My.Settings.DefaultDimensionFontName = _TextEntity.TextFont.Name
                    My.Settings.DefaultDimensionFontSize = _TextEntity.TextFont.Size
                    My.Settings.DefaultDimensionFontStyle = _TextEntity.TextFont.Style

                ElseIf TypeOf _TextEntity Is ABPerimeterDimension Then

                    My.Settings.DefaultPerimeterDimensionBackgroundColor = _TextEntity.BackgroundColor
                    My.Settings.DefaultPerimeterDimensionBorderColor = _TextEntity.BorderColor
                    My.Settings.DefaultPerimeterDimensionFontColor = _TextEntity.TextColor
                    My.Settings.DefaultPerimeterDimensionFontName = _TextEntity.TextFont.Name
                    My.Settings.DefaultPerimeterDimensionFontSize = _TextEntity.TextFont.Size
                    My.Settings.DefaultPerimeterDimensionFontStyle = _TextEntity.TextFont.Style

                ElseIf TypeOf _TextEntity Is ABLeader Then

                    My.Settings.DefaultLeaderBackgroundColor = _TextEntity.BackgroundColor
                    My.Settings.DefaultLeaderBorderColor = _TextEntity.BorderColor
                    My.Settings.DefaultLeaderFontColor = _TextEntity.TextColor
                    My.Settings.DefaultLeaderFontName = _TextEntity.TextFont.Name
                    My.Settings.DefaultLeaderFontSize = _TextEntity.TextFont.Size
                    My.Settings.DefaultLeaderFontStyle = _TextEntity.TextFont.Style

                End If
            End If

            If Not _ArrowEntity Is Nothing Then
                ' A linear dimension saves one style for both ends, since the start and end lists
                ' are kept equal for it.
                If TypeOf _ArrowEntity Is ABLinearDimension Then

                    My.Settings.DefaultDimensionArrowSize = _ArrowEntity.ArrowSize
                    My.Settings.DefaultDimensionArrowStyle = _ArrowEntity.StartArrowStyle

                ElseIf TypeOf _ArrowEntity Is ABLine Then

                    My.Settings.DefaultLineArrowSize = _ArrowEntity.ArrowSize
                    My.Settings.DefaultLineStartArrowStyle = _ArrowEntity.StartArrowStyle
                    My.Settings.DefaultLineEndArrowStyle = _ArrowEntity.EndArrowStyle

                ElseIf TypeOf _ArrowEntity Is ABLeader Then

                    My.Settings.DefaultLeaderArrowSize = _ArrowEntity.ArrowSize
                    My.Settings.DefaultLeaderStartArrowStyle = _ArrowEntity.StartArrowStyle
                    My.Settings.DefaultLeaderEndArrowStyle = _ArrowEntity.EndArrowStyle

                End If
            End If

            If Not _LineEntity Is Nothing Then
                If TypeOf _LineEntity Is ABLinearDimension Then

                    My.Settings.DefaultDimensionLineColor = _LineEntity.LineColor
                    My.Settings.DefaultDimensionDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultDimensionLineThickness = _LineEntity.Thickness

                ElseIf TypeOf _LineEntity Is ABPerimeterDimension Then

                    My.Settings.DefaultPerimeterDimensionLineColor = _LineEntity.LineColor
                    My.Settings.DefaultPerimeterDimensionDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultPerimeterDimensionLineThickness = _LineEntity.Thickness

                ElseIf TypeOf _LineEntity Is ABLine Then

                    My.Settings.DefaultLineColor = _LineEntity.LineColor
                    My.Settings.DefaultLineDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultLineThickness = _LineEntity.Thickness

                ElseIf TypeOf _LineEntity Is ABLeader Then

                    My.Settings.DefaultLeaderLineColor = _LineEntity.LineColor
                    My.Settings.DefaultLeaderDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultLeaderLineThickness = _LineEntity.Thickness

                ElseIf TypeOf _LineEntity Is ABGrid Then

                    My.Settings.DefaultGridLineColor = _LineEntity.LineColor
                    My.Settings.DefaultGridDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultGridLineThickness = _LineEntity.Thickness

                ElseIf TypeOf _LineEntity Is ABCircle Then

                    My.Settings.DefaultCircleLineColor = _LineEntity.LineColor
                    My.Settings.DefaultCircleDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultCircleLineThickness = _LineEntity.Thickness

                ElseIf TypeOf _LineEntity Is ABRectangle Then

                    My.Settings.DefaultRectangleLineColor = _LineEntity.LineColor
                    My.Settings.DefaultRectangleDashStyle = _LineEntity.DashStyle
                    My.Settings.DefaultRectangleLineThickness = _LineEntity.Thickness

                End If

                ' Grid spacing defaults are saved only inside the line-entity block, and
                ' FirstSpaceX and FirstSpaceY are not saved.
                If Not _GridEntity Is Nothing Then
                    My.Settings.DefaultGridSpaceX = _GridEntity.SpaceX
                    My.Settings.DefaultGridSpaceY = _GridEntity.SpaceY
                End If
            End If

            ' One Save call persists all the default groups written above.
            My.Settings.Save()
        End If

        ' Accepting with no recorded change reports Cancel, even though arrow, line and grid
        ' values were written above.
        If _TextChanged OrElse _TextColorChanged OrElse _TextFontChanged OrElse
            _ArrowChanged OrElse _LineChanged OrElse _GridChanged Then

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()

    End Sub

#End Region

#Region " Public Functions and Properties "

    ''' <summary>
    ''' Builds a new Font from the selected family, the selected size and the three style boxes. The
    ''' caller owns the result: the sample painter disposes it after drawing, and Accept hands it to
    ''' the text entity. Both combos must have a selection before calling.
    ''' </summary>
    Private Function GetCurrentFont() As Font

        ' Starts from Regular (no flags) and ORs in each checked style. For example, Bold and
        ' Underline checked give Bold|Underline.
        Dim fntstl As FontStyle = FontStyle.Regular

        If chkBold.Checked Then
            fntstl = fntstl Or FontStyle.Bold
        End If
        If chkItalic.Checked Then
            fntstl = fntstl Or FontStyle.Italic
        End If
        If chkUnderline.Checked Then
            fntstl = fntstl Or FontStyle.Underline
        End If

        ' The size item is a boxed Integer, and CType converts it to Single.
        Return New Font(DirectCast(cboTextFont.SelectedItem, Font).FontFamily, _
                        CType(cboTextSize.SelectedItem, Single), fntstl)

    End Function

#End Region

End Class
