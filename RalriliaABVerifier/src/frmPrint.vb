' Shows a print dialog for an ABDocument and lists the installed printers. It copies the
' document's PrintDocument settings into the controls, and PushData writes the controls back on
' Apply, Print or Preview. When the printer selection changes, GetPrinterInfo reads the printer's
' status, location and comment through winspool. _IsInitialized stays False until Load has run, so
' events raised while the constructor fills the controls do not enable Apply. SaveCurrentData
' keeps a snapshot in control Tags and two point fields, which Cancel writes back through
' RestoreOldData when _IsDirty is set; the print-window button hides the form with a Retry result,
' and SetPrintArea later takes the two corner points.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Friend NotInheritable Class frmPrint

    ''' <summary>
    ''' Field order and types must match the native level-2 printer record that GetPrinter fills,
    ''' because PtrToStructure copies fields by position; this form reads only the printer name,
    ''' location, comment and status.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> Public Structure PRINTER_INFO
        Public pServerName As String
        Public pPrinterName As String
        Public pShareName As String
        Public pPortName As String
        Public pDriverName As String
        Public pComment As String
        Public pLocation As String
        Public pDevMode As IntPtr
        Public pSepFile As String
        Public pPrintProcessor As String
        Public pDatatype As String
        Public pParameters As String
        Public pSecurityDescriptor As IntPtr
        Public Attributes As Integer
        Public Priority As Integer
        Public DefaultPriority As Integer
        Public StartTime As Integer
        Public UntilTime As Integer
        ''' <summary>
        ''' lstPrinters_SelectedIndexChanged shows 0 as Ready and any nonzero value as Offline.
        ''' </summary>
        Public Status As Integer
        Public cJobs As Integer
        Public AveragePPM As Integer
    End Structure

	''' <summary>
	''' Document whose PrintDocument the dialog reads and writes; it is assigned at the end of the
	''' constructor.
	''' </summary>
	Private _Document As ABDocument
	''' <summary>
	''' Print-window corners saved by SaveCurrentData so that RestoreOldData can put them back.
	''' </summary>
	Private _printWindowPt1 As ABPoint
	Private _printWindowPt2 As ABPoint
	''' <summary>
	''' Reset before each preview and set by PreviewWindow_EndPrint when the preview sends output to
	''' a printer.
	''' </summary>
	Private _DocumentPrintedFromPreviewWindow As Boolean
	''' <summary>
	''' Stays False while the constructor and Load fill the controls, so their change events do not
	''' enable Apply.
	''' </summary>
	Private _IsInitialized As Boolean
	''' <summary>
	''' Set only by the check box options, by choosing Extents and by SetPrintArea; Cancel restores
	''' the snapshot only when it is True, and Apply and Print clear it.
	''' </summary>
	Private _IsDirty As Boolean

	''' <summary>
	''' Uses the two-call GetPrinter pattern: the first call learns the buffer size, then an
	''' unmanaged buffer of that size is allocated and filled.
	''' </summary>
	Private Shared Function GetPrinterInfo(ByVal sName As String) As PRINTER_INFO

		Dim hPrinter As IntPtr = IntPtr.Zero
		Dim InfoRequired As Integer
		Dim AddrOfMemoryAllocated As IntPtr = IntPtr.Zero

		InfoRequired = -1 ' initial value
		Dim NoOfBytesAllocated As Integer = -1
		Try

			If Not OpenPrinter(sName, hPrinter, IntPtr.Zero) Then
				Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error)
			End If

			Try

				' With a null buffer and size 0 this call only reports the bytes needed in
				' InfoRequired, so its return value is ignored.
				GetPrinter(hPrinter, 2, IntPtr.Zero, 0, InfoRequired)
				AddrOfMemoryAllocated = Marshal.AllocHGlobal(InfoRequired)
				NoOfBytesAllocated = InfoRequired
				' A failure here becomes an exception from the last Win32 error, which the outer
				' Catch shows to the user.
				If Not GetPrinter(hPrinter, 2, AddrOfMemoryAllocated, NoOfBytesAllocated, InfoRequired) Then
					Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error)
				End If

				' String fields are copied into managed strings here, before the Finally block
				' frees the buffer.
				Return DirectCast(Marshal.PtrToStructure(AddrOfMemoryAllocated, GetType(PRINTER_INFO)), PRINTER_INFO)

			Finally

				' Runs on success and on error alike; an OpenPrinter failure throws before this
				' Try, so no handle is closed in that case.
				ClosePrinter(hPrinter)
				Marshal.FreeHGlobal(AddrOfMemoryAllocated)

			End Try

		Catch ex As Exception When Not (TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException)
			' After an error the function falls through and returns an empty structure with
			' Nothing names, which the caller treats as "no printer info". A missing winspool.drv
			' (or entry point) is not an error here; it goes to the caller.
			MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Function


	''' <summary>
	''' Shows the printer-properties dialog for an open printer handle, owned by the window hwnd.
	''' </summary>
	<DllImport("winspool.drv", SetLastError:=True, EntryPoint:="PrinterProperties", _
	  ExactSpelling:=True, CharSet:=CharSet.Auto, _
	  CallingConvention:=CallingConvention.StdCall)> _
	Private Shared Function PrinterProperties(ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr) As IntPtr
	End Function

	''' <summary>
	''' Opens a printer by its full name with no defaults structure and returns the handle through
	''' hPrinter.
	''' </summary>
	<DllImport("winspool.drv", SetLastError:=True, _
	 EntryPoint:="OpenPrinterW", ExactSpelling:=True, _
	 CharSet:=CharSet.Auto, CallingConvention:=CallingConvention.StdCall)> _
	 Private Shared Function OpenPrinter(ByVal pPrinterName As String, _
	  ByRef hPrinter As IntPtr, _
	  ByVal pDefault As IntPtr _
	 ) As Boolean
	End Function

	<DllImport("winspool.drv", SetLastError:=True, _
	   EntryPoint:="ClosePrinter", ExactSpelling:=True, _
	   CharSet:=CharSet.Auto, CallingConvention:=CallingConvention.StdCall)> _
	 Private Shared Function ClosePrinter(ByVal hPrinter As IntPtr _
	   ) As Boolean
	End Function

	''' <summary>
	''' Fills pPrinter with the record for dwLevel; pcbNeeded receives the number of bytes the
	''' record requires.
	''' </summary>
	<DllImport("winspool.drv", SetLastError:=True, _
	   EntryPoint:="GetPrinterW", ExactSpelling:=True, _
	   CharSet:=CharSet.Auto, CallingConvention:=CallingConvention.StdCall)> _
	 Private Shared Function GetPrinter( _
	  ByVal hPrinter As IntPtr, _
	  ByVal dwLevel As Integer, _
	  ByVal pPrinter As IntPtr, _
	  ByVal cbBuf As Integer, _
	 ByRef pcbNeeded As Integer) As Boolean
	End Function

	Public Sub New(ByVal Document As ABDocument)

		InitializeComponent()

		imlCollate.Images.Add("Collate", My.Resources.Collate)
		imlCollate.Images.Add("NotCollate", My.Resources.Not_Collate)

		' The order of these four images fixes their indices (0 local, 1 local default, 2 network,
		' 3 network default), which the Items.Add call below relies on.
		imlSmall.Images.Add("Local", My.Resources.Printer)
		imlSmall.Images.Add("LocalDefault", My.Resources.PrinterDefault)
		imlSmall.Images.Add("Network", My.Resources.PrinterNetwork)
		imlSmall.Images.Add("NetworkDefault", My.Resources.PrinterNetworkDefault)

		' The labels stay blank until a printer is selected and its information is read.
		lblStatusValue.Text = String.Empty
		lblLocationValue.Text = String.Empty
		lblCommentValue.Text = String.Empty

		'Fill up settings
		With Document.PrintDocument
			txtNumberOfCopies.Value = .PrinterSettings.Copies
			chkCollate.Checked = .PrinterSettings.Collate
			chkPrintDimensions.Checked = .PrintDimensions
			chkPrintText.Checked = .PrintTexts
			chkPrintGrid.Checked = .PrintGrid
			chkPrintDrawingObjects.Checked = .PrintDrawingObjects
			chkPrintTitleBlock.Checked = .PrintTitleBlock
			' PrintData and PrintPlot both True gives All, PrintData alone gives Data only, and
			' PrintData False gives Plot only whatever PrintPlot holds.
			If .PrintData Then
				If .PrintPlot Then
					optPrintAll.Checked = True
				Else
					optPrintDataOnly.Checked = True
				End If
			Else
				optPrintPlotOnly.Checked = True
			End If
			If .PrintInColor Then
				optPrintColor.Checked = True
			Else
				optPrintBW.Checked = True
			End If
			If .PrintExtents Then
				optPrintExtents.Checked = True
			Else
				optPrintWindow.Checked = True
			End If

			For Each PrinterName As String In PrinterSettings.InstalledPrinters
				' GetFileName keeps the text after the last backslash, so "\\server\queue" is
				' shown as "queue" and a local name is shown unchanged.
				Dim ShortPrinterName As String = System.IO.Path.GetFileName(PrinterName)
				Dim Printer As New PrinterSettings
				Printer.PrinterName = PrinterName
				' The key is the full printer name, later read back as the item's Name for
				' OpenPrinter; a "\\" prefix picks the network icons and the default printer adds
				' 1, so a network default printer gets index 3.
				Dim listItem As ListViewItem = Me.lstPrinters.Items.Add(PrinterName, ShortPrinterName, CInt(IIf(PrinterName.StartsWith("\\"), _
																										  IIf(Printer.IsDefaultPrinter, 3, 2), _
																										  IIf(Printer.IsDefaultPrinter, 1, 0))))
				' PushData takes the printer name from this Tag, and the selection handler uses
				' its IsValid when winspool is missing.
				listItem.Tag = Printer

				'Select current printer in List control
				If String.Compare(PrinterName, .PrinterSettings.PrinterName, True) = 0 Then
					listItem.Selected = True
				End If
			Next

		End With

		cboLogo.Visible = False

		_Document = Document
	End Sub

	''' <summary>
	''' Print starts enabled only when exactly one printer is selected. SaveCurrentData takes the
	''' Cancel snapshot before _IsInitialized is set, so later edits are measured against the state
	''' when the dialog opened.
	''' </summary>
	Private Sub frmPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

		'Initialize controls so that changes will not be registered until window has completely finished loading
		btnPrint.Enabled = (lstPrinters.SelectedItems.Count = 1)

		'Load initial settings
		SaveCurrentData()
		_IsInitialized = True
	End Sub

	Private Sub txtNumberOfCopies_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumberOfCopies.ValueChanged
		' Collate only applies to more than one copy, so a value of 1 disables the check box and
		' its picture.
		chkCollate.Enabled = txtNumberOfCopies.Value > 1
		picCollate.Enabled = txtNumberOfCopies.Value > 1
		If _IsInitialized Then btnApply.Enabled = True
	End Sub

	Private Sub chkCollate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCollate.CheckedChanged
		If chkCollate.Checked Then
			' Shows whichever of the two imlCollate images, registered in the constructor, matches
			' the check box.
			picCollate.Image = imlCollate.Images("Collate")
		Else
			picCollate.Image = imlCollate.Images("NotCollate")
		End If
		If _IsInitialized Then btnApply.Enabled = True
	End Sub

	Private Sub chkPrintOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintGrid.CheckedChanged, chkPrintTitleBlock.CheckedChanged, chkPrintDimensions.CheckedChanged, chkPrintText.CheckedChanged, chkPrintDrawingObjects.CheckedChanged
		If _IsInitialized Then btnApply.Enabled = True : _IsDirty = True
	End Sub

	Private Sub optPrintArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrintWindow.CheckedChanged, optPrintExtents.CheckedChanged
		' After Load, choosing Window at once clicks btnPrintWindow so an area can be chosen;
		' choosing Extents only marks the change.
		btnPrintWindow.Enabled = optPrintWindow.Checked
		If _IsInitialized Then
			If optPrintWindow.Checked Then
				btnPrintWindow.PerformClick()
			Else
				btnApply.Enabled = True
				_IsDirty = True
			End If
		End If
	End Sub

	Private Sub optPrintOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrintColor.CheckedChanged, optPrintBW.CheckedChanged
		' Color and black-and-white enable Apply without setting _IsDirty.
		If _IsInitialized Then btnApply.Enabled = True
	End Sub

	Private Sub optPrintWhat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrintAll.CheckedChanged, optPrintDataOnly.CheckedChanged, optPrintPlotOnly.CheckedChanged
		' Data only disables the print-options panel and the print-area group; the other two
		' choices enable them.
		pnlPrintWhat.Enabled = Not (optPrintDataOnly.Checked)
		grpPrintArea.Enabled = Not (optPrintDataOnly.Checked)
		If _IsInitialized Then btnApply.Enabled = True
	End Sub

	Private Sub lstPrinters_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPrinters.MouseDoubleClick
		' Prints with the selected printer through the Print button's handler.
		btnPrint.PerformClick()
	End Sub

	''' <summary>
	''' With exactly one selection, a printer name in the result shows its details and enables
	''' Properties and Print. No selection, several selections or an empty name fall through to the
	''' code at the end, which clears the labels and disables both buttons.
	''' </summary>
	Private Sub lstPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPrinters.SelectedIndexChanged

		If lstPrinters.SelectedItems.Count = 1 Then

			Dim itmSelectedPrinter As ListViewItem = lstPrinters.SelectedItems(0)
			Dim PrinterInfo As PRINTER_INFO
			Try
				' The item's Name is the full printer name stored as its key in the constructor.
				PrinterInfo = GetPrinterInfo(itmSelectedPrinter.Name)
			Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
				' Where winspool.drv is not available the printer is shown without its status,
				' location and comment, and Print stays enabled for a valid printer.
				lblStatusValue.Text = String.Empty
				lblLocationValue.Text = String.Empty
				lblCommentValue.Text = String.Empty
				btnProperties.Enabled = False
				btnPrint.Enabled = CType(itmSelectedPrinter.Tag, PrinterSettings).IsValid
				Return
			End Try

			' An empty name means GetPrinterInfo caught an error and returned the default
			' structure.
			If Not String.IsNullOrEmpty(PrinterInfo.pPrinterName) Then
				lblStatusValue.Text = IIf(PrinterInfo.Status = 0, "Ready", "Offline")
				' Ampersands are doubled so the Label shows them instead of treating them as
				' mnemonic prefixes ("R&D" becomes "R&&D"); Nothing becomes an empty string.
				lblLocationValue.Text = If(PrinterInfo.pLocation, String.Empty).Replace("&", "&&")
				lblCommentValue.Text = If(PrinterInfo.pComment, String.Empty).Replace("&", "&&")

				btnProperties.Enabled = True
				btnPrint.Enabled = True
				Return
			End If
		End If

		lblStatusValue.Text = String.Empty
		lblLocationValue.Text = String.Empty
		lblCommentValue.Text = String.Empty
		btnProperties.Enabled = False
		btnPrint.Enabled = False

		' Apply is enabled here even though Print has just been disabled.
		If _IsInitialized Then btnApply.Enabled = True

	End Sub

	''' <summary>
	''' Opens the selected printer and shows its properties dialog; the handle is closed in Finally
	''' once PrinterProperties returns.
	''' </summary>
	Private Sub btnProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProperties.Click
		Try

			Dim itmSelectedPrinter As ListViewItem = lstPrinters.SelectedItems(0)
			Dim hPrinter As IntPtr = IntPtr.Zero
			If Not OpenPrinter(itmSelectedPrinter.Name, hPrinter, IntPtr.Zero) Then
				Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error)
			End If

			Try

				PrinterProperties(Me.Handle, hPrinter)

			Finally

				ClosePrinter(hPrinter)

			End Try

		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	Private Sub btnPrintWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintWindow.Click
		' Hide rather than Close keeps the form and its control values; hiding ends ShowDialog
		' with the Retry result.
		Me.DialogResult = Windows.Forms.DialogResult.Retry
		Me.Hide()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		' Writes the snapshot back into the document only when a tracked option or the area has
		' changed.
		If _IsDirty Then RestoreOldData()
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
		Try

			' Writes the controls into the document, then takes a new snapshot so that a later
			' Cancel goes back only to this point.
			PushData()
			SaveCurrentData()
			If _IsDirty Then _Document.SetDocumentDirty(False) : _IsDirty = False
			btnApply.Enabled = False

		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
		Try

			' Controls are written to the document before Print; on an exception the message is
			' shown and the form stays open.
			PushData()
			If _IsDirty Then _Document.SetDocumentDirty(False) : _IsDirty = False
			_Document.PrintDocument.Print()
			Me.DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()

		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
		Try

			' The handler tells whether the preview's own print button sent output to a printer;
			' Finally removes it on every path, so repeated previews do not add it twice.
			AddHandler _Document.PrintDocument.EndPrint, AddressOf PreviewWindow_EndPrint
			_DocumentPrintedFromPreviewWindow = False

			PushData()
			Dim pdlg As New PrintPreviewDialog
			pdlg.Document = _Document.PrintDocument
			pdlg.WindowState = FormWindowState.Maximized
			' Mono's preview leaves its own controller in the document; the one before it is put back.
			Dim controller As PrintController = _Document.PrintDocument.PrintController
			pdlg.ShowDialog(Me)
			_Document.PrintDocument.PrintController = controller

			' Only after a real print from the preview does the dialog close with OK, as Print
			' does; otherwise it stays open.
			If _DocumentPrintedFromPreviewWindow Then

				If _IsDirty Then
					_Document.SetDocumentDirty(False)
					_IsDirty = False
				End If
				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()

			End If

		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			RemoveHandler _Document.PrintDocument.EndPrint, AddressOf PreviewWindow_EndPrint
		End Try
	End Sub

	Private Sub PreviewWindow_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
		' EndPrint is raised for preview rendering as well, and PrintAction tells a preview apart
		' from output sent to a printer.
		If e.PrintAction = PrintAction.PrintToPrinter Then _DocumentPrintedFromPreviewWindow = True
	End Sub

	Private Sub SaveCurrentData()
		' The values are read from the document rather than from the controls, so the snapshot
		' matches the last state that was pushed.
		With _Document.PrintDocument
			'Save Current Settings to Load when "Cancel Button" is clicked.
			Me.txtNumberOfCopies.Tag = .PrinterSettings.Copies
			Me.chkCollate.Tag = .PrinterSettings.Collate
			Me.chkPrintDimensions.Tag = .PrintDimensions
			Me.chkPrintText.Tag = .PrintTexts
			Me.chkPrintGrid.Tag = .PrintGrid
			Me.chkPrintDrawingObjects.Tag = .PrintDrawingObjects
			Me.chkPrintTitleBlock.Tag = .PrintTitleBlock
			Me.optPrintColor.Tag = .PrintInColor
			' optPrintDataOnly.Tag holds PrintData and optPrintPlotOnly.Tag holds PrintPlot;
			' RestoreOldData reads them back in the same pairs.
			Me.optPrintDataOnly.Tag = .PrintData
			Me.optPrintPlotOnly.Tag = .PrintPlot
			_printWindowPt1 = .PrintWindow_Point1
			_printWindowPt2 = .PrintWindow_Point2
		End With
	End Sub

	Private Sub RestoreOldData()
		' Writes the snapshot into the document, not into the controls, and clears _IsDirty.
		With _Document.PrintDocument
			.PrinterSettings.Copies = CShort(Me.txtNumberOfCopies.Tag)
			.PrinterSettings.Collate = CBool(Me.chkCollate.Tag)
			.PrintDimensions = CBool(Me.chkPrintDimensions.Tag)
			.PrintTexts = CBool(Me.chkPrintText.Tag)
			.PrintGrid = CBool(Me.chkPrintGrid.Tag)
			.PrintDrawingObjects = CBool(Me.chkPrintDrawingObjects.Tag)
			.PrintTitleBlock = CBool(Me.chkPrintTitleBlock.Tag)
			.PrintInColor = CBool(Me.optPrintColor.Tag)
			.PrintData = CBool(Me.optPrintDataOnly.Tag)
			.PrintPlot = CBool(Me.optPrintPlotOnly.Tag)
			.PrintWindow_Point1 = _printWindowPt1
			.PrintWindow_Point2 = _printWindowPt2
			_IsDirty = False
		End With
	End Sub

	Private Sub PushData()
		With _Document.PrintDocument
			' SelectedItems(0) requires a selected printer; without one this throws, and each
			' caller's Catch shows the message.
			.PrinterSettings.PrinterName = CType(lstPrinters.SelectedItems(0).Tag, PrinterSettings).PrinterName
			.PrinterSettings.Copies = Convert.ToInt16(Me.txtNumberOfCopies.Value)
			.PrinterSettings.Collate = Me.chkCollate.Checked
			.PrintDimensions = Me.chkPrintDimensions.Checked
			.PrintTexts = Me.chkPrintText.Checked
			.PrintGrid = Me.chkPrintGrid.Checked
			.PrintDrawingObjects = Me.chkPrintDrawingObjects.Checked
			.PrintTitleBlock = Me.chkPrintTitleBlock.Checked
			' All sets both flags; Data only gives PrintData True and PrintPlot False; Plot only
			' gives the reverse.
			.PrintData = Me.optPrintAll.Checked OrElse Me.optPrintDataOnly.Checked
			.PrintPlot = Me.optPrintAll.Checked OrElse Me.optPrintPlotOnly.Checked
			.PrintInColor = Me.optPrintColor.Checked
			' Extents clears both corners to Nothing; Window keeps the points stored by
			' SetPrintArea.
			If Me.optPrintExtents.Checked Then
				.PrintWindow_Point1 = Nothing
				.PrintWindow_Point2 = Nothing
			End If
		End With
	End Sub

	Public Sub SetPrintArea(ByVal Point1 As ABPoint, ByVal Point2 As ABPoint)

		' The area is stored, and the dialog marked dirty, only when both points are given.
		If Not Point1 Is Nothing AndAlso Not Point2 Is Nothing Then
			_Document.PrintDocument.PrintWindow_Point1 = Point1
			_Document.PrintDocument.PrintWindow_Point2 = Point2
			_IsDirty = True
			btnApply.Enabled = True
		End If

		' Each radio button is set only when it differs, because a change raises
		' optPrintArea_CheckedChanged.
		If _Document.PrintDocument.PrintExtents Then
			If Not optPrintExtents.Checked Then optPrintExtents.Checked = True
		Else
			If Not optPrintWindow.Checked Then optPrintWindow.Checked = True
		End If

	End Sub

End Class
