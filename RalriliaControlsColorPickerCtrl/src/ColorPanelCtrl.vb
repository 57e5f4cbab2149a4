' A 9-column by 6-row palette of color swatches from which the user picks a color with the mouse.
' The first draw builds a cached bitmap of all swatches, pads the color list to 54 entries and
' records each swatch rectangle for hit-testing. Later draws copy that bitmap and outline the
' hovered swatch. Moving the mouse with no button held sets the hovered index, a click reports it
' through ColorIndexChanged, Escape clears it and raises ColorPanelCancel, and leaving the control
' removes the highlight.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D


Friend NotInheritable Class ColorPanelCtrl
	Inherits UserControl

#Region " ColorIndexChanged Event "
	Public Event ColorIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region
#Region " ColorPanelCancel Event "
	Public Event ColorPanelCancel(ByVal sender As Object, ByVal e As EventArgs)

#End Region


#Region "Constructors"
	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' The size fits the grid exactly: width 6+6 margins + 9*16 boxes + 8*5 gaps = 196, height
		' 6+6 + 6*16 + 5*2 = 118.
		MyBase.Size = New Size(196, 118)
		_ColorList = New List(Of Color)(54)
		_RectangleList = New List(Of Rectangle)(54)
		' -1 means no swatch is under the mouse.
		_CurrentIndex = -1
	End Sub
#End Region

#Region "Constants"
	Private Const nColumns As Integer = 9
	Private Const nRows As Integer = 6
	Private Const BoxSize As Integer = 16
	Private Const SpaceColumn As Integer = 5
	Private Const SpaceRow As Integer = 2
	Private Const SpaceMargin As Integer = 6
#End Region

#Region "Members"
	Private _ColorList As List(Of Color)
	Private _RectangleList As List(Of Rectangle)

#Region "Drawing"
	Private _BoxBorderPen As Pen
	Private _SelectionPen As Pen
	Private _Buffer As Bitmap
#End Region

	Private _CurrentIndex As Integer

#Region "Accessors"

	<Browsable(False)> _
	Public ReadOnly Property ColorIndex As Integer
		Get
			Return _CurrentIndex
		End Get
	End Property

	<Browsable(False)> _
	Public ReadOnly Property SelectedColor As Color
		Get
			' With no hovered swatch the result is Color.Empty.
			If _CurrentIndex >= 0 Then
				Return _ColorList(_CurrentIndex)
			Else
				Return Color.Empty
			End If
		End Get
	End Property

	''' <summary>
	''' The setter discards the value, so assigning Size through this property leaves the size
	''' unchanged.
	''' </summary>
	Public Shadows Property Size As Size
		Get
			Return MyBase.Size
		End Get
		Set(value As Size)
		End Set
	End Property


	''' <summary>
	''' Returns the live list, so callers fill it before the first paint; changes made later are not
	''' shown because the bitmap is built only while it is Nothing.
	''' </summary>
	Public ReadOnly Property ColorList As List(Of Color)
		Get
			Return _ColorList
		End Get
	End Property
#End Region
#End Region

#Region "Event Handling"
	Private Sub ColorPanelCtrl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Escape Then
			' Clearing the index first makes SelectedColor return Color.Empty inside the cancel
			' handlers.
			_CurrentIndex = -1
			RaiseEvent ColorPanelCancel(Me, EventArgs.Empty)
		End If
	End Sub

	Private Sub ColorPanelCtrl_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
		' A click counts only while a swatch is hovered.
		If _CurrentIndex >= 0 Then
			RaiseEvent ColorIndexChanged(Me, EventArgs.Empty)
		End If
	End Sub

	Private Sub ColorPanelCtrl_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
		' Taking focus on entry lets KeyDown receive Escape.
		Me.Focus()
	End Sub

	Private Sub ColorPanelCtrl_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
		If _CurrentIndex >= 0 Then
			_CurrentIndex = -1
			Using g As Graphics = Me.CreateGraphics
				DrawToScreen(g)
			End Using
		End If
	End Sub

	Private Sub ColorPanelCtrl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
		' Hover tracking is suspended while any mouse button is pressed.
		If (e.Button = Windows.Forms.MouseButtons.None) Then
			Dim newIndex As Integer = -1
			For n As Integer = 0 To _RectangleList.Count - 1
				If _RectangleList(n).Contains(e.Location) Then
					newIndex = n
					Exit For
				End If
			Next
			' Redraw only when the hovered swatch changes, to avoid flicker on every move.
			If _CurrentIndex <> newIndex Then
				_CurrentIndex = newIndex
				Using g As Graphics = Me.CreateGraphics
					DrawToScreen(g)
				End Using
			End If
		End If
	End Sub

	Private Sub ColorPanelCtrl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
		DrawToScreen(e.Graphics)
	End Sub
