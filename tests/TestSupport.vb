Imports System.Reflection
Imports Ralrilia.ABVerifier
Imports Ralrilia.Security

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program behind the licence check, the way Main does once CheckSerialKey passes:
''' the dealer table (filled by the test in place of the Access list) and frmMain.
''' </summary>
Friend Module TestSupport

    Friend Function StartMain() As frmMain
        Main.CustomerTable = New dbCustomersDataTable()
        Dim mainForm As New frmMain()
        ' Mono's ContextMenuStrip(IContainer) does not join the container, so a plot window does not
        ' dispose its menus; the series menu's text box, once shown, then crashes the finalizer at
        ' exit. The menus of every plot window are disposed with frmMain.
        Dim plots As New List(Of Form)
        AddHandler mainForm.MdiChildActivate, Sub()
                                                  If mainForm.ActiveMdiChild IsNot Nothing AndAlso Not plots.Contains(mainForm.ActiveMdiChild) Then plots.Add(mainForm.ActiveMdiChild)
                                              End Sub
        AddHandler mainForm.Disposed, Sub()
                                          For Each plot As Form In plots
                                              For Each field As FieldInfo In plot.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                                  If GetType(ContextMenuStrip).IsAssignableFrom(field.FieldType) Then CType(field.GetValue(plot), ContextMenuStrip)?.Dispose()
                                              Next
                                          Next
                                      End Sub
        ' frmMain opens each command-line argument as a plot; under the test runner those are the
        ' runner's own arguments, so the "unable to read" boxes are closed as they come.
        AnswerDialogs(DialogResult.OK, Sub() mainForm.Show())
        Application.DoEvents()
        Return mainForm
    End Function

    ''' <summary>File > New: the new plot window.</summary>
    Friend Function NewPlot(ByVal mainForm As frmMain) As frmABVerifier
        Member(Of ToolStripMenuItem)(mainForm, "mnuFileNew").PerformClick()
        Application.DoEvents()
        Return DirectCast(mainForm.ActiveMdiChild, frmABVerifier)
    End Function

    ''' <summary>The grid on the plot window's tab for the series.</summary>
    Friend Function SeriesGrid(ByVal plot As frmABVerifier, ByVal series As ABSeries) As ABGridControl
        Dim tabs As TabControl = Member(Of TabControl)(plot, If(series.Plot.IsPrimaryPlot, "PrimarySeriesTabControl", "SecondarySeriesTabControl"))
        Return tabs.TabPages.Cast(Of TabPage)().Select(Function(t) TryCast(t.Tag, ABGridControl)).First(Function(g) g IsNot Nothing AndAlso g.Series Is series)
    End Function

    ''' <summary>Types text into a grid cell as a user does: begin edit, type, end edit.</summary>
    Friend Sub TypeCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    ''' <summary>Types A (ft, in) and B (ft, in) into a row of a feet-inches series grid.</summary>
    Friend Sub TypeRow(ByVal grid As DataGridView, ByVal row As Integer, ParamArray values() As String)
        For column As Integer = 1 To 4
            TypeCell(grid, row, column, values(column - 1))
        Next
    End Sub

    ''' <summary>A designer field or private member of a form, by its name.</summary>
    Friend Function Member(Of T)(ByVal owner As Object, ByVal name As String) As T
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim prop As PropertyInfo = owner.GetType().GetProperty(name, flags)
        If prop IsNot Nothing Then Return CType(prop.GetValue(owner, Nothing), T)
        Return CType(owner.GetType().GetField(name, flags).GetValue(owner), T)
    End Function

    ''' <summary>Calls a private method of an object, as its own event wiring would.</summary>
    Friend Function Invoke(ByVal owner As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return owner.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(owner, args)
    End Function

    ''' <summary>
    ''' Runs an action that shows a modal dialog, and answers the dialog with the given action once it is up.
    ''' </summary>
    Friend Sub AnswerDialog(ByVal answer As Action(Of Form), ByVal show As Action, Optional ByVal everyDialog As Boolean = False)
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not known.Contains(f) AndAlso f.Visible Then
                                           If everyDialog Then known.Add(f) Else timer.Stop()
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            show()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>Answers a message box or dialog with a result.</summary>
    Friend Sub AnswerDialog(ByVal result As DialogResult, ByVal show As Action)
        AnswerDialog(Sub(f) f.DialogResult = result, show)
    End Sub

    '''<summary>Answers every dialog that comes up while the action runs with the same result.</summary>
    Friend Sub AnswerDialogs(ByVal result As DialogResult, ByVal show As Action)
        AnswerDialog(Sub(f) f.DialogResult = result, show, True)
    End Sub

    ''' <summary>
    ''' A provider as Main makes it (AB Verifier's program id, this user, RALRILIA.KEY), with the given
    ''' model. The public constructor takes the program id from its caller, the test assembly, which
    ''' has none, so the private constructor it calls is given the program's own assembly.
    ''' </summary>
    Friend Function NewProvider(ByVal Model As IQuadaNixModel) As SecurityProvider
        Dim ctor As ConstructorInfo = GetType(SecurityProvider).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic).Single(Function(c) c.GetParameters().Length = 6)
        Return CType(ctor.Invoke(New Object() {Model, GetType(frmMain).Assembly, SecurityUtilities.GetCurrentUserName(), "RALRILIA.KEY", "default", False}), SecurityProvider)
    End Function

End Module
