' Runs the context menus of the series grids and the graph, turning menu picks into edits of the
' points, series and drawing objects of MyDocument. Each grid handler finds its grid through the
' menu's Tag (a TabPage) and that page's Tag (its ABGridControl). Graph handlers get their data
' from the GraphControlMenuContextParam that the Opening handler leaves in
' GraphControlContextMenuStrip.Tag, so Opening must run before they are clicked. Editing handlers
' wrap their work in MyDocument.BeginInit and EndInit, with EndInit in a Finally block. New series
' get a grid page from AddSeriesTabPage, which inserts it before the last tab.
Partial Friend NotInheritable Class frmABVerifier
  Inherits System.Windows.Forms.Form

#Region " Private Variables "

#End Region

#Region " Private Properties "





#End Region

#Region " Private Methods - GridControl Context Menu Event Handlers "

  ''' <summary>
  ''' Splits a selection of at least three grid rows into a new "Step" series. Only the two points
  ''' that bound the first gap in numbering are kept live; every other selected original is emptied.
  ''' </summary>
  Private Sub GridControlConvertStepSeriesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridControlConvertStepSeriesMenuItem.Click

    Dim TabPage As TabPage
    Dim TabControl As TabControl
    Dim GridControl As ABGridControl
    Dim SelectedPointList As List(Of ABPoint)

    ' The menu's Owner is the ContextMenuStrip, whose Tag must hold the TabPage the menu was
    ' opened on. That page's Tag holds its grid, so a different Tag type throws an
    ' InvalidCastException here.
    TabPage = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag, TabPage)
    TabControl = CType(TabPage.Parent, TabControl)
    GridControl = CType(TabPage.Tag, ABGridControl)
    SelectedPointList = GetListOfSelectedPoints(GridControl)

    ' Fewer than three selected rows does nothing at all: no BeginInit, no dirty flag.
    If SelectedPointList.Count >= 3 Then
      Try
        Dim Plot As ABPlot
        Dim OldSeries As ABSeries
        Dim NewSeries As ABSeries
        Dim Point As ABPoint
        Dim NewPoint As ABPoint
        Dim CurrentPointNumber As Integer

        Dim StartBlockIndex As Integer = 0
        Dim EndBlockIndex As Integer = SelectedPointList.Count - 1
        Dim StartBlockPoint As ABPoint = Nothing
        Dim EndBlockPoint As ABPoint = Nothing

        ' _IsInitialized is cleared while the series is built and is set back in Finally even if
        ' an exception is shown to the user.
        MyDocument.BeginInit()
        _IsInitialized = False

        OldSeries = GridControl.Series
        Plot = OldSeries.Plot

        ' Capacity equals the selection size because every selected point is copied into the new
        ' series.
        NewSeries = New ABSeries(Plot, SelectedPointList.Count)
        With NewSeries
          .SeriesName = "Step"
          .IsBreakSeries = False
          .IsPoolSeries = False
          .Closed = OldSeries.Closed
          .DrawLines = OldSeries.DrawLines
          .Removable = True
          .LabelColor = Color.White
          .SeriesColor = Color.Red
          .SeriesLayer = "PLOT"
          .Prefix = OldSeries.Prefix
          ' The list is sorted, so element 0 gives the lowest starting number in that order.
          .StartNumber = SelectedPointList(0).Number
        End With

        'find point indicies that represent start and end of block
        CurrentPointNumber = SelectedPointList(0).Number - 1
        ' Starting one below the first number means index 0 always matches, so StartBlockIndex can
        ' never become -1. Example: numbers 5,6,7,10,11 break at index 3 (10 is not 8), giving
        ' StartBlockIndex 2 and EndBlockIndex 3. With no gap the defaults remain: the first and
        ' last indices.
        Dim Index As Integer = 0
        For Each Point In SelectedPointList
          ' Only the first gap counts because Exit For stops the scan there.
          If Point.Number <> CurrentPointNumber + 1 Then
            StartBlockIndex = Index - 1
            EndBlockIndex = Index
            Exit For
          Else
            CurrentPointNumber = Point.Number
          End If
          Index += 1
        Next

        ' Every point is copied into the new series. The copies at the two block indices become
        ' the dimension endpoints, and the originals at all other indices are emptied. In the
        ' 5,6,7,10,11 example, the originals 5, 6 and 11 are emptied, while 7 and 10 stay in the
        ' old series and are also copied.
        Index = 0
        For Each Point In SelectedPointList
          NewPoint = New ABPoint(NewSeries, Point.Label)
          NewPoint.CopyFrom(Point)
          NewSeries.Add(NewPoint)
          If Index = StartBlockIndex Then
            StartBlockPoint = NewPoint
          ElseIf Index = EndBlockIndex Then
            EndBlockPoint = NewPoint
          Else
            Point.SetEmpty()
          End If
          Index += 1
        Next

        Plot.Series.Add(NewSeries)
        AddSeriesTabPage(TabControl, NewSeries)

        ' AddSeriesTabPage inserted the page at TabCount-1 before the count grew, so the new page
        ' now sits at TabCount-2. Example: tabs A,B,+ become A,B,New,+ and index 2 is selected.
        TabControl.SelectTab(TabControl.TabCount - 2)

        ' A dimension is drawn between the two copied block points only when the user setting is
        ' on. Both points are set on every run that reaches here, since the defaults cover the
        ' no-gap case.
        If My.Settings.AddStepDimensionAfterConverting AndAlso (StartBlockPoint IsNot Nothing AndAlso EndBlockPoint IsNot Nothing) Then
          ABGraph.AddLinearDimension(StartBlockPoint, EndBlockPoint)
        End If

      Catch ex As Exception
        MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        _IsInitialized = True
        MyDocument.EndInit(False)
        MyDocument.SetDocumentDirty(True)
      End Try
    End If

  End Sub

  ''' <summary>
  ''' Swaps the data of each selected row's point. EndInit receives True only when at least one
  ''' point was changed.
  ''' </summary>
  Private Sub GridControlSwapABMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridControlSwapABMenuItem.Click

    Dim Redraw As Boolean = False
    Dim TabPage As TabPage
    Dim GridControl As ABGridControl
    Dim SelectedPointList As List(Of ABPoint)
    Try
      MyDocument.BeginInit()
      ' Runs inside the Try so that EndInit still runs if the cast chain or the selection lookup
      ' throws.
      TabPage = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag, TabPage)
      GridControl = CType(TabPage.Tag, ABGridControl)
      SelectedPointList = GetListOfSelectedPoints(GridControl)

      If SelectedPointList.Count > 0 Then
        For Each Point As ABPoint In SelectedPointList
          Point.SwapData()
        Next
        Redraw = True
        GridControl.Refresh()
        MyDocument.SetDocumentDirty(True)
      End If
    Finally
      MyDocument.EndInit(Redraw)
    End Try

  End Sub

  ''' <summary>
  ''' Opens the series properties dialog and applies follow-up work for each kind of change it
  ''' reports. A name change retitles the tab, and a label change renumbers the points and refreshes
  ''' the grid.
  ''' </summary>
  Private Sub GridControlPropertiesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridControlPropertiesMenuItem.Click

    Dim TabPage As TabPage = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag, TabPage)
    Dim Series As ABSeries = CType(TabPage.Tag, ABGridControl).Series
    Dim SeriesInfo As New frmSeriesInfo(Series)
    If SeriesInfo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      If SeriesInfo.NameChanged Then
        TabPage.Text() = Series.SeriesName
        ' Name, layer and label changes pass False to SetDocumentDirty, while RedrawRequired
        ' passes True. More than one branch can run in a single call.
        MyDocument.SetDocumentDirty(False)
      End If
      If SeriesInfo.LayerChanged Then
        MyDocument.SetDocumentDirty(False)
      End If
      If SeriesInfo.LabelChanged Then
        Series.ResetPointNumbers()
        CType(TabPage.Tag, ABGridControl).Refresh()
        MyDocument.SetDocumentDirty(False)
      End If
      If SeriesInfo.RedrawRequired Then
        MyDocument.SetDocumentDirty(True)
      End If
    End If
    ' The dialog is disposed after the OK and Cancel paths alike. An exception in ShowDialog or in
    ' the branches would skip this call.
    SeriesInfo.Dispose()

  End Sub

  ''' <summary>
  ''' Collects the bound ABPoint of each selected row and sorts the result with ABPoint's own
  ''' comparison. The step conversion above relies on this order for its gap search.
  ''' </summary>
  Private Function GetListOfSelectedPoints(ByVal GridControl As ABGridControl) As List(Of ABPoint)

    Dim PointList As New List(Of ABPoint)(GridControl.SelectedRows.Count)
    For Each GridRow As DataGridViewRow In GridControl.SelectedRows
      ' The grid's new-row placeholder is skipped because it has no ABPoint behind it.
      If Not GridRow.IsNewRow Then
        PointList.Add(CType(GridRow.DataBoundItem, ABPoint))
      End If
    Next
    PointList.Sort()
    Return PointList

  End Function

#End Region

#Region " Private Methods - GraphControl Context Menu Event Handlers "

  ''' <summary>
  ''' Decides which graph menu items appear and are enabled, and stores the context later read by
  ''' the copy, move and step handlers. With no selection, the menu serves the single active object.
  ''' </summary>
  Private Sub GraphControlContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GraphControlContextMenuStrip.Opening

    If ABGraph.SelectedObjects.Count = 0 Then
      ' A lone active point, or no active object at all, cancels the menu. Any other active object
      ' shows only Delete and the drawing-order items.
      If ABGraph.ActiveObject Is Nothing OrElse TypeOf ABGraph.ActiveObject Is ABPoint Then
        e.Cancel = True
      Else
        GraphControlDeleteObjectsMenuItem.Text = "Delete This Object"
        GraphControlToolStripSeparator1.Visible = False
        GraphControlSwitchCoordinatesMenuItem.Visible = False
        GraphControlCopyClipBoardMenuItem.Visible = False
        GraphControlCopyNewSeriesMenuItem.Visible = False
        GraphControlMoveNewSeriesMenuItem.Visible = False
        GraphControlConvertStepSeriesMenuItem.Visible = False
        GraphControlToolStripSeparator2.Visible = True
        GraphControlDrawingOrderMoveBackwardMenuItem.Visible = True
        GraphControlDrawingOrderMoveForwardMenuItem.Visible = True
        GraphControlDrawingOrderSendToBackMenuItem.Visible = True
        GraphControlDrawingOrderBringToFrontMenuItem.Visible = True
      End If
    Else
      ' The selection scan below sets these flags. Scanning stops at the first non-point object,
      ' or at the first point whose plot differs from the first point's plot, so later objects are
      ' not checked.
      Dim AllSelectedObjectsArePointObjects As Boolean = True
      Dim AllSelectedPointObjectsAreFromSameSeries As Boolean = True
      Dim AllSelectedPointObjectsAreFromSameSeriesPlot As Boolean = True
      Dim AtLeastOneSelectedObjectHasBreakSeries As Boolean = False
      Dim AtLeastOneSelectedObjectIsFromSecondaryPlot As Boolean = False
      Dim SeriesTabControl As TabControl = Nothing
      Dim PointSeries As ABSeries = Nothing
      Dim PointPlot As ABPlot = Nothing
      Dim PointList As New List(Of ABPoint)(ABGraph.SelectedObjects.Count)

      For Each selObj As IABObject In ABGraph.SelectedObjects
        If TypeOf selObj Is ABPoint Then
          Dim SelPoint As ABPoint = CType(selObj, ABPoint)
          PointList.Add(SelPoint)
          ' The first point fixes the reference series and plot. Later points are compared only
          ' when they come from a different series.
          If PointSeries Is Nothing Then
            PointSeries = SelPoint.Series
            PointPlot = PointSeries.Plot
            AtLeastOneSelectedObjectHasBreakSeries = PointSeries.IsBreakSeries
            If Not PointSeries.Plot.IsPrimaryPlot Then
              AtLeastOneSelectedObjectIsFromSecondaryPlot = True
            End If
          Else
            If SelPoint.Series IsNot PointSeries Then
              AllSelectedPointObjectsAreFromSameSeries = False
              If SelPoint.Series.IsBreakSeries Then
                AtLeastOneSelectedObjectHasBreakSeries = True
              End If
              If Not SelPoint.Series.Plot.IsPrimaryPlot Then
                AtLeastOneSelectedObjectIsFromSecondaryPlot = True
              End If
              If SelPoint.Series.Plot IsNot PointPlot Then
                AllSelectedPointObjectsAreFromSameSeriesPlot = False
                Exit For
              End If
            End If
          End If
        Else
          AllSelectedObjectsArePointObjects = False
          Exit For
        End If
      Next

      If AllSelectedObjectsArePointObjects Then
        PointList.Sort()
        GraphControlDeleteObjectsMenuItem.Text = "Delete Selected Points"
      Else
        ' A mixed selection leaves no point list, so the context stored below is Nothing and the
        ' point-only items are disabled.
        PointList = Nothing
        GraphControlDeleteObjectsMenuItem.Text = "Delete Selected Objects"
      End If

      ' Points from several series but one plot keep PointPlot and drop PointSeries. The copy and
      ' move handlers treat a Nothing series as a call for defaults.
      If Not AllSelectedPointObjectsAreFromSameSeries Then
        PointSeries = Nothing
      End If

      If AllSelectedPointObjectsAreFromSameSeriesPlot = True Then
        'now find series tab control
        For Each tabctrl As TabControl In _SeriesTabControl
          For Each TabPage As TabPage In tabctrl.TabPages
            If TypeOf TabPage.Tag Is ABGridControl AndAlso PointPlot Is CType(TabPage.Tag, ABGridControl).Series.Plot Then
              SeriesTabControl = tabctrl
              Exit For
            End If
          Next
        Next
      Else
        PointPlot = Nothing
      End If

      If AllSelectedObjectsArePointObjects = True AndAlso AllSelectedPointObjectsAreFromSameSeriesPlot = True Then
        ' The copy, move and step handlers cast this Tag back without checks. They stay usable
        ' only because their Enabled rules below need the same two flags.
        GraphControlContextMenuStrip.Tag = New GraphControlMenuContextParam(SeriesTabControl, PointPlot, PointSeries, PointList)
      Else
        GraphControlContextMenuStrip.Tag = Nothing
      End If

      GraphControlToolStripSeparator1.Visible = True
      GraphControlSwitchCoordinatesMenuItem.Visible = True
      GraphControlCopyClipBoardMenuItem.Visible = True
      GraphControlCopyNewSeriesMenuItem.Visible = True
      GraphControlMoveNewSeriesMenuItem.Visible = True
      GraphControlConvertStepSeriesMenuItem.Visible = True
      GraphControlToolStripSeparator2.Visible = False
      GraphControlDrawingOrderMoveBackwardMenuItem.Visible = False
      GraphControlDrawingOrderMoveForwardMenuItem.Visible = False
      GraphControlDrawingOrderSendToBackMenuItem.Visible = False
      GraphControlDrawingOrderBringToFrontMenuItem.Visible = False

      ' Switching coordinates does not need a single plot, but every point must be in the primary
      ' plot.
      GraphControlSwitchCoordinatesMenuItem.Enabled = (AllSelectedObjectsArePointObjects AndAlso
                                                       Not AtLeastOneSelectedObjectIsFromSecondaryPlot)
      GraphControlCopyClipBoardMenuItem.Enabled = (AllSelectedObjectsArePointObjects AndAlso
                                                   AllSelectedPointObjectsAreFromSameSeriesPlot)
      GraphControlCopyNewSeriesMenuItem.Enabled = (AllSelectedObjectsArePointObjects AndAlso
                                                   AllSelectedPointObjectsAreFromSameSeriesPlot)
      GraphControlMoveNewSeriesMenuItem.Enabled = (AllSelectedObjectsArePointObjects AndAlso
                                                   AllSelectedPointObjectsAreFromSameSeriesPlot)
      ' Step conversion also needs one series, so ContextParam.Series is never Nothing in its
      ' handler. Example: three points from two series of one plot enable copy and move but not
      ' step.
      GraphControlConvertStepSeriesMenuItem.Enabled = (AllSelectedObjectsArePointObjects AndAlso
                                                       AllSelectedPointObjectsAreFromSameSeriesPlot AndAlso
                                                       AllSelectedPointObjectsAreFromSameSeries AndAlso
                                                       Not AtLeastOneSelectedObjectHasBreakSeries AndAlso
                                                       ABGraph.SelectedObjects.Count >= 3)
    End If

  End Sub

  ''' <summary>
  ''' Copies the selected points into the clipboard as an AbPointClipboardList, with the list type's
  ''' full name as the data format.
  ''' </summary>
  Private Sub GraphControlCopyClipBoardMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlCopyClipBoardMenuItem.Click

    Try
      Dim ClipList As New AbPointClipboardList(ABGraph.SelectedObjects.Count)
      ' Every selected object is cast to ABPoint. The menu item is enabled only when the selection
      ' holds nothing but points.
      For Each SelPoint As ABPoint In ABGraph.SelectedObjects
        ClipList.Add(New ABPointClipboard(SelPoint))
      Next
      ' Passing False for copy means the data is not kept on the clipboard after the application
      ' exits.
      Clipboard.SetDataObject(New DataObject(GetType(AbPointClipboardList).FullName, ClipList), False)
    Catch ex As Exception
      MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

  ''' <summary>
  ''' Builds an "Extra Points" series from copies of the selected points in the same plot, after the
  ''' user confirms its settings in the series dialog. The originals are not changed.
  ''' </summary>
  Private Sub GraphControlCopyNewSeriesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlCopyNewSeriesMenuItem.Click

    Try
      MyDocument.BeginInit()
      _IsInitialized = False

      Dim ContextParam As GraphControlMenuContextParam = CType(GraphControlContextMenuStrip.Tag, GraphControlMenuContextParam)
      ' The capacity leaves ten spare slots beyond the selection size.
      Dim NewSeries As New ABSeries(ContextParam.Plot, ABGraph.SelectedObjects.Count + 10)
      With NewSeries
        .SeriesName = "Extra Points"
        .IsBreakSeries = False
        .IsPoolSeries = False
        .Removable = True
        .LabelColor = Color.White
        .SeriesColor = Color.Red
        .SeriesLayer = "PLOT"
        .StartNumber = ContextParam.PointList(0).Number
        ' Points drawn from several series have no series to copy style from, so the series is
        ' closed, with lines and no prefix.
        If ContextParam.Series Is Nothing Then
          .Closed = True
          .DrawLines = True
          .Prefix = Nothing
        Else
          .Closed = ContextParam.Series.Closed
          .DrawLines = ContextParam.Series.DrawLines
          .Prefix = ContextParam.Series.Prefix
        End If
      End With

      Dim SeriesInfo As New frmSeriesInfo(NewSeries)
      If SeriesInfo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        For Each SelectedPoint As ABPoint In ContextParam.PointList
          Dim Point As New ABPoint(NewSeries, SelectedPoint.Label)
          Point.CopyFrom(SelectedPoint)
          NewSeries.Add(Point)
        Next
        ' Copies from mixed series are renumbered from StartNumber, because their numbers came
        ' from different series.
        If ContextParam.Series Is Nothing Then
          NewSeries.ResetPointNumbers()
        End If
        ContextParam.Plot.Series.Add(NewSeries)
        AddSeriesTabPage(ContextParam.TabControl, NewSeries)
        ContextParam.TabControl.SelectTab(ContextParam.TabControl.TabCount - 2)
        ' Switches the main tabs back to the page recorded in the context so the new series grid
        ' can be seen.
        If MainTabControl.SelectedTab IsNot ContextParam.MainTabPage Then
          MainTabControl.SelectedTab = ContextParam.MainTabPage
        End If
      End If
      SeriesInfo.Dispose()
    Catch ex As Exception
      MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      _IsInitialized = True
      MyDocument.EndInit(False)
      ' The Finally block runs after Cancel as well, so the document is marked dirty in both
      ' cases.
      MyDocument.SetDocumentDirty(True)
    End Try

  End Sub

  ''' <summary>
  ''' Same as the copy handler, except that each original point is emptied once its copy has been
  ''' added.
  ''' </summary>
  Private Sub GraphControlMoveNewSeriesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlMoveNewSeriesMenuItem.Click

    Try
      MyDocument.BeginInit()
      _IsInitialized = False

      Dim ContextParam As GraphControlMenuContextParam = CType(GraphControlContextMenuStrip.Tag, GraphControlMenuContextParam)
      Dim NewSeries As New ABSeries(ContextParam.Plot, ABGraph.SelectedObjects.Count + 10)
      With NewSeries
        .SeriesName = "Extra Points"
        .IsBreakSeries = False
        .IsPoolSeries = False
        .Removable = True
        .LabelColor = Color.White
        .SeriesColor = Color.Red
        .SeriesLayer = "PLOT"
        .StartNumber = ContextParam.PointList(0).Number
        If ContextParam.Series Is Nothing Then
          .Closed = True
          .DrawLines = True
          .Prefix = Nothing
        Else
          .Closed = ContextParam.Series.Closed
          .DrawLines = ContextParam.Series.DrawLines
          .Prefix = ContextParam.Series.Prefix
        End If
      End With

      Dim SeriesInfo As New frmSeriesInfo(NewSeries)
      If SeriesInfo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        For Each SelectedPoint As ABPoint In ContextParam.PointList
          Dim Point As New ABPoint(NewSeries, SelectedPoint.Label)
          Point.CopyFrom(SelectedPoint)
          NewSeries.Add(Point)
          SelectedPoint.SetEmpty()
        Next
        If ContextParam.Series Is Nothing Then
          NewSeries.ResetPointNumbers()
        End If
        ContextParam.Plot.Series.Add(NewSeries)
        AddSeriesTabPage(ContextParam.TabControl, NewSeries)
        ContextParam.TabControl.SelectTab(ContextParam.TabControl.TabCount - 2)
        If MainTabControl.SelectedTab IsNot ContextParam.MainTabPage Then
          MainTabControl.SelectedTab = ContextParam.MainTabPage
        End If
      End If
      SeriesInfo.Dispose()
    Catch ex As Exception
      MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      _IsInitialized = True
      MyDocument.EndInit(False)
      MyDocument.SetDocumentDirty(True)
    End Try

  End Sub

  ''' <summary>
  ''' Graph-menu version of the grid step conversion, using the sorted point list stored in the
  ''' context. It keeps the copies that bound the first numbering gap and empties the other
  ''' originals.
  ''' </summary>
  Private Sub GraphControlConvertStepSeriesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlConvertStepSeriesMenuItem.Click

    Try
      Dim Point As ABPoint
      Dim CurrentPointNumber As Integer

      MyDocument.BeginInit()
      _IsInitialized = False

      Dim ContextParam As GraphControlMenuContextParam = CType(GraphControlContextMenuStrip.Tag, GraphControlMenuContextParam)
      Dim NewSeries As New ABSeries(ContextParam.Plot, ABGraph.SelectedObjects.Count + 10)
      With NewSeries
        .SeriesName = "Step"
        .IsBreakSeries = False
        .IsPoolSeries = False
        .Removable = True
        ' Series can be read directly because the Enabled rule for this item requires every point
        ' to come from one series.
        .Closed = ContextParam.Series.Closed
        .DrawLines = ContextParam.Series.DrawLines
        .Prefix = ContextParam.Series.Prefix
        .LabelColor = Color.White
        .SeriesColor = Color.Red
        .SeriesLayer = "PLOT"
        .StartNumber = ContextParam.PointList(0).Number
      End With

      Dim StartBlockIndex As Integer = 0
      Dim EndBlockIndex As Integer = ContextParam.PointList.Count - 1
      Dim StartBlockPoint As ABPoint = Nothing
      Dim EndBlockPoint As ABPoint = Nothing

      'find point indicies that represent start and end of block
      CurrentPointNumber = ContextParam.PointList(0).Number - 1
      ' Same gap search as the grid handler. Example: 1,2,3 with no gap keeps indices 0 and 2, and
      ' the original at index 1 is emptied.
      Dim Index As Integer = 0
      For Each SelectedPoint As ABPoint In ContextParam.PointList
        If SelectedPoint.Number <> CurrentPointNumber + 1 Then
          StartBlockIndex = Index - 1
          EndBlockIndex = Index
          Exit For
        Else
          CurrentPointNumber = SelectedPoint.Number
        End If
        Index += 1
      Next

      Index = 0
      For Each SelectedPoint As ABPoint In ContextParam.PointList
        Point = New ABPoint(NewSeries, SelectedPoint.Label)
        Point.CopyFrom(SelectedPoint)
        NewSeries.Add(Point)
        If Index = StartBlockIndex Then
          StartBlockPoint = Point
        ElseIf Index = EndBlockIndex Then
          EndBlockPoint = Point
        Else
          SelectedPoint.SetEmpty()
        End If
        Index += 1
      Next

      ContextParam.Plot.Series.Add(NewSeries)
      AddSeriesTabPage(ContextParam.TabControl, NewSeries)
      ContextParam.TabControl.SelectTab(ContextParam.TabControl.TabCount - 2)

      If MainTabControl.SelectedTab IsNot ContextParam.MainTabPage Then
        MainTabControl.SelectedTab = ContextParam.MainTabPage
      End If

      If My.Settings.AddStepDimensionAfterConverting AndAlso (StartBlockPoint IsNot Nothing AndAlso EndBlockPoint IsNot Nothing) Then
        ABGraph.AddLinearDimension(StartBlockPoint, EndBlockPoint)
      End If

    Catch ex As Exception
      MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      _IsInitialized = True
      MyDocument.EndInit(False)
      MyDocument.SetDocumentDirty(True)
    End Try

  End Sub

  ''' <summary>
  ''' Deletes the selected objects and the active object, asking first in every case except a single
  ''' non-point object.
  ''' </summary>
  Private Sub GraphControlDeleteObjectsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlDeleteObjectsMenuItem.Click

    Dim ObjList As New List(Of IABObject)(ABGraph.SelectedObjects)

    ' The active object is added even if it is not selected, without duplicating it when it is.
    If ABGraph.ActiveObject IsNot Nothing AndAlso Not ObjList.Contains(ABGraph.ActiveObject) Then
      ObjList.Add(ABGraph.ActiveObject)
    End If

    If ObjList.Count > 0 Then
      Dim Question As String = Nothing
      ' A lone point gets a question that names its label, its series and its plot. A lone
      ' non-point leaves Question empty, and the check below then deletes it with no prompt.
      If ObjList.Count = 1 Then
        If TypeOf ObjList(0) Is ABPoint Then
          Dim ActiveObjectPoint As ABPoint = CType(ObjList(0), ABPoint)
          If ActiveObjectPoint.Series.Plot.IsPrimaryPlot Then
            Question = String.Format("Are you certain that you want to delete point number '{0}' of series '{1}' in primary plot?", ActiveObjectPoint.Label, ActiveObjectPoint.Series.SeriesName)
          Else
            Question = String.Format("Are you certain that you want to delete point number '{0}' of series '{1}' in secondary plot?", ActiveObjectPoint.Label, ActiveObjectPoint.Series.SeriesName)
          End If
        End If
      Else
        For Each Obj As IABObject In ObjList
          If Not TypeOf Obj Is ABPoint Then
            Question = "Are you certain that you want to delete the selected objects?"
            Exit For
          End If
        Next
        If String.IsNullOrEmpty(Question) Then
          Question = "Are you certain that you want to delete the selected points?"
        End If
      End If

      ' The No button is the default, so pressing Enter cancels the delete.
      If String.IsNullOrEmpty(Question) OrElse MessageBox.Show(Question, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
        Try
          MyDocument.BeginInit()
          For Each Obj As IABObject In ObjList
            If TypeOf Obj Is ABPoint Then
              Dim Point As ABPoint = CType(Obj, ABPoint)
              Dim PointSeries As ABSeries = Point.Series
              Dim SeriesTabControl As TabControl = Nothing
              Dim SeriesGridControl As ABGridControl = Nothing
              ' Each point's grid is looked up in the primary or secondary series tab control,
              ' according to its plot. A point whose series has no grid page there is left
              ' untouched.
              If PointSeries.Plot.IsPrimaryPlot Then
                SeriesTabControl = PrimarySeriesTabControl
              Else
                SeriesTabControl = SecondarySeriesTabControl
              End If
              For Each TabPage As TabPage In SeriesTabControl.TabPages
                If TypeOf TabPage.Tag Is ABGridControl AndAlso (CType(TabPage.Tag, ABGridControl).Series Is PointSeries) Then
                  SeriesGridControl = CType(TabPage.Tag, ABGridControl)
                  ' BeginInit runs only once per grid, even when several points share a series.
                  ' The Finally block below ends each of them.
                  If Not SeriesGridControl.IsInitializing Then
                    SeriesGridControl.BeginInit()
                  End If
                  ' Break-series points are emptied in place. Points of other series are removed
                  ' and marked as orphans.
                  If PointSeries.IsBreakSeries Then
                    Point.SetEmpty()
                  Else
                    PointSeries.Remove(Point)
                    Point.SetOrphanPoint()
                  End If
                  Exit For
                End If
              Next
            Else
              ' Non-point objects are disposed if they support it, then removed from the document.
              Dim objDisposable As IDisposable = TryCast(Obj, IDisposable)
              If objDisposable IsNot Nothing Then
                objDisposable.Dispose()
              End If
              MyDocument.RemoveEntity(Obj)
            End If
          Next

          ' The selection is cleared so that no deleted object stays selected.
          ABGraph.SetSelectionPoints(New List(Of ABPoint)(), Nothing)

        Finally

          'reset point numbers of non-break series and reinitialize open gridcontrols
          For Each ctrl As TabControl In _SeriesTabControl
            For Each TabPage As TabPage In ctrl.TabPages
              If TypeOf TabPage.Tag Is ABGridControl Then
                Dim GridControl As ABGridControl = CType(TabPage.Tag, ABGridControl)
                ' Only grids left initializing by the loop above are touched. Their non-break
                ' series are renumbered to close the gaps left by removed points, and then
                ' EndInit(True) is called.
                If GridControl.IsInitializing Then
                  If Not GridControl.Series.IsBreakSeries Then
                    GridControl.Series.ResetPointNumbers()
                  End If
                  GridControl.EndInit(True)
                End If
              End If
            Next
          Next

          MyDocument.EndInit(False)
          MyDocument.SetDocumentDirty(True)
        End Try

      End If
    End If

  End Sub

  ''' <summary>
  ''' Flips the Y coordinate of each selected point. The menu item is enabled only when every
  ''' selection is a point from the primary plot.
  ''' </summary>
  Private Sub GraphControlSwitchCoordinatesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlSwitchCoordinatesMenuItem.Click

    Try
      MyDocument.BeginInit()
      _IsInitialized = False
      For Each SelPoint As ABPoint In ABGraph.SelectedObjects
        SelPoint.FlipYCoordinate()
      Next
    Catch ex As Exception
      MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      _IsInitialized = True
      MyDocument.EndInit(False)
      MyDocument.SetDocumentDirty(True)
    End Try

  End Sub

  ''' <summary>
  ''' The four drawing-order handlers act on ABGraph.ActiveObject. Their items are visible only when
  ''' nothing is selected and the active object is not a point.
  ''' </summary>
  Private Sub GraphControlDrawingOrderMoveForwardMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlDrawingOrderMoveForwardMenuItem.Click

    MyDocument.MoveForward(ABGraph.ActiveObject)

  End Sub

  Private Sub GraphControlDrawingOrderMoveBackwardMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlDrawingOrderMoveBackwardMenuItem.Click

    MyDocument.MoveBackward(ABGraph.ActiveObject)

  End Sub

  Private Sub GraphControlDrawingOrderBringToFrontMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlDrawingOrderBringToFrontMenuItem.Click

    MyDocument.BringToFront(ABGraph.ActiveObject)

  End Sub

  Private Sub GraphControlDrawingOrderSendToBackMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphControlDrawingOrderSendToBackMenuItem.Click

    MyDocument.SendToBack(ABGraph.ActiveObject)

  End Sub

#End Region

#Region " Private Methods - Control Initialization "

  ''' <summary>
  ''' Creates a grid for the series and hosts it on a new tab page inserted before the last tab. It
  ''' also wires the grid's events and the shared grid context menu.
  ''' </summary>
  Private Sub AddSeriesTabPage(ByVal TabControl As TabControl, ByVal Series As ABSeries)

    Dim SeriesGridControl As New ABGridControl(Series)
    SeriesGridControl.Dock = DockStyle.Fill
    ' Every grid shares one context menu, so the handlers find their grid through the strip's Tag
    ' instead of through a field.
    SeriesGridControl.ContextMenuStrip = GridControlContextMenuStrip
    AddHandler SeriesGridControl.PointSelectionChanged, AddressOf GridControl_PointSelectionChanged
    AddHandler SeriesGridControl.GotoPreviousControl, AddressOf GridControl_GotoPreviousControl
    AddHandler SeriesGridControl.GotoNextControl, AddressOf GridControl_GotoNextControl
    AddHandler SeriesGridControl.AddNewSeries, AddressOf GridControl_AddNewSeries

    Dim SeriesPage As New TabPage(Series.SeriesName)
    ' Inserting at TabCount-1 keeps the last tab at the end. Callers then select TabCount-2 to
    ' show the new page.
    TabControl.TabPages.Insert(TabControl.TabCount - 1, SeriesPage)
    SeriesPage.SuspendLayout()
    SeriesPage.Controls.Add(SeriesGridControl)
    SeriesPage.ResumeLayout(False)
    SeriesPage.PerformLayout()
    ' The page and the grid point to each other through Tag. The grid menu handlers and the
    ' Opening and Delete lookups read TabPage.Tag as the ABGridControl.
    SeriesPage.Tag = SeriesGridControl
    SeriesGridControl.Tag = SeriesPage

    ' Reading Handle forces the page's and the grid's window handles to be created now rather than
    ' when the page is first shown. The value itself is discarded.
    Dim h As IntPtr = SeriesPage.Handle
    h = SeriesGridControl.Handle

  End Sub

#End Region

End Class