#End Region


#Region "Draw to screen"
	Private Sub DrawToScreen(ByVal grfx As Graphics)
		' The swatch image is drawn once and reused by every later paint.
		If _Buffer Is Nothing Then
			_Buffer = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height, grfx)
			Using imgGfx As Graphics = Graphics.FromImage(_Buffer)
				imgGfx.Clear(Me.BackColor)
				If _BoxBorderPen Is Nothing Then
					_BoxBorderPen = New Pen(Color.Gray)
				End If
				If _SelectionPen Is Nothing Then
					_SelectionPen = New Pen(Color.Goldenrod)
					_SelectionPen.Width = 2
				End If
				If _ColorList.Count < nColumns * nRows Then
					' Missing entries are padded with opaque colors whose red part is their index,
					' so each of the 54 boxes has a color.
					For n As Integer = _ColorList.Count To nColumns * nRows - 1
						_ColorList.Add(Color.FromArgb(255, n, 0, 0))
					Next
				End If
				If _RectangleList.Count > 0 Then
					_RectangleList.Clear()
				End If

				For nColumn As Integer = 0 To nColumns - 1
					For nRow As Integer = 0 To nRows - 1
						' Indexes run down each column: column 1, row 1 gives 1*6+1 = 7.
						' Rectangles are added in the same order, so a rectangle's index is its
						' color's index.
						Dim nIndex As Integer = nColumn * nRows + nRow
						Dim bounds As New Rectangle(SpaceMargin + nColumn * (BoxSize + SpaceColumn), SpaceMargin + nRow * (BoxSize + SpaceRow), BoxSize, BoxSize)
						Dim boxColor As Color = _ColorList(nIndex)
						' An empty color is drawn as a red cross on a light box.
						If boxColor.IsEmpty Then
							imgGfx.FillRectangle(Brushes.WhiteSmoke, bounds)
							imgGfx.DrawLine(Pens.Red, bounds.Location.X + 1, bounds.Location.Y + 1, bounds.Location.X + bounds.Width - 1, bounds.Location.Y + bounds.Height - 1)
							imgGfx.DrawLine(Pens.Red, bounds.Location.X + 1, bounds.Location.Y + bounds.Height - 1, bounds.Location.X + bounds.Width - 1, bounds.Location.Y + 1)
						Else
							Using b As New SolidBrush(_ColorList(nIndex))
								imgGfx.FillRectangle(b, bounds)
							End Using
						End If
						_RectangleList.Add(bounds)
					Next
				Next
				imgGfx.DrawRectangles(_BoxBorderPen, _RectangleList.ToArray)
				Dim panelBounds As New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
				imgGfx.DrawRectangle(_BoxBorderPen, panelBounds)
			End Using
		End If
		' SourceCopy overwrites the old highlight with the cached pixels instead of blending over
		' it.
		grfx.CompositingMode = CompositingMode.SourceCopy
		grfx.DrawImage(_Buffer, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
		If _CurrentIndex >= 0 Then
			Dim selectionRect As Rectangle = _RectangleList(_CurrentIndex)
			grfx.DrawRectangle(_SelectionPen, selectionRect)
			' The inner white outline keeps the selection visible against gold-like swatches.
			grfx.DrawRectangle(Pens.White, New Rectangle(selectionRect.X + 1, selectionRect.Y + 1, selectionRect.Width - 2, selectionRect.Height - 2))
		End If
	End Sub
#End Region

#Region "Clean up"
	''' <summary>
	''' The disposed objects stay referenced in their fields.
	''' </summary>
	Private Sub CleanUp()
		If _BoxBorderPen IsNot Nothing Then
			_BoxBorderPen.Dispose()
		End If
		If _SelectionPen IsNot Nothing Then
			_SelectionPen.Dispose()
		End If
		If _Buffer IsNot Nothing Then
			_Buffer.Dispose()
		End If
	End Sub
#End Region
End Class
