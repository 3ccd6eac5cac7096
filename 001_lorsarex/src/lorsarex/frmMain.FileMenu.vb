Imports lorsarex.FontIndex

Namespace lorsarex
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Form-level variable declarations"

#End Region

#Region "mFont methods"
	''' <summary>Prints fonts depending on which font list is active. Also displays a Print Preview dialog.</summary>
	Private Sub PrintFonts()
		Dim oFormPrint As frmPrint = Nothing
		Dim oFCFontList As cFontFamilyCollection = Nothing
		Dim oFontRow As cFontFamily = Nothing
		Dim oLV As BrightIdeasSoftware.ObjectListView = Nothing
		Dim oLVI As BrightIdeasSoftware.OLVListItem = Nothing
		Dim nCurrentIndex As Integer = -1
		Dim bSelected As Boolean = False
		Dim bCheckBoxes As Boolean = False
		Dim nFMIndex As Integer = 0
		Dim sMsg As String = ""
		Dim nSelectionCount As Integer = 0 ''checked font count
		Dim nItemCount As Integer = 0
		Dim nFontGroupRow As Integer = 0
		Dim nBasicToCMMatchCount As Integer = 0
		Dim bSkipPrint As Boolean = False
		Dim bLockFontGroup As Boolean = False
		Dim pHKL As System.IntPtr = Nothing
		Dim oSelectionCounts As cSelectionCounts = Nothing
		Dim oFFL As New cFontFamilyCollection
		Dim nResult As Windows.Forms.DialogResult = DialogResult.None
		Dim oFPL As frmPrintLoader = Nothing

		''get keyboard lang ID
		pHKL = ctlTabKeyboard.pHKL

		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				''get selected fonts
				oFCFontList = oInstalledFonts.pFontList
				''get listview that shows installed fonts
				oLV = ctlInstalledFonts.ctlFLV.lv
				''get checkbox setting
				bCheckBoxes = ctlInstalledFonts.ctlFLV.pUseCheckboxes
				ctlInstalledFonts.mRefreshSelectionCounts()
				oSelectionCounts = ctlInstalledFonts.pSelectionCounts
				nSelectionCount = ctlInstalledFonts.ctlFLV.pSelectionCount

			Case eFontListSelection.UninstalledFonts
				''get selected fonts
				oFCFontList = oEnumFontFolder.pFontList
				oLV = ctlFontFiles.ctlFLV.lv
				''get checkbox setting
				bCheckBoxes = ctlFontFiles.ctlFLV.pUseCheckboxes
				ctlFontFiles.mRefreshSelectionCounts()
				oSelectionCounts = ctlFontFiles.pSelectionCounts
				nSelectionCount = ctlFontFiles.ctlFLV.pSelectionCount

			Case eFontListSelection.FontGroups
				''get selected fonts
				oFCFontList = oEnumFontGroup.pFontList
				oLV = ctlFontGroups.ctlFLV.lv
				''get checkbox setting
				bCheckBoxes = ctlFontGroups.ctlFLV.pUseCheckboxes
				ctlFontGroups.mRefreshSelectionCounts()
				oSelectionCounts = ctlFontGroups.pSelectionCounts
				nSelectionCount = ctlFontGroups.ctlFLV.pSelectionCount

			Case eFontListSelection.FontSearch
				oFCFontList = oEnumFontSearch.pFontList
				oLV = ctlFontSearch.ctlFLV.lv
				bCheckBoxes = ctlFontSearch.ctlFLV.pUseCheckboxes
				ctlFontSearch.mRefreshSelectionCounts()
				oSelectionCounts = ctlFontSearch.SelectionCounts
				nSelectionCount = ctlFontSearch.ctlFLV.pSelectionCount

		End Select

		' If mnActiveFontList matches none of the four lists, both stay Nothing and nothing is
		' printed. oSelectionCounts is set in the same branches, so it is not Nothing below.
		If IsNothing(oFCFontList) Or IsNothing(oLV) Then Exit Sub

		''if no font selected, display message to users and exit
		If oSelectionCounts.nTotalSelected = 0 Then
			sMsg = "Please select one or more fonts to print."
			TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "No fonts are selected.", sMsg, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)
			Exit Sub
		End If

		''make sure current printer is valid
		If oGlobal.PrinterSettings.IsValid Then

			' Only letter or A4 paper is accepted, as the message below states.
			If lorsarex.bralerel.printing.printing.IsValidPaperSize() = False Then
				sMsg = oGlobal.PrinterSettings.PrinterName & vbCrLf & vbCrLf
				sMsg &= "Please make sure your printer is set to use either letter or A4 sized paper."
				TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "There is a printer problem.", sMsg, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)
			Else
				Me.Cursor = Cursors.WaitCursor
				Application.DoEvents()

				SelectNoFonts()

				If oPFC Is Nothing Then oPFC = New System.Drawing.Text.PrivateFontCollection

				''loop thru ListView and build array of selected fonts
				For Each oLVI In oLV.Items

					bSkipPrint = False

					If bCheckBoxes Then
						' With checkboxes on, a highlighted row counts only when nothing is
						' checked. For example, 3 checked rows plus 1 highlighted unchecked row
						' print 3 fonts, while 0 checked rows and 2 highlighted rows print 2.
						bSelected = oLVI.Checked Or (oLVI.Selected And (nSelectionCount = 0))
					Else
						bSelected = oLVI.Selected
					End If

					If bSelected Then
						''get font index
						nFMIndex = modObjectListView.GetFontFamilyListIndex(oLVI)
						' The index into oFCFontList is taken from the row itself, not from the
						' row's position in oLV.
						oFontRow = oFCFontList.Item(nFMIndex)
						oFFL.Add(oFontRow)
					End If
				Next oLVI
				oFontRow = Nothing
				oLVI = Nothing
				Me.Cursor = Cursors.Default

				' We do not load the fonts here, as the PrintPreviewDialog's PrintPreviewPage object calls mSetupFontResources as needed.
				' This helps to prevent out-of-memory error when too many fonts are being loaded at once.
				oFPL = New frmPrintLoader(oFFL)
				nResult = oFPL.ShowDialog()
				' Only OK from the loader continues to the print form. Any other result skips
				' printing but still runs the cleanup and refresh below.
				If nResult = DialogResult.OK Then
					oFormPrint = New frmPrint(mnActiveFontList, pHKL, oFFL)
					modUtility.CenterFormToParent(Me, oFormPrint)
					oFormPrint.ShowDialog()

					''this is done so that app does not use as much memory
					oFormPrint.Dispose()
				End If
				oFormPrint = Nothing
				oFPL.Dispose()
				oFPL = Nothing
				' Clears the default instance of frmPrintLoader, so the next access to
				' My.Forms.frmPrintLoader creates a new form.
				My.Forms.frmPrintLoader = Nothing

				If bDisposePFC Then
					oPFC.Dispose()
					oPFC = Nothing
				End If
				''refresh the currently visible font (since this calls the selecting function)
				RefreshFontViews(moFontSelectionArray(mnActiveFontList), True, True, eFontListSelection.None)

			End If
		Else
			sMsg = oGlobal.PrinterSettings.PrinterName & vbCrLf & vbCrLf
			sMsg &= "Printer's Apprentice could not access the settings for this printer. Please make sure the printer "
			sMsg &= "is turned on and connected to your computer or network."
			TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "There is a printer problem.", sMsg, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)
		End If

	End Sub

	Private Sub RefreshInstalledFonts()
		Dim oLogger As cLogger = Nothing
		Dim sLogFile As String = ""

		Me.Cursor = Cursors.WaitCursor

		''set log name, create logger
		sLogFile = "log_refresh_installed.txt"
		' This uses the same log file name as the installed-fonts branch of RefreshFonts.
		oLogger = New cLogger(sLogFile, True, True, "Refresh fonts")

		''clear font comparison lists
		ctlTabCompareFonts.mClearFontCompareList()
		ctlTabCompareSelected.mClearFontCompareList()

		''Cleans, rebuilds, displays font list
		ctlInstalledFonts.pLogger = oLogger
		ctlInstalledFonts.ReadMode = FontReadMode.Refresh
		ctlInstalledFonts.ReadFonts()

		oLogger.WriteLine("Finished refreshing Installed Fonts tab", False)
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub RefreshFonts()
		''show font files in selected folder and subfolder
		Dim oLogger As cLogger = Nothing
		Dim sLogFile As String = ""

		Select Case mnActiveFontList
			' Installed fonts refresh with the AppStarting cursor and leave the form enabled. The
			' other lists disable the form until the refresh ends.
			Case eFontListSelection.InstalledFonts
				''set log name, create logger
				sLogFile = "log_refresh_installed.txt"
				oLogger = New cLogger(sLogFile, True, True, "Refresh fonts")
				Me.Cursor = Cursors.AppStarting
			Case eFontListSelection.UninstalledFonts
				sLogFile = "log_refresh_uninstalled.txt"
				oLogger = New cLogger(sLogFile, True, True, "Refresh fonts")
				Me.Cursor = Cursors.WaitCursor
				EnableForm(False)
			Case eFontListSelection.FontGroups
				sLogFile = "log_refresh_fontgroups.txt"
				oLogger = New cLogger(sLogFile, True, True, "Refresh fonts")
				Me.Cursor = Cursors.WaitCursor
				EnableForm(False)
			Case eFontListSelection.FontSearch
				sLogFile = "log_refresh_fontsearch.txt"
				oLogger = New cLogger(sLogFile, True, True, "Refresh fonts")
				Me.Cursor = Cursors.WaitCursor
				EnableForm(False)
		End Select

		''clear font comparison lists
		ctlTabCompareFonts.mClearFontCompareList()
		ctlTabCompareSelected.mClearFontCompareList()

		' oLogger is set in the first Select for these same four cases, so every branch here has a
		' logger. If the value matches no case, neither Select does anything.
		Select Case mnActiveFontList
			Case eFontListSelection.UninstalledFonts
				''Cleans, rebuilds, displays font list
				ctlFontFiles.ReadFontFolder()
				oLogger.WriteLine("Finished refreshing Font Files tab", False)
				oLogger.CloseLog()

			Case eFontListSelection.InstalledFonts
				''Cleans, rebuilds, displays font list
				ctlInstalledFonts.pLogger = oLogger
				ctlInstalledFonts.ReadMode = FontReadMode.Refresh
				ctlInstalledFonts.ReadFonts()
				oLogger.WriteLine("Finished refreshing Installed Fonts tab", False)

			Case eFontListSelection.FontGroups
				ctlFontGroups.ReadFontFolder()
				oLogger.WriteLine("Finished refreshing Font Groups tab", False)
				oLogger.CloseLog()

			Case eFontListSelection.FontSearch
				ctlFontSearch.mRefreshSearch()
				oLogger.WriteLine("Finished refreshing Search tab", False)
				oLogger.CloseLog()
		End Select

		''refresh compare fonts tab
		ctlTabCompareFonts.mRefreshFontDisplay()
		ctlTabCompareSelected.mRefreshFontDisplay()

		' The installed-fonts refresh never disabled the form, so only the other lists re-enable
		' it here.
		If mnActiveFontList <> eFontListSelection.InstalledFonts Then EnableForm(True)
		Me.Cursor = Cursors.Default

	End Sub

	Private Sub SelectFontsInListBoxByVendorMenuHandler()
		''Selects fonts in listbox with the same vendor name as the selected font
		_BatchSelectingFonts = True
		Dim sVendor As String

		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				' Requires a selected font in the active list, because SelectedFont.pFontIndexRow
				' is read without a check.
				sVendor = ctlInstalledFonts.SelectedFont.pFontIndexRow.Vendor
				ctlInstalledFonts.mSelectFontsByVendorName(sVendor)
				ctlInstalledFonts.mUpdateStatusBar()
			Case eFontListSelection.UninstalledFonts
				sVendor = ctlFontFiles.pSelectedFont.pFontIndexRow.Vendor
				ctlFontFiles.mSelectFontsByVendorName(sVendor)
				ctlFontFiles.mUpdateStatusBar()
			Case eFontListSelection.FontGroups
				sVendor = ctlFontGroups.pSelectedFont.pFontIndexRow.Vendor
				ctlFontGroups.mSelectFontsByVendorName(sVendor)
				ctlFontGroups.mUpdateStatusBar()
			Case eFontListSelection.FontSearch
				sVendor = ctlFontSearch.SelectedFont.pFontIndexRow.Vendor
				ctlFontSearch.mSelectFontsByVendorName(sVendor)
				ctlFontSearch.mUpdateStatusBar()
		End Select
		_BatchSelectingFonts = False
	End Sub

	Private Sub SelectFontsInListBoxByNameMenuHandler()
		''Selects fonts in listbox with the same name as the selected font
		_BatchSelectingFonts = True
		Dim sName As String

		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				' Selection by name reuses mSelectFontsByAttribute, with the face name as the
				' attribute.
				sName = ctlInstalledFonts.SelectedFont.sFaceName
				ctlInstalledFonts.mSelectFontsByAttribute(sName)
				ctlInstalledFonts.mUpdateStatusBar()
			Case eFontListSelection.UninstalledFonts
				sName = ctlFontFiles.pSelectedFont.sFaceName
				ctlFontFiles.mSelectFontsByAttribute(sName)
				ctlFontFiles.mUpdateStatusBar()
			Case eFontListSelection.FontGroups
				sName = ctlFontGroups.pSelectedFont.sFaceName
				ctlFontGroups.mSelectFontsByAttribute(sName)
				ctlFontGroups.mUpdateStatusBar()
			Case eFontListSelection.FontSearch
				sName = ctlFontSearch.SelectedFont.sFaceName
				ctlFontSearch.mSelectFontsByAttribute(sName)
				ctlFontSearch.mUpdateStatusBar()
		End Select
		_BatchSelectingFonts = False
	End Sub

	Private Sub SelectFontsInListBoxMenuHandler(ByVal pAttribute As String)
		''Selects fonts in listbox
		Dim sStatus As String = ""

		_BatchSelectingFonts = True
		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				' The control's own mass-selecting flag is set only around its selection and
				' status bar update, inside the span of the form-level flag.
				ctlInstalledFonts.IsMassSelecting = True
				ctlInstalledFonts.mSelectFontsByAttribute(pAttribute)
				ctlInstalledFonts.mUpdateStatusBar()
				ctlInstalledFonts.IsMassSelecting = False
			Case eFontListSelection.UninstalledFonts
				ctlFontFiles.pIsMassSelecting = True
				ctlFontFiles.mSelectFontsByAttribute(pAttribute)
				ctlFontFiles.mUpdateStatusBar()
				ctlFontFiles.pIsMassSelecting = False
			Case eFontListSelection.FontGroups
				ctlFontGroups.pIsMassSelecting = True
				ctlFontGroups.mSelectFontsByAttribute(pAttribute)
				ctlFontGroups.mUpdateStatusBar()
				ctlFontGroups.pIsMassSelecting = False
			Case eFontListSelection.FontSearch
				ctlFontSearch.pIsMassSelecting = True
				ctlFontSearch.mSelectFontsByAttribute(pAttribute)
				ctlFontSearch.mUpdateStatusBar()
				ctlFontSearch.pIsMassSelecting = False
		End Select
		_BatchSelectingFonts = False
	End Sub


#End Region 'mFont methods

#Region "Form methods"
	Public Sub EnableForm(ByVal pEnabled As Boolean)
		ctlFontFiles.Enabled = pEnabled
		ctlInstalledFonts.Enabled = pEnabled
		ctlFontGroups.Enabled = pEnabled
		MainMenuStrip.Enabled = pEnabled
		ToolStrip1.Enabled = pEnabled
		tabFonts.Enabled = pEnabled
		tabMain.Enabled = pEnabled
	End Sub

	Private Sub SetInitialPropertySheetLocations()
		Dim bVisible As Boolean = True ''toggle on property sheet
		Dim nPos As Integer = 0 ''splitter position

		''lay out property grid panels at bottom of screen
		''this sub runs after the form has been loaded and resized, so the heights should be set correctly at
		''this point. All the splitters take a bit of time to set the initial splitter locations.

		''move property sheet for installed fonts tab
		''doesn't work correctly if this is executed before the form is loaded
		bVisible = oGlobal.Settings.GetBool(SettingKey.installedPropertySheetVisible, True)
		nPos = oGlobal.Settings.GetInt(SettingKey.installedSplitterPos)
		If nPos <= 0 Then
			' With no saved position, the splitter sits 150 pixels above the bottom. A 600-pixel
			' container gives 450. If the container is 150 pixels or shorter, the distance falls
			' back to 150. A saved positive position is not applied here.
			nPos = ctlInstalledFonts.SplitContainer.Height - 150
			If nPos <= 0 Then
				ctlInstalledFonts.SplitContainer.SplitterDistance = 150
			Else
				ctlInstalledFonts.SplitContainer.SplitterDistance = nPos
			End If
		End If

		bVisible = oGlobal.Settings.GetBool(SettingKey.fontfilesPropertySheetVisible, True)
		nPos = oGlobal.Settings.GetInt(SettingKey.fontfilesSplitterBottomPos)
		If nPos <= 0 Then
			' Same rule as above, for the bottom splitter of the Font Files tab.
			nPos = Me.ctlFontFiles.spcBottom.Height - 150
			If nPos <= 0 Then
				Me.ctlFontFiles.spcBottom.SplitterDistance = 150
			Else
				Me.ctlFontFiles.spcBottom.SplitterDistance = nPos
			End If
		End If
	End Sub

#End Region 'Form methods

#Region "eMenu actions"
	Private Sub PrintAllFontsInFolder()
		Dim sMsg As String = Nothing
		Dim sTabText As String = Nothing
		''Prints all fonts without regard to checkboxes or selected fonts.
		''can print by folder or ListView
		Dim oPathList As New ArrayList
		Dim sPath As String = Nothing ''print all fonts in selected folder if in Uninstalled Font Files tab
		Dim oDir As New cDirectory
		Dim nTotalNumber As Integer = 0 ''total number of fonts to print
		Dim bPrintNow As Boolean = False
		Dim bIncludeSubfolders As Boolean = False
		Dim oPFL As New cFontFamilyCollection

		''set path info if fonts are being printed by folder
		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				''nothing needed here
			Case eFontListSelection.UninstalledFonts
				''print folder items inside of currently selected folder
				sPath = ctlFontFiles.pCurrentPath
				' Requires pCurrentPath to be non-Nothing, because its Length is read directly.
				If sPath.Length = 0 Then
					sMsg = "Please select a drive or folder in the ""Font Files"" tab."
				End If
				' Device readiness is checked only for a non-empty path.
				If sPath.Length > 0 Then
					If cDirectory.IsDeviceReady(sPath) = False Then
						sMsg = sPath & vbCrLf & vbCrLf & "Path not available."
					End If
				End If
			Case eFontListSelection.FontGroups
				''print folder items inside of currently selected folder
				sPath = ctlFontGroups.pCurrentPath
				If sPath.Length = 0 Then
					sMsg = "Please select a drive or folder in the ""Font Groups"" tab."
				End If
				If sPath.Length > 0 Then
					If cDirectory.IsDeviceReady(sPath) = False Then
						sMsg = sPath & vbCrLf & vbCrLf & "Path not available."
					End If
				End If

			Case eFontListSelection.FontSearch
		End Select

		' sMsg starts as Nothing, so any message set above stops the print.
		If IsNothing(sMsg) = False Then
			TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "No fonts are selected.", sMsg, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)
			Exit Sub
		End If

		' The Font Files and Font Groups lists are not counted here. Their fonts are taken from
		' the folder list further down, and counted in PrintAllFontsShowPrintDialog once read.
		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				nTotalNumber = ctlInstalledFonts.ctlFLV.lv.Items.Count
				If nTotalNumber = 0 Then
					sMsg = "There are no fonts in the Installed Fonts tab to print!"
				End If
			Case eFontListSelection.UninstalledFonts
			Case eFontListSelection.FontGroups
			Case eFontListSelection.FontSearch
				nTotalNumber = ctlFontSearch.ctlFLV.lv.Items.Count
				If nTotalNumber = 0 Then
					sMsg = "There are no fonts in the Search tab to print!"
				End If
		End Select

		If IsNothing(sMsg) = False Then
			TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "No fonts are selected.", sMsg, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)
			Exit Sub
		End If

		''make sure none are selected
		SelectNoFonts()

		If oPFC Is Nothing Then oPFC = New System.Drawing.Text.PrivateFontCollection

		Select Case mnActiveFontList
			' Installed and Search lists are printed in full at once, with no re-read.
			Case eFontListSelection.InstalledFonts
				bIncludeSubfolders = False
				oPFL = oInstalledFonts.pFontList
				bPrintNow = True

			Case eFontListSelection.UninstalledFonts
				bIncludeSubfolders = ctlFontFiles.pIncludeSubfoldersChecked
				''included subfolders checkbox may be unchecked here, so set it to 
				''be checked for this operation.
				If bIncludeSubfolders Then
					oPFL = oEnumFontFolder.pFontList
					bPrintNow = True
				Else
					AddHandler ctlFontFiles.eFinishedReadingFonts, AddressOf PrintAllFontsReadFontsFinished
					' The handler is attached before the checkbox changes, so it is already in
					' place when the re-read raises eFinishedReadingFonts.
					ctlFontFiles.pIncludeSubfoldersChecked = True
					bPrintNow = False
				End If

			Case eFontListSelection.FontGroups
				bIncludeSubfolders = ctlFontGroups.pIncludeSubfoldersChecked
				''included subfolders checkbox may be unchecked here, so set it to 
				''be checked for this operation.
				If bIncludeSubfolders Then
					oPFL = oEnumFontGroup.pFontList
					bPrintNow = True
				Else
					AddHandler ctlFontGroups.eFinishedReadingFonts, AddressOf PrintAllFontsReadFontsFinished
					ctlFontGroups.pIncludeSubfoldersChecked = True
					bPrintNow = False
				End If

			Case eFontListSelection.FontSearch
				bIncludeSubfolders = False
				oPFL = oEnumFontSearch.pFontList

				bPrintNow = True
		End Select

		' With bPrintNow False, printing waits for eFinishedReadingFonts and
		' PrintAllFontsReadFontsFinished.
		If bPrintNow = False Then Exit Sub

		PrintAllFontsShowPrintDialog(oPFL)

	End Sub

	Public Sub PrintAllFontsReadFontsFinished()
		Dim oPFL As New cFontFamilyCollection
		Dim bCancel As Boolean = False

		Select Case mnActiveFontList
			Case eFontListSelection.UninstalledFonts
				' If the progress form was cancelled, nothing is printed, but the handler is still
				' removed below.
				bCancel = ctlFontFiles.pProgressFormCancelClicked
				oPFL = oEnumFontFolder.pFontList
				' The handler is removed on the first finish, so one print request prints at most
				' once. Later reads of this folder do not open the print dialog again.
				RemoveHandler ctlFontFiles.eFinishedReadingFonts, AddressOf PrintAllFontsReadFontsFinished
			Case eFontListSelection.FontGroups
				bCancel = ctlFontGroups.pProgressFormCancelClicked
				oPFL = oEnumFontGroup.pFontList
				RemoveHandler ctlFontGroups.eFinishedReadingFonts, AddressOf PrintAllFontsReadFontsFinished
		End Select

		If bCancel = False Then
			PrintAllFontsShowPrintDialog(oPFL)
		End If

	End Sub

	Public Sub PrintAllFontsShowPrintDialog(ByVal pList As cFontFamilyCollection)
		Dim oFormPrint As frmPrint = Nothing
		Dim nResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
		Dim oFPL As frmPrintLoader = Nothing
		Dim oPFL As New cFontFamilyCollection
		Dim pHKL As System.IntPtr = Nothing

		pHKL = ctlTabKeyboard.pHKL

		' Add the fonts to a new list, rather than passing the pList object itself which would
		' cause the list object in the EFN to be cleared when this one gets cleared. We want to 
		' preserve the list in the EFN for other uses.
		For Each item As cFontFamily In pList
			oPFL.Add(item)
		Next item

		If oPFL.Count = 0 Then
			TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "No fonts are selected.", "There are no fonts in this folder to print!", "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)
		Else
			oFPL = New frmPrintLoader(oPFL)
			nResult = oFPL.ShowDialog()
		End If
		If nResult = DialogResult.OK Then
			oFormPrint = New frmPrint(mnActiveFontList, pHKL, oPFL)
			modUtility.CenterFormToParent(Me, oFormPrint)
			oFormPrint.ShowDialog()

			''this is done so that app does not use as much memory
			oFormPrint.Dispose()
			oFormPrint = Nothing

		End If

		' oPFC may already be Nothing here, so it is checked before Dispose.
		If bDisposePFC AndAlso Not IsNothing(oPFC) Then
			oPFC.Dispose()
			oPFC = Nothing
		End If

		''refresh the currently visible font (since this calls the selecting function)
		RefreshFontViews(moFontSelectionArray(mnActiveFontList), True, True, eFontListSelection.None)
	End Sub

	Private Sub PrinterSetup()
		Dim oDlg As New PrintDialog

		oDlg.AllowCurrentPage = False
		oDlg.AllowPrintToFile = False
		oDlg.AllowSelection = False
		oDlg.AllowSomePages = False
		oDlg.ShowHelp = False

		' On 64-bit systems the newer style of print dialog is used.
		If oGlobal.CpuIs64Bit Then oDlg.UseEXDialog = True

		oDlg.PrinterSettings = oGlobal.PrinterSettings

		Dim nResult As System.Windows.Forms.DialogResult = oDlg.ShowDialog()

		If nResult = Windows.Forms.DialogResult.OK Then
			' Printer settings change only on OK. Cancel keeps the previous printer.
			oGlobal.PrinterSettings = oDlg.PrinterSettings
			' Printer availability is checked again after the settings change.
			CheckForPrinters(Me)
		End If
		oDlg.Dispose()
		oDlg = Nothing
	End Sub

#End Region ' eMenu actions

#Region "Configuration variables and methods"
	Public Sub CopyMenuHandler()
		Dim oActivePage As TabPage = tabMain.SelectedTab
		Dim sFontFullName As String = ""
		Dim sClipboardText As String = ""
		Dim sRichText As String = ""
		Dim sTemplateHTML As String = ""
		Dim oFontRow As cFontFamily = Nothing

		''HTML clipboard item text 
		Dim oClipboardHtml As Object ''only data is allowed with this object
		Dim oData As New DataObject
		Dim oCtl As Control = Nothing
		Dim oTextBox As TextBox = Nothing
		Dim oCB As ComboBox = Nothing

		' For the Search list oFontRow stays Nothing, so only selected text can be copied from
		' there.
		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				oFontRow = ctlInstalledFonts.SelectedFont
			Case eFontListSelection.UninstalledFonts
				oFontRow = ctlFontFiles.pSelectedFont
			Case eFontListSelection.FontGroups
				oFontRow = ctlFontGroups.pSelectedFont
		End Select

		oCtl = Me.ActiveControl

		''if an edit textbox is active, then simply copy the selected text to the clipboard.
		If oCtl Is Nothing = False Then
			' Text selected in a TextBox or ComboBox inside the active UserControl takes priority
			' over a font sample. An empty selection falls through to copying the sample.
			If TypeOf oCtl Is UserControl Then
				sClipboardText = ""
				oCtl = DirectCast(oCtl, UserControl).ActiveControl
				Select Case True
					Case TypeOf oCtl Is TextBox
						oTextBox = DirectCast(oCtl, TextBox)
						If oTextBox.Text.Length > 0 AndAlso oTextBox.SelectedText.Length > 0 Then
							sClipboardText = oTextBox.SelectedText
						End If
					Case TypeOf oCtl Is ComboBox
						oCB = DirectCast(oCtl, ComboBox)
						If oCB.Text.Length > 0 AndAlso oCB.SelectedText.Length > 0 Then
							sClipboardText = oCB.SelectedText
						End If
				End Select
				If sClipboardText.Length > 0 Then
					Clipboard.SetText(sClipboardText)
					Exit Sub
				End If
			End If
		End If

		''if no font is highlighted, then exit the sub
		''Example: empty Installed Fonts tab
		If oFontRow Is Nothing Then Exit Sub

		sFontFullName = oFontRow.pFullName

		''set template string for html
		''text color and backcolor are not set up in this template,
		''so that the pasted text is compatible with whatever background
		''the pasted text will reside on. If the text has a white 
		''background then it will take black text from the control.
		''If your app has a black background, then add some color properties
		''to the font or paragraph tags.
		sTemplateHTML = "<html><body><span style='font-family:@font'>@text</span></body></html>"

		' Tabs are matched by their caption text, compared in lower case. A caption that no longer
		' matches TabNameStrings falls through and copies empty text.
		Select Case oActivePage.Text.ToLower
			Case TabNameStrings.TAB_SINGLE.ToLower
				sClipboardText = ctlTabSingleChar.pCharString
				sRichText = modUtility.MakeRtfFragment(sFontFullName, sClipboardText, oFontRow)

			Case TabNameStrings.TAB_MULTI.ToLower
				sClipboardText = ctlTabMultiChar.pSelectedCharString
				sRichText = modUtility.MakeRtfFragment(sFontFullName, sClipboardText, oFontRow)

			Case TabNameStrings.TAB_TEXT.ToLower
				sClipboardText = ctlTabText.pClipboardText
				sRichText = modUtility.MakeRtfFragment(sFontFullName, sClipboardText, oFontRow)

			Case TabNameStrings.TAB_KEYBOARD.ToLower
				''assumes that font ListView has a font selected
				Dim oBMP As System.Drawing.Bitmap = ctlTabKeyboard.ctlKeyboard.pBitmap
				Clipboard.SetImage(oBMP)
				oBMP.Dispose()
				oBMP = Nothing
				Exit Sub

			' Font info copies plain text and RTF only, with no HTML.
			Case TabNameStrings.TAB_FONTINFO.ToLower
				sRichText = ctlTabFontInfo.rtfInfo.Rtf
				sClipboardText = ctlTabFontInfo.rtfInfo.Text

				oData.SetData(DataFormats.Text, sClipboardText)
				oData.SetData(DataFormats.Rtf, sRichText)
				Clipboard.SetDataObject(oData)
				Exit Sub
		End Select

		sTemplateHTML = sTemplateHTML.Replace("@font", sFontFullName)
		' @text is replaced last, so sample text that contains "@font" is left as typed.
		sTemplateHTML = sTemplateHTML.Replace("@text", sClipboardText)

		''use modUtility method to make html fragment
		oClipboardHtml = modUtility.MakeClipboardHtmlFragment(sTemplateHTML)

		' autoConvert is True, so other text formats can be derived from the Unicode text.
		oData.SetData(DataFormats.UnicodeText, True, sClipboardText)
		oData.SetData(DataFormats.Html, True, Convert.ToString(oClipboardHtml))
		Clipboard.SetDataObject(oData)
	End Sub
#End Region

#Region "eMenu handlers for file handling"

	Private Sub SaveSettings()
		' The tab order is saved together with the selected index. RestoreSettings applies the
		' order before the index.
		Dim sTabOrder As String = GetTabOrderString()

		SettingsUtility.SaveWindowLocation(Me, SettingKey.MainWindowPlacement, SettingKey.MainWindowState)

		oGlobal.Settings.SetValue(SettingKey.TabOrder, sTabOrder)
		oGlobal.Settings.SetValue(SettingKey.SelectedTab, tabMain.SelectedIndex)

		''font lists
		ctlInstalledFonts.mSaveSettings()
		ctlFontGroups.mSaveSettings()
		ctlFontFiles.mSaveSettings()
		ctlFontSearch.mSaveSettings()

		''left panel
		oGlobal.Settings.SetValue(SettingKey.leftPanelWidth, pnlLeft.Width)

		ctlTabSingleChar.mSaveSettings()
		ctlTabMultiChar.mSaveSettings()
		ctlTabText.mSaveSettings()

		''Tab Compare
		ctlTabCompareFonts.mSaveSettings()

		''tab Compare Selected
		ctlTabCompareSelected.mSaveSettings()

	End Sub

	Private Sub RestoreSettings()
		SettingsUtility.RestoreWindowLocation(Me, SettingKey.MainWindowPlacement, SettingKey.MainWindowState)
		RestoreTabOrder()
		' Tab order is restored first, so the saved index points at the same tab it did when
		' saved.
		tabMain.SelectedIndex = oGlobal.Settings.GetInt(SettingKey.SelectedTab)


		''font lists
		ctlInstalledFonts.mRestoreSettings()
		ctlFontFiles.mRestoreSettings()
		ctlFontGroups.mRestoreSettings()
		ctlFontSearch.mRestoreSettings()

		''left panel
		pnlLeft.Width = oGlobal.Settings.GetInt(SettingKey.leftPanelWidth)
	End Sub

	Private Sub RestoreFontviewSettings()
		ctlTabSingleChar.mRestoreSettings()
		ctlTabMultiChar.mRestoreSettings()
		ctlTabText.mRestoreSettings()

		''Tab Compare
		ctlTabCompareFonts.mRestoreSettings()

		''tab Compare Selected
		ctlTabCompareSelected.mRestoreSettings()

		ctlTabKeyboard.mRestoreSettings()
		ctlTabFontInfo.mRestoreSettings()
	End Sub


#End Region ' Configuration variables and methods

#Region "eMenu handlers for File and Edit menu"
#Region "File menu handlers"
	Private Sub mnuFilePrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click, ctlFontFiles.emnuPrint_Click, ctlInstalledFonts.emnuPrint_Click, ctlFontGroups.emnuPrint_Click, ctlFontSearch.emnuPrint_Click
		' Pending window messages are processed first, so the menu is repainted away before the
		' work begins.
		Application.DoEvents()
		''Prints fonts depending on which font list is active
		PrintFonts()
		' Printer availability is checked again after each print attempt.
		CheckForPrinters(Me)
	End Sub

	Private Sub mnuFilePrintAllFontsInFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilePrintAllFontsInFolder.Click
		Application.DoEvents()
		''Prints fonts depending on which font list is active
		PrintAllFontsInFolder()
	End Sub

	Private Sub mnuFilePrinterSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilePrinterSetup.Click
		Application.DoEvents()
		PrinterSetup()
	End Sub

	Private Sub mnuFileUninstallFonts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileUninstallFonts.Click, ctlFontFiles.emnuUninstall_Click, ctlInstalledFonts.emnuUninstall_Click, ctlFontGroups.emnuUninstall_Click, ctlFontSearch.emnuUninstall_Click
		Application.DoEvents()
		UninstallFonts()
	End Sub

	Private Sub mnuFileInstallFonts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileInstallFonts.Click, ctlFontFiles.emnuInstall_Click, ctlFontGroups.emnuInstall_Click, ctlFontSearch.emnuInstall_Click
		Application.DoEvents()
		InstallFonts()
	End Sub

	Private Sub mnuFileSaveFontListTS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileSaveFontListTS.Click
		Dim lv As ListView = Nothing
		Dim sPath As String = ""
		Dim sSubPath As String = ""
		Dim oPFL As cFontFamilyCollection = Nothing
		''write list of loaded fonts to disk
		''only fonts visible in LV
		''if filter is on, then only write those fonts shown on screen

		Application.DoEvents()

		Select Case mnActiveFontList
			Case eFontListSelection.InstalledFonts
				lv = ctlInstalledFonts.ctlFLV.lv
				oPFL = ctlInstalledFonts.EnumFonts.pFontList
				sPath = ""
				sSubPath = ""
			Case eFontListSelection.UninstalledFonts
				lv = ctlFontFiles.ctlFLV.lv
				sPath = ctlFontFiles.pCurrentPath
				oPFL = ctlFontFiles.EnumFontFolder.pFontList
				sSubPath = ""
			Case eFontListSelection.FontGroups
				lv = ctlFontGroups.ctlFLV.lv
				sPath = ctlFontGroups.pCurrentPath
				oPFL = ctlFontGroups.EnumFontFolder.pFontList
				sSubPath = ctlFontGroups.pCurrentShortPath
			Case eFontListSelection.FontSearch
				lv = ctlFontSearch.ctlFLV.lv
				oPFL = ctlFontSearch.EnumFontFolder.pFontList
				sPath = ""
				sSubPath = ""
		End Select

		' sPath is empty for Installed and Search lists. sSubPath is set only for Font Groups.
		SaveFontListToFile(Me, mnActiveFontList, oPFL, lv, sPath, sSubPath)
	End Sub

	Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
		Application.DoEvents()
		Close()
	End Sub

	Private Sub mnuFileProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileProperties.Click, ctlFontFiles.emnuProperties_Click, ctlInstalledFonts.emnuProperties_Click, ctlFontGroups.emnuProperties_Click, ctlFontSearch.emnuProperties_Click
		Application.DoEvents()
		''Shows the font style and version info
		ShowFontProperties()
	End Sub
#End Region ' File menu handlers

#Region "Edit menu handlers"
	Private Sub mnuEditCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click
		CopyMenuHandler()
	End Sub

#End Region ' Edit menu handlers

#End Region ' eMenu handlers for File and Edit menu


End Class
End Namespace
