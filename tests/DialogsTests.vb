Imports System.ComponentModel
Imports System.Reflection
Imports Ralrilia.ABVerifier
Imports Ralrilia.Security
Imports Ralrilia.Controls.ColorPickerCtrl

Public Class DialogsTests

    ''' <summary>
    ''' Answers the dialogs an action opens: a form of type T gets the answer, any other form (a
    ''' message box) is closed with OK and its message kept. Steps that open a further modal must be
    ''' posted with BeginInvoke, so the timer is free to answer it.
    ''' </summary>
    Private Shared Function AnswerForm(Of T As Form)(ByVal answer As Action(Of T), ByVal show As Action) As List(Of String)
        Dim others As New List(Of String)
        AnswerDialog(Sub(f)
                         If TypeOf f Is T Then
                             answer(DirectCast(f, T))
                         Else
                             others.Add(Member(Of String)(f, "msgbox_text"))
                             f.DialogResult = DialogResult.OK
                         End If
                     End Sub, show, True)
        Return others
    End Function

    <Fact>
    Public Sub ColorPickerDropsItsPanelAndPicksAStandardColour()
        Using host As New Form() With {.ClientSize = New Size(300, 200)}
            Dim picker As New ColorPickerCtrl() With {.Location = New Point(10, 10)}
            host.Controls.Add(picker)
            picker.LoadStandardColors()
            Dim raised As Integer = 0
            AddHandler picker.ValueChanged, Sub() raised += 1
            host.Show()
            Application.DoEvents()
            Assert.Equal(New Size(31, 21), picker.Size)
            Assert.Equal(Color.White, picker.Value)

            ' Over the arrow a click drops the panel onto the form.
            Invoke(picker, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 25, 10, 0))
            Invoke(picker, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 25, 10, 0))
            Dim panel As Control = Member(Of Control)(picker, "ColorPanelCtrl")
            Assert.Same(host, panel.Parent)
            panel.Refresh()

            ' Column 2, row 1 is the 14th standard colour, Blue.
            Invoke(panel, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 56, 32, 0))
            Invoke(panel, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 56, 32, 0))
            Assert.Equal(Color.Blue, picker.Value)
            Assert.Equal(1, raised)
            Assert.Null(panel.Parent)
        End Using
    End Sub

    <Fact>
    Public Sub LengthBoxesReadTheLongFormsAndSplitInches()
        Dim ft, inches As Double
        Assert.True(Ralrilia.Controls.LengthTextBox.Common.TryParse("5' - 3""", ft, inches))
        Assert.Equal(63.0, ft * 12 + inches)
        Assert.True(Ralrilia.Controls.LengthTextBox.Common.TryParse("5'-1/2""", ft, inches))
        Assert.Equal(60.5, ft * 12 + inches)

        Using host As New Form()
            Dim box As New Ralrilia.Controls.LengthTextBox.ArchitecturalBox()
            host.Controls.Add(box)
            host.Show()
            Dim actions As New List(Of Ralrilia.Controls.LengthTextBox.Action)
            AddHandler box.ValueChanged, Sub(s, e) actions.Add(e.Action)

            ' A typed key marks the text as edited, validation then reads it.
            Invoke(box, "OnKeyPress", New KeyPressEventArgs("5"c))
            box.Text = "5'-3 1/2"""
            Dim accept As New CancelEventArgs()
            Invoke(box, "OnValidating", accept)
            Assert.False(accept.Cancel)
            Assert.Equal(63.5, box.Value)
            Assert.Equal(Ralrilia.Controls.LengthTextBox.Action.Manual, Assert.Single(actions))

            Invoke(box, "OnKeyPress", New KeyPressEventArgs("3"c))
            box.Text = "3/0"
            Dim refuse As New CancelEventArgs()
            AnswerDialog(DialogResult.OK, Sub() Invoke(box, "OnValidating", refuse))
            Assert.True(refuse.Cancel)
            Assert.Equal(63.5, box.Value)

            ' Past its Maximum, a typed length rolls back to the last one.
            box.Maximum = 120
            Invoke(box, "OnKeyPress", New KeyPressEventArgs("1"c))
            box.Text = "144"
            Invoke(box, "OnValidating", New CancelEventArgs())
            Assert.Equal(63.5, box.Value)

            ' Text changed without a typed character (Delete, paste) is read too.
            Invoke(box, "OnValidated", EventArgs.Empty)
            box.Text = "6'"
            Invoke(box, "OnValidating", New CancelEventArgs())
            Assert.Equal(72.0, box.Value)

            ' A number box left with text that is no number keeps its value.
            Dim number As New Ralrilia.Controls.LengthTextBox.NumberBox() With {.Value = 6}
            host.Controls.Add(number)
            Invoke(number, "OnKeyPress", New KeyPressEventArgs("."c))
            number.Text = "."
            Invoke(number, "OnValidating", New CancelEventArgs())
            Assert.Equal(6.0, number.Value)
        End Using

        Using combo As New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
            combo.Value = 30
            Assert.Equal(2.0, combo.ftBoxValue)
            Assert.Equal(6.0, combo.inBoxValue)
            Assert.Equal(30.0, combo.Value)
        End Using
    End Sub

    <Fact>
    Public Sub PreferencesOpenFromTheMenuAndKeepTheSoundFileAsTyped()
        ' The registration page reads the provider Main keeps once the licence check passed; this
        ' one has the test's own model.
        Dim provider As FieldInfo = GetType(Main).GetField("MyProvider", BindingFlags.Static Or BindingFlags.NonPublic)
        provider.SetValue(Nothing, NewProvider(New DESModel({1, 2, 3, 4, 5, 6, 7, 8}, {8, 7, 6, 5, 4, 3, 2, 1})))
        Dim mainForm As frmMain = StartMain()
        Try
            Dim opened As Boolean = False
            Dim others As List(Of String) = AnswerForm(Of frmPreferences)(
                Sub(f)
                    opened = True
                    ' The path is typed, key by key, as the user does.
                    Dim soundFile As TextBox = Member(Of TextBox)(f, "txtInvalidPointSoundFile")
                    soundFile.Clear()
                    For Each key As Char In "/tmp/Sounds/Invalid.wav"
                        Invoke(soundFile, "WndProc", Message.Create(soundFile.Handle, &H102, New IntPtr(AscW(key)), IntPtr.Zero))
                    Next
                    f.BeginInvoke(New MethodInvoker(
                        Sub()
                            Member(Of Button)(f, "btnOK").PerformClick()
                            If f.Visible Then f.DialogResult = DialogResult.Cancel
                        End Sub))
                End Sub,
                Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuToolsPreferrence").PerformClick())
            Assert.Empty(others)
            Assert.True(opened)
            Assert.Equal("/tmp/Sounds/Invalid.wav", Ralrilia.ABVerifier.My.Settings.InvalidPointSoundFile)
        Finally
            provider.SetValue(Nothing, Nothing)
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AddSeriesRefusesAnEmptyNameAndSeriesPropertiesOpen()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim window As frmABVerifier = NewPlot(mainForm)
            Dim tabs As TabControl = Member(Of TabControl)(window, "PrimarySeriesTabControl")
            Dim pages As Integer = tabs.TabCount
            Dim stillOpen As Boolean = False
            ' The "+" tab asks for the new series; an empty name is refused and the dialog stays.
            Dim others As List(Of String) = AnswerForm(Of frmSeriesInfo)(
                Sub(f)
                    Member(Of TextBox)(f, "txtSeriesName").Text = ""
                    f.BeginInvoke(New MethodInvoker(
                        Sub()
                            Member(Of Button)(f, "btnOK").PerformClick()
                            stillOpen = f.Visible AndAlso f.DialogResult = DialogResult.None
                            Member(Of TextBox)(f, "txtSeriesName").Text = "Deep End"
                            Member(Of Button)(f, "btnOK").PerformClick()
                            If f.Visible Then f.DialogResult = DialogResult.Cancel
                        End Sub))
                End Sub,
                Sub() tabs.SelectedIndex = tabs.TabCount - 1)
            Assert.Equal({"Please give the series name."}, others)
            Assert.True(stillOpen)
            Assert.Equal(pages + 1, tabs.TabCount)
            Assert.Equal("Deep End", tabs.SelectedTab.Text)

            ' A double-click on the series tab opens its properties.
            Dim shown As frmSeriesInfo = Nothing
            others = AnswerForm(Of frmSeriesInfo)(
                Sub(f)
                    shown = f
                    f.DialogResult = DialogResult.Cancel
                End Sub,
                Sub() Invoke(tabs, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 10, 5, 0)))
            Assert.Empty(others)
            Assert.Equal("Deep End", Member(Of TextBox)(shown, "txtSeriesName").Text)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GraphPropertiesOpenForALineAndMakeCircleDefaults()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim window As frmABVerifier = NewPlot(mainForm)
            Dim graph As ABGraphControl = Member(Of ABGraphControl)(window, "ABGraph")
            window.Document.PrimaryPlot.StakeDistance = 240
            window.RedrawPlot()
            Application.DoEvents()
            Dim toPlot As MethodInfo = GetType(ABGraphControl).GetMethod("GetPlotPointFromScreenLocation", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(Point)}, Nothing)
            Dim at As Func(Of Integer, Integer, ABPoint) = Function(x, y) DirectCast(toPlot.Invoke(graph, {New Point(x, y)}), ABPoint)
            Dim line As New ABLine(at(100, 100), at(300, 100))
            Dim circle As New ABCircle(at(200, 250), at(260, 250))
            window.Document.AddEntity(line)
            window.Document.AddEntity(circle)
            window.RedrawPlot()
            Application.DoEvents()
            ' The zoom follows the drawing, so each is clicked where it is drawn now.
            Dim onLine As Point = Point.Round(New PointF((line.StartPoint.ScreenCoordinates.X + line.EndPoint.ScreenCoordinates.X) / 2, line.StartPoint.ScreenCoordinates.Y))
            Dim onCircle As Point = Point.Round(circle.RadiusPoint.ScreenCoordinates)

            ' The line: each thickness row is drawn with its own width and label.
            Dim widths As New List(Of Integer)
            Dim labelled As New List(Of Boolean)
            Dim others As List(Of String) = AnswerForm(Of frmProperties)(
                Sub(f)
                    Dim list As ListBox = Member(Of ListBox)(f, "lstThickness")
                    For i As Integer = 0 To list.Items.Count - 1
                        Using bmp As New Bitmap(200, 18), g As Graphics = Graphics.FromImage(bmp)
                            Invoke(f, "lstThickness_DrawItem", list, New DrawItemEventArgs(g, list.Font, New Rectangle(0, 0, 200, 18), i, DrawItemState.None, Color.Black, Color.White))
                            widths.Add(Enumerable.Range(0, 18).Count(Function(y) bmp.GetPixel(40, y).R < 128))
                            labelled.Add(Enumerable.Range(75, 120).Any(Function(x) Enumerable.Range(0, 18).Any(Function(y) bmp.GetPixel(x, y).R < 128)))
                        End Using
                    Next
                    ' The closed font box is drawn with index -1 under Mono.
                    Using bmp As New Bitmap(100, 20), g As Graphics = Graphics.FromImage(bmp)
                        Invoke(f, "cboTextFont_DrawItem", Nothing, New DrawItemEventArgs(g, f.Font, New Rectangle(0, 0, 100, 20), -1, DrawItemState.ComboBoxEdit))
                    End Using
                    Member(Of Button)(f, "btnCancel").PerformClick()
                End Sub,
                Sub() ClickTwice(graph, onLine))
            Assert.Empty(others)
            Assert.Equal(5, widths.Count)
            Assert.All(labelled, Sub(l) Assert.True(l))
            Assert.True(widths.Zip(widths.Skip(1), Function(a, b) a < b).All(Function(up) up), String.Join(",", widths))

            ' The circle: Make default saves its line settings.
            others = AnswerForm(Of frmProperties)(
                Sub(f)
                    Member(Of CheckBox)(f, "chkDefault").Checked = True
                    Member(Of ListBox)(f, "lstThickness").SelectedItem = ABLineBase.LineThickness.VeryThick
                    Member(Of Button)(f, "btnAccept").PerformClick()
                End Sub,
                Sub() ClickTwice(graph, onCircle))
            Assert.Empty(others)
            Assert.Equal(6.0F, Ralrilia.ABVerifier.My.Settings.DefaultCircleLineThickness)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    Private Shared Sub ClickTwice(ByVal graph As ABGraphControl, ByVal location As Point)
        Invoke(graph, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, location.X, location.Y, 0))
        Invoke(graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, location.X, location.Y, 0))
        Invoke(graph, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, location.X, location.Y, 0))
    End Sub

    <Fact>
    Public Sub StrapCalculatorCountsAHiddenGrid()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim window As frmABVerifier = NewPlot(mainForm)
            window.Document.PrimaryPlot.StakeDistance = 240
            Dim corner As Func(Of Single, Single, ABPoint) =
                Function(x, y)
                    Dim p As New ABPoint(window.Document.PrimaryPlot.PseudoSeries)
                    p.SetPlotCoordinate(New PointF(x, y))
                    Return p
                End Function
            ' 120 x 120 with a first line at 12 and then every 24: 5 webbing lines each way.
            window.Document.AddEntity(New ABGrid(corner(60, 10), corner(180, 10), corner(180, 130), corner(60, 130), Color.Gray, Drawing2D.DashStyle.Solid, 1, 24, 24, 12, 12))
            Member(Of ToolStripMenuItem)(mainForm, "mnuViewGrid").PerformClick()
            Assert.False(window.GridVisible)

            Dim total As String = Nothing
            Dim others As List(Of String) = AnswerForm(Of frmStrapCalculator)(
                Sub(f)
                    Member(Of NumericUpDown)(f, "txtSteps").Value = 1
                    Member(Of NumericUpDown)(f, "txtCutCorners").Value = 2
                    Member(Of NumericUpDown)(f, "txtCutOuts").Value = 1
                    Member(Of NumericUpDown)(f, "txtWaterfall").Value = 1
                    Member(Of NumericUpDown)(f, "txtWaterfallStraps").Value = 3
                    Member(Of NumericUpDown)(f, "txtOther").Value = -2
                    total = Member(Of TextBox)(f, "txtResult").Text
                    Member(Of Button)(f, "btnClose").PerformClick()
                End Sub,
                Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuToolsStrapCalculator").PerformClick())
            Assert.Empty(others)
            Assert.Equal("39", total)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ViewLabelTickFollowsTheDocument()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim window As frmABVerifier = NewPlot(mainForm)
            Dim menuItem As ToolStripMenuItem = Member(Of ToolStripMenuItem)(mainForm, "mnuViewLabel")
            Dim button As ToolStripButton = Member(Of ToolStripButton)(mainForm, "btnLabel")
            Assert.Equal(window.Document.DrawLabel, menuItem.Checked)
            button.PerformClick()
            Assert.Equal(window.Document.DrawLabel, menuItem.Checked)
            Assert.Equal(window.Document.DrawLabel, button.Checked)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

End Class
