' Handles the list side of the font-file pane. It loads enumerated font families into the list
' view and privately loads or unloads the current font with GDI. It also marks rows as installed
' or uninstalled, deletes font files from disk and saves or restores the pane's layout.
' _EnumFontFolder.pFontList holds the data, and each row links back to its family by its position
' in that list, read through GetFontFamilyListIndex or pFontListIndex. nListViewIndex stores the
' reverse link. _FontCount and _SelectionCount hold the figures that mUpdateStatusBar shows on the
' host frmMain.
Namespace lorsarex
Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Loads the selected font into GDI for this process only (FR_PRIVATE), without a system-wide
    ''' install, and re-enumerates just that font once GDI accepts it.
    ''' </summary>
    Public Sub InstallCurrentFont()
        If _SelectedFont Is Nothing Then Exit Sub
        Dim nTotFonts As Integer = 0
        Dim nTheseFonts As Integer = 0
        Dim bRet As Boolean

        Dim sFontFile As String = _SelectedFont.pFontFile
        Dim sMetricFile As String = _SelectedFont.sMetricFile
        Dim sFontFullname As String = _SelectedFont.pFullName

        nTotFonts = 0
        nTheseFonts = 0
        If IsNothing(_SelectedFont) Then
            Debug.Print("ctlFontFiles_InstallFont - Nothing")
            Exit Sub
        Else
            ' AddFontResourceEx returns the number of fonts it added, so zero means failure and
            ' bRet stays False; any other font type leaves bRet False and skips the
            ' re-enumeration.
            Select Case _SelectedFont.nFontType
                Case eFontType.OpenType, eFontType.TrueType, eFontType.TrueTypeFontCollection
                    sFontFullname = _SelectedFont.pFullName
                    nTotFonts = AddFontResourceEx(sFontFile, FR_PRIVATE, IntPtr.Zero)
                    bRet = (nTotFonts > 0)
                Case eFontType.Type1
                    ' A Type1 font needs its metric and outline files loaded together, and GDI
                    ' takes both as one string split by '|', metric file first, such as
                    ' "a.pfm|a.pfb".
                    Dim s As String = sMetricFile & "|" & sFontFile
                    nTotFonts = AddFontResourceEx(s, FR_PRIVATE, IntPtr.Zero)
                    bRet = (nTotFonts > 0)
            End Select
            If bRet Then
                ' The font is re-read only once GDI holds it, so the enumerator works on a loaded
                ' face.
                nTheseFonts = _EnumFontFolder.EnumSingleFont(_SelectedFont)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Releases what InstallCurrentFont loaded; the name string and the FR_PRIVATE flag must match
    ''' the ones used when adding, including the metric|font order for Type1, or GDI finds nothing
    ''' to remove.
    ''' </summary>
    Public Sub UninstallCurrentFont()
        Dim sFontFile As String = ""
        Dim nTotFonts As Integer = 0
        If IsNothing(_SelectedFont) Then
            Debug.Print("ctlFontFiles_UninstallCurrentFont - Nothing")
            Exit Sub
        Else
            ' For a font type outside these cases sFontFile stays empty and an empty name is
            ' passed to the remove call.
            Select Case _SelectedFont.nFontType
                Case eFontType.TrueType, eFontType.TrueTypeFontCollection, eFontType.OpenType
                    sFontFile = _SelectedFont.pFontFile
                Case eFontType.Type1
                    sFontFile = _SelectedFont.sMetricFile & "|" & _SelectedFont.pFontFile
            End Select
            nTotFonts = RemoveFontResourceEx(sFontFile, FR_PRIVATE, IntPtr.Zero)
            Debug.Print("ctlFontFiles_UninstallCurrentFont - " & sFontFile)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from pFontList and tags each row with its family's position there. It then
    ''' binds and sorts the list and writes each row's on-screen position back into that family's
    ''' nListViewIndex, with progress shown on the main form's status strip.
    ''' </summary>
    Private Sub mLoadFontsToListView()
        Dim bShowFullpath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)

        ' Starts at -1 so the first pre-increment yields 0, matching the first index of pFontList.
        Dim nThisFontListItemIndex As Integer = -1

        Dim oFont As cFontFamily
        Dim nTotFonts As Integer = _EnumFontFolder.pFontList.Count
        Dim nFonts As Integer = 0

        ' FindForm is assigned to a frmMain, so the control must be hosted on that form for the
        ' status strip calls below.
        Dim frm As frmMain = Me.FindForm()
        _ToolstripProgressBar = frm.tsProgress
        _ToolstripLabel = frm.tsLabel2
        ' The label's text is kept so it can be put back once loading ends.
        _ToolstripPrevText = frm.tsLabel2.Text
        _ToolstripLabel.Text = "Adding fonts to list..."
        _ToolstripLabel.Visible = True
        _ToolstripProgressBar.Value = 0
        _ToolstripProgressBar.Visible = True

        ctlFLV.mClearItems()
        For Each oFont In _EnumFontFolder.pFontList
            nThisFontListItemIndex += 1
            ctlFLV.mAddItem(oFont, nThisFontListItemIndex)
        Next oFont

        ctlFLV.mBindListToListView()

        ' Row positions are final only after binding and sorting, so the back-mapping below must
        ' follow mApplySort; earlier, it would record pre-sort positions.
        ctlFLV.mApplySort()

        Dim oli As BrightIdeasSoftware.OLVListItem
        For Each oli In ctlFLV.lv.Items
            ' For example, a family added as pFontList index 5 that sorts to the top gets
            ' nListViewIndex 0.
            nThisFontListItemIndex = GetFontFamilyListIndex(oli)
            oFont = _EnumFontFolder.pFontList(nThisFontListItemIndex)
            oFont.nListViewIndex = oli.Index
        Next

        ctlFLV.mSelectFirst()
        ctlFLV.mSelectFirst()

        _ToolstripLabel.Text = _ToolstripPrevText
        _ToolstripProgressBar.Visible = False

    End Sub

    ''' <summary>
    ''' Passes the menu click on to whoever handles this control's eMnuSelectAll_Click event.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
        RaiseEvent eMnuSelectAll_Click(sender, e)
    End Sub

#Region "Exposed Methods Formerly in Floating Font Viewer"

    ''' <summary>
    ''' Reapplies the ShowFullPath setting to the list, so its path display follows a changed
    ''' setting.
    ''' </summary>
    Public Sub mRefreshFontPaths()
        Dim bShowFullpath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        ctlFLV.pShowFullpath = bShowFullpath
    End Sub

    Public Sub mSelectFontsByVendorName(ByVal pVendorName As String)
        ' pIsMassSelecting is True only during the bulk call; the resulting count is read once
        ' afterwards and shown in a single status update.
        pIsMassSelecting = True
        ctlFLV.mSelectFontsByVendor(pVendorName)
        pIsMassSelecting = False
        _SelectionCount = ctlFLV.pSelectionCount
        mUpdateStatusBar()
    End Sub

    Public Sub mSelectFontsByAttribute(ByVal pAttribute As String)
        pIsMassSelecting = True
        ' Each branch, Case Else included, makes the same call with the original, not upper-cased,
        ' string; the groups only sort the accepted names.
        Select Case pAttribute.ToUpper
            Case "ALL", "NONE", "REGULAR", "BOLD", "BOLDITALIC", "ITALIC"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case "DECORATIVE", "MONOSPACED", "SANSSERIF", "SERIF", "SCRIPT", "SYMBOL"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case "TRUETYPE", "OPENTYPE", "TYPE1"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case Else
                ctlFLV.mSelectFontsByAttributes(pAttribute)
        End Select
        pIsMassSelecting = False
        _SelectionCount = ctlFLV.pSelectionCount
        mUpdateStatusBar()
    End Sub

    Public Sub mSelectFontsByFileName(ByVal pFileName As String, ByVal pScrollIntoView As Boolean, ByVal pSelect As Boolean, ByVal pDeselectAll As Boolean)
        Dim nIndex As Integer = -1
        ' nIndex stays -1 when no row matches, and then nothing changes, not even the status bar.
        nIndex = ctlFLV.mGetItemIndexByFileName(pFileName, True)
        If nIndex > -1 Then
            If pScrollIntoView Then ctlFLV.lv.Items(nIndex).EnsureVisible()
            ' While the list has focus its current selection is kept and the match is added to it;
            ' otherwise the earlier selection is cleared first.
            If pDeselectAll And Not ctlFLV.lv.Focused Then ctlFLV.mClearSelection()
            If pSelect Then ctlFLV.lv.Items(nIndex).Selected = True
            _SelectionCount = ctlFLV.pSelectionCount
            mUpdateStatusBar()
        End If
    End Sub

    Public Sub mUpdateStatusBar()
        ' FormatNumber with 0 decimals gives grouped whole numbers, such as _FontCount 1234 giving
        ' "1,234 fonts" and 1 giving "1 font"; the second text stays empty when nothing is
        ' selected.
        Dim sMsg As String = FormatNumber(_FontCount, 0) & " font" & IIf(_FontCount = 1, "", "s")
        Dim sMsg2 As String = ""
        Dim frm As frmMain = Me.FindForm()

        If _SelectionCount > 0 Then
            sMsg2 = FormatNumber(_SelectionCount, 0) & " selected"
        End If
        ' FindForm returns Nothing when the control is not on a form, and then the status update
        ' is skipped.
        If Not IsNothing(frm) Then frm.oStatus.SetValues(sMsg, sMsg2)
    End Sub

    Public Sub mLoadFontToListView(ByVal pFontIndex As Integer)
        ' Adds single font to ListView at pFontIndex. Precedes all calls to ctlFontListView.pAddMode. 
        ' That's important because setting pAddMode to eAddMode.Single makes the method much faster,
        ' but also makes it appear in the list as the first item no matter what sorting is active. 
        ' In other words, you have to use pAddMode = eAddMode.Single here and only here, 
        ' otherwise all bets are off.
        Dim oFont As cFontFamily = Nothing
        ' The family's pFontList index goes with the row as its link, and the row position that
        ' mAddItem returns is stored back in nListViewIndex.
        Dim nListItem As Integer = 0
        ctlFLV.pAddMode = ctlFontListview.eAddMode.Single
        oFont = EnumFontFolder.pFontList(pFontIndex)
        nListItem = ctlFLV.mAddItem(oFont, pFontIndex)
        oFont.nListViewIndex = nListItem
    End Sub

    ''' <summary>
    ''' Resets every bound row whose family matches both the full name and the bare file name,
    ''' ignoring case and folder, to not installed with its original icon, and redraws it. Unlike
    ''' the by-filename install marker, it does not stop at the first match. It returns True if any
    ''' row matched, so "C:\Fonts\ARIAL.TTF" and "arial.ttf" count as equal.
    ''' </summary>
    Public Function mMarkFontsAsUninstalledByFilename(ByVal pFullname As String, ByVal pFileName As String) As Boolean
        Dim oFont As cFontFamily = Nothing
        Dim bRet As Boolean = False
        Dim nIndex As Integer = -1
        ' Objects is Nothing until a list has been bound, and then nothing can match.
        If IsNothing(ctlFLV.lv.Objects) Then Return False
        pFileName = System.IO.Path.GetFileName(pFileName)

        For Each o As cFontListviewItem In ctlFLV.lv.Objects
            nIndex = o.pFontListIndex
            oFont = _EnumFontFolder.pFontList(nIndex)
            If pFullname.ToUpper = oFont.pFullName.ToUpper And pFileName.ToUpper = System.IO.Path.GetFileName(oFont.pFontFile).ToUpper Then
                oFont.bInstalled = False
                oFont.nIcon = oFont.nOriginalIcon
                oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.NotInstalled
                o.pIcon = oFont.nOriginalIcon
                o.pInstalledStatus = oFont.pInstallStatus
                ctlFLV.lv.RefreshObject(o)
                bRet = True
            End If
        Next
        Return bRet
    End Function

    ''' <summary>
    ''' Removes the first row whose font file name matches pFontFile's, ignoring folder and case,
    ''' from both pFontList and the list view. Exit For must follow the removal, because Items has
    ''' just changed and the loop's enumerator cannot go on over it.
    ''' </summary>
    Public Function RemoveListItemFromListView(ByVal pFontFile As String) As Boolean
        Dim bRet As Boolean = False
        Dim nIndex As Integer
        Dim oFont As cFontFamily
        With ctlFLV.lv
            For Each li As ListViewItem In .Items
                nIndex = GetFontFamilyListIndex(li)
                oFont = _EnumFontFolder.pFontList(nIndex)
                Dim sFile1 As String = System.IO.Path.GetFileName(oFont.pFontFile)
                Dim sFile2 As String = System.IO.Path.GetFileName(pFontFile)
                If sFile1.ToLower = sFile2.ToLower Then
                    EnumFontFolder.pFontList.Remove(oFont)
                    .Items.Remove(li)
                    .Refresh()
                    bRet = True
                    Exit For
                End If
            Next
        End With
        Return bRet
    End Function

    ''' <summary>
    ''' Removes by row position instead of file: the family behind row nIndex leaves pFontList and
    ''' the row goes through mRemoveListItem, whose result is returned; nIndex must be a valid row
    ''' position.
    ''' </summary>
    Public Function RemoveListItemFromListView(ByVal nIndex As Integer) As Boolean
        Dim oitem As BrightIdeasSoftware.OLVListItem = ctlFLV.lv.Items(nIndex)
        Dim nListIndex As Integer = GetFontFamilyListIndex(oitem)
        Dim oFont As cFontFamily = _EnumFontFolder.pFontList(nListIndex)
        EnumFontFolder.pFontList.Remove(oFont)
        Return ctlFLV.mRemoveListItem(oitem)
    End Function

    ''' <summary>
    ''' Marks the family behind row pIndex as installed and returns False only when pIndex is past
    ''' the last row. The row is scrolled into view and unchecked and deselected, and it gets the
    ''' Windows icon and the font manager's ini entry and value.
    ''' </summary>
    Public Function mMarkFontsAsInstalledByIndex(ByVal pIndex As Integer, ByVal pFontManager As cFontManager) As Boolean
        Dim o As cFontListviewItem = Nothing
        Dim oli As BrightIdeasSoftware.OLVListItem = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim bRet As Boolean = True
        Dim nFamilyIndex As Integer = -1

        If pIndex > ctlFLV.lv.Items.Count - 1 Then Return False

        oli = ctlFLV.lv.Items(pIndex)
        o = oli.RowObject
        oli.EnsureVisible()
        oli.Checked = False
        oli.Selected = False

        nFamilyIndex = GetFontFamilyListIndex(oli)
        oFont = _EnumFontFolder.pFontList(nFamilyIndex)
        oFont.bInstalled = True
        oFont.nIcon = eFontDocumentIcon.TVB_WINDOWS

        ' Installed means the manager left the file where it was; any other target option records
        ' SameNameInstalled.
        If pFontManager.pTargetOption = FontInstallTargetOption.nLeaveInPlace Then
            oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed
        Else
            oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.SameNameInstalled
        End If
        oFont.sIniEntry = pFontManager.pIniEntry
        oFont.sIniValue = pFontManager.pIniValue
        ' The row object receives the same status object, and RefreshObject redraws it.
        o.pInstalledStatus = oFont.pInstallStatus
        ctlFLV.lv.RefreshObject(o)
        Return True
    End Function

    ''' <summary>
    ''' Does the same marking as the by-index version but finds the row by bare file name, ignoring
    ''' case, and stops at the first match. It leaves the row's check, selection and scroll position
    ''' alone.
    ''' </summary>
    Public Function mMarkFontsAsInstalledByFilename(ByVal pFileName As String, ByVal pFontManager As cFontManager) As Boolean
        Dim oFont As cFontFamily = Nothing
        Dim bRet As Boolean = False
        Dim nIndex As Integer = -1
        Dim sFileName As String = ""

        pFileName = System.IO.Path.GetFileName(pFileName)

        For Each o As cFontListviewItem In ctlFLV.lv.Objects
            nIndex = o.pFontListIndex
            oFont = _EnumFontFolder.pFontList(nIndex)
            sFileName = System.IO.Path.GetFileName(oFont.pFontFile)
            If pFileName.ToUpper = sFileName.ToUpper Then
                oFont.bInstalled = True
                oFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                If pFontManager.pTargetOption = FontInstallTargetOption.nLeaveInPlace Then
                    oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed
                Else
                    oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.SameNameInstalled
                End If
                oFont.sIniEntry = pFontManager.pIniEntry
                oFont.sIniValue = pFontManager.pIniValue
                o.pInstalledStatus = oFont.pInstallStatus
                ctlFLV.lv.RefreshObject(o)
                bRet = True
                Exit For
            End If
        Next
        Return bRet
    End Function

    ''' <summary>
    ''' Deletes the chosen font files from disk after confirmation. It refuses an empty list or a
    ''' selection that contains an installed font. Each chosen row's files are deleted in list
    ''' order, and a row is removed only when both its font and metric files are gone. The first
    ''' failure shows an error dialog and stops.
    ''' </summary>
    Public Sub DeleteFonts()
        Dim sMsg As String = ""
        Dim sMsg2 As String = ""
        Dim sFile As String = ""
        Dim sMetricFile As String = ""

        Dim sResult As String = ""
        Dim nIndex As Integer = -1
        Dim sStatus As String = ""
        Dim oRes As DialogResult

        Dim olvi As BrightIdeasSoftware.OLVListItem = Nothing
        Dim f As cFontFamily
        Dim nListItem As Integer
        Dim bRes As Boolean

        Dim bMetricFileDeleted As Boolean = False
        Dim bFontFileDeleted As Boolean = False
        Dim sErrMsg As String = ""
        Dim sStackTrace As String = ""

        Dim oException As frmException

        Dim nInstalledFonts As Integer = 0
        Dim arrFonts() As String
        Dim arrItems As ArrayList
        Dim arrListItems As ArrayList
        Dim nTotalSelections As Integer = 0
        Dim bChecked As Boolean = False
        Dim bCheckEffect As Boolean = False
        Dim nTotalItems As Integer = 0

        nTotalItems = ctlFLV.lv.Items.Count

        If nTotalItems = 0 Then
            sMsg2 = "This folder is empty."
            sMsg = "There are no fonts in this folder to delete."
            oRes = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg2, sMsg, _
                                    "", "", "", TaskDialog.eTaskDialogButtons.OK, _
                                    TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Blank)
            Exit Sub
        End If
        ' The counts are refreshed first so nInstalled reflects the current selection.
        mRefreshSelectionCounts()
        nInstalledFonts = ctlFLV.pSelectionCounts.nInstalled
        If nInstalledFonts > 0 Then
            sMsg2 = "Printer's Apprentice cannot delete installed fonts."
            sMsg = "One or more of the selected fonts is installed and in use by Windows and cannot be deleted. Use the Uninstall Fonts button on the File menu to uninstall the fonts."
            oRes = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg2, sMsg, _
                                    "", "", "", TaskDialog.eTaskDialogButtons.OK, _
                                    TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Blank)
            Exit Sub
        End If

        ' In checkbox mode the checked rows are the selection; otherwise the highlighted rows are.
        ' bChecked decides which set the steps below read.
        bChecked = ctlFLV.lv.CheckBoxes
        nTotalSelections = ctlFLV.pSelectionCount


        Select Case True
            Case nTotalSelections = 0
                ' With nothing counted as selected, the highlighted row is used; with none, there is
                ' nothing to delete.
                If ctlFLV.lv.SelectedItems.Count = 0 Then Exit Sub
                nListItem = GetFontFamilyListIndex(ctlFLV.lv.SelectedItems(0))
                f = _EnumFontFolder.pFontList(nListItem)
                sFile = f.pFontFile
                sMetricFile = f.sMetricFile
                sMsg = sFile & vbCrLf & vbCrLf
                sMsg &= "Click Yes to delete the font file."
                sMsg2 = "Are you sure you want to delete this font file? "
                f = Nothing

            Case nTotalSelections = 1
                ' With exactly one counted selection, the checked row is used in checkbox mode and
                ' the highlighted row otherwise.
                If bChecked Then
                    olvi = ctlFLV.lv.CheckedItems(0)
                Else
                    olvi = ctlFLV.lv.SelectedItems(0)
                End If
                nListItem = GetFontFamilyListIndex(olvi)
                f = _EnumFontFolder.pFontList(nListItem)
                sFile = f.pFontFile
                sMetricFile = f.sMetricFile
                sMsg = sFile & vbCrLf & vbCrLf
                sMsg &= "Click Yes to delete the font file."
                sMsg2 = "Are your sure you want to delete this font file? "
                f = Nothing
            Case nTotalSelections > 1
                sMsg2 = "Are you sure you want to delete these font files? "
                ' For example, three chosen rows give "3 fonts are selected." followed by a blank
                ' line.
                sMsg = nTotalSelections & " fonts are selected. " & vbCrLf & vbCrLf
                sMsg &= "Click Yes to delete the font files."

        End Select

        oRes = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg2, sMsg, _
                               "", "", "", TaskDialog.eTaskDialogButtons.YesNo, _
                               TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Blank)

        ' Any result other than No goes ahead with the deletion.
        If oRes = Windows.Forms.DialogResult.No Then Exit Sub
        ' The row to select afterwards is chosen now, while the rows being deleted are still in
        ' the list.
        Dim olviNext As ListViewItem = SelectClosestUnselectedItem(ctlFLV.lv)

        ' The current font is released from this process's GDI table first, so this process no
        ' longer holds its file when it is deleted.
        UninstallCurrentFont()

        _ParentForm.SelectNoFonts(False)

        _ParentForm.Cursor = Cursors.WaitCursor

        arrItems = New ArrayList
        arrListItems = New ArrayList

        _ParentForm.ctlTabCompareFonts.SuspendLayout()
        _ParentForm.ctlTabCompareSelected.SuspendLayout()
        ' In checkbox mode a row counts if it is checked, or if it is highlighted while nothing is
        ' checked, matching the zero-selection case of the confirmation. Each path pair is stored
        ' at the same position as its row in arrListItems.
        For Each olvi In ctlFLV.lv.Items
            If bChecked Then
                bCheckEffect = (olvi.Checked Or (olvi.Selected And nTotalSelections = 0))
            Else
                bCheckEffect = olvi.Selected
            End If
            If bCheckEffect Then
                nListItem = GetFontFamilyListIndex(olvi)
                f = _EnumFontFolder.pFontList(nListItem)
                sFile = f.pFontFile
                sMetricFile = f.sMetricFile
                ' Windows paths cannot contain '|', so Split recovers exactly the two parts; the
                ' metric part is empty for fonts without one.
                arrItems.Add(sFile & "|" & sMetricFile)
                arrListItems.Add(olvi)
                bRes = _ParentForm.ctlTabCompareFonts.RemoveEntryByFileName(sFile)
                bRes = _ParentForm.ctlTabCompareSelected.RemoveEntryByFileName(sFile)
                f = Nothing
            End If
        Next
        _ParentForm.ctlTabCompareFonts.ResumeLayout()
        _ParentForm.ctlTabCompareSelected.ResumeLayout()

        For nListItem = 0 To arrItems.Count - 1
            bFontFileDeleted = False
            bMetricFileDeleted = False
            sErrMsg = ""
            sStackTrace = ""
            arrFonts = Split(arrItems(nListItem), "|")
            sFile = arrFonts(0)
            sMetricFile = arrFonts(1)
            ' An empty path counts as deleted, and File.Delete does not throw for a file that is
            ' already gone, so either case lets the row be removed.
            If sFile.Length > 0 Then
                Try
                    System.IO.File.Delete(sFile)
                    bFontFileDeleted = True
                Catch ex1 As Exception
                    bFontFileDeleted = False
                    sErrMsg = ex1.Message
                    sStackTrace = ex1.StackTrace
                    sResult = sFile
                End Try
            Else
                bFontFileDeleted = True
            End If
            ' When both deletes fail, the metric file's error and name replace the font file's in
            ' the message.
            If sMetricFile.Length > 0 Then
                Try
                    System.IO.File.Delete(sMetricFile)
                    bMetricFileDeleted = True
                Catch ex2 As Exception
                    bMetricFileDeleted = False
                    sErrMsg = ex2.Message
                    sStackTrace = ex2.StackTrace
                    sResult = sMetricFile
                End Try
            Else
                bMetricFileDeleted = True
            End If
            If bFontFileDeleted And bMetricFileDeleted Then
                olvi = arrListItems(nListItem)
                ' Earlier removals shift row positions, so the stored row object's current Index
                ' is used, not its original position.
                bRes = RemoveListItemFromListView(olvi.Index)
            Else
                sMsg = "Error deleting font file."
                sMsg2 = "Printer's Apprentice could not delete the following file: " & vbCrLf & vbCrLf & sResult & "."
                oException = New frmException(sMsg, sMsg2, "ctlFontFiles.mnuDelete_Click()", _
                                        sErrMsg, sStackTrace)
                oException.ShowDialog()
                oException = Nothing
                ' Rows already removed stay removed; the failed row and all later rows stay listed
                ' with their files untouched.
                Exit For
            End If
        Next nListItem

        ' The neighbour chosen before the deletion is reselected, or else the first row; an
        ' emptied list clears the other panes through SelectNoFonts.
        If ctlFLV.lv.Items.Count > 0 Then
            If Not IsNothing(olviNext) Then
                olviNext.Selected = True
                olviNext.EnsureVisible()
            Else
                ctlFLV.lv.Items(0).Selected = True
                ctlFLV.lv.Items(0).EnsureVisible()
            End If

        Else
            _ParentForm.SelectNoFonts()
        End If

        _FontCount = ctlFLV.lv.Items.Count
        ' After deleting, the selection count is taken from the checked items.
        _SelectionCount = ctlFLV.lv.CheckedItems.Count
        mUpdateStatusBar()
        _ParentForm.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves column widths, the property-sheet visibility and both splitter positions under
    ''' mode-specific keys; modes other than these two save nothing.
    ''' </summary>
    Public Sub mSaveSettings()
        Dim f As String = ""
        Dim bTmp As Boolean
        Select Case _Mode
            Case eFontListSelection.UninstalledFonts
                ctlFLV.mSaveColumnWidth()
                bTmp = Not spcBottom.Panel2Collapsed
                oGlobal.Settings.SetValue(SettingKey.fontfilesPropertySheetVisible, bTmp)
                oGlobal.Settings.SetValue(SettingKey.fontfilesSplitterTopPos, spcMain.SplitterDistance)
                oGlobal.Settings.SetValue(SettingKey.fontfilesSplitterBottomPos, spcBottom.SplitterDistance)
                f = _CurrentPath
                ' Only a local path is stored as the folder to reopen.
                If PathIsLocalPath(f) Then
                    oGlobal.Settings.SetValue(SettingKey.fontfilesFolder, f)
                End If
            Case eFontListSelection.FontGroups
                ' In font-groups mode nothing is saved while the bad-path panel shows, except in
                ' the development environment.
                If pnlBadPath.Visible = True And Not IsDevEnv() Then Exit Sub
                ctlFLV.mSaveColumnWidth()
                bTmp = Not spcBottom.Panel2Collapsed
                oGlobal.Settings.SetValue(SettingKey.fontgroupsPropertySheetVisible, bTmp)
                oGlobal.Settings.SetValue(SettingKey.fontgroupsSplitterTopPos, spcMain.SplitterDistance)
                oGlobal.Settings.SetValue(SettingKey.fontgroupsSplitterBottomPos, spcBottom.SplitterDistance)

        End Select


    End Sub

    ''' <summary>
    ''' Applies the stored layout for the current mode and exits early when the control is not yet
    ''' on a form.
    ''' </summary>
    Public Sub mRestoreSettings()
        Dim bFontFilesPropertiesVisible As Boolean = False
        Dim bFontGroupsPropertiesVisible As Boolean = False
        Dim nTemp As Integer = 0

        Dim frm As frmMain = Nothing
        Try
            frm = Me.FindForm()
        Catch ex As Exception

        End Try

        If IsNothing(frm) Then Exit Sub
        SetAccentColors()

        Try
            ' A missing or unusable stored value leaves the selection mode unchanged, because the
            ' error is swallowed.
            pSelectionMode = oGlobal.Settings.GetInt(SettingKey.SelectionMode)
        Catch
        End Try

        Select Case _Mode
            Case eFontListSelection.UninstalledFonts
                ctlFLV.mRestoreColumnWidths()
                ' With no stored value the property sheet defaults to visible.
                bFontFilesPropertiesVisible = oGlobal.Settings.GetBool(SettingKey.fontfilesPropertySheetVisible, True)
                spcBottom.Panel2Collapsed = Not bFontFilesPropertiesVisible
                If IsNothing(frm) = False Then
                    frm.mnuViewFontFilesFontProperties.Checked = bFontFilesPropertiesVisible
                End If
                nTemp = oGlobal.Settings.GetInt(SettingKey.fontfilesSplitterTopPos)
                ' Only positive distances are applied; SplitterDistance throws on values out of
                ' range, and the Try absorbs that.
                If nTemp > 0 Then
                    Try
                        spcMain.SplitterDistance = nTemp
                    Catch ex As Exception
                    End Try

                End If
                nTemp = oGlobal.Settings.GetInt(SettingKey.fontfilesSplitterBottomPos)
                If (nTemp) > 0 Then
                    Try
                        spcBottom.SplitterDistance = nTemp
                    Catch ex As Exception
                    End Try
                End If
                ' Fixing Panel1 of the main splitter and Panel2 of the bottom one keeps those
                ' panes' sizes on resize while the other panes take up the change.
                spcMain.FixedPanel = Windows.Forms.FixedPanel.Panel1
                spcBottom.FixedPanel = Windows.Forms.FixedPanel.Panel2
            Case eFontListSelection.FontGroups
                ctlFLV.mRestoreColumnWidths()
                bFontGroupsPropertiesVisible = oGlobal.Settings.GetBool(SettingKey.fontgroupsPropertySheetVisible, True)
                spcBottom.Panel2Collapsed = Not bFontGroupsPropertiesVisible
                If IsNothing(frm) = False Then
                    frm.mnuViewFontGroupsFontProperties.Checked = bFontGroupsPropertiesVisible
                End If
                nTemp = oGlobal.Settings.GetInt(SettingKey.fontgroupsSplitterTopPos)
                ' An Integer in an If counts as True when nonzero, so any nonzero stored distance
                ' is tried here, and the Try absorbs values that SplitterDistance rejects.
                If (nTemp) Then
                    Try
                        spcMain.SplitterDistance = nTemp
                    Catch
                    End Try
                End If
                nTemp = oGlobal.Settings.GetInt(SettingKey.fontgroupsSplitterBottomPos)
                If (nTemp) Then
                    Try
                        spcBottom.SplitterDistance = nTemp
                    Catch
                    End Try
                End If
                spcMain.FixedPanel = Windows.Forms.FixedPanel.Panel1
                spcBottom.FixedPanel = Windows.Forms.FixedPanel.Panel2

        End Select
    End Sub

    ''' <summary>
    ''' Reopens the last stored folder in the tree. An empty setting leaves both flags unchanged.
    ''' Otherwise _RestoringSelectedFolder is set before the node is selected, and the node is
    ''' selected only if the folder still exists. _SelectedPathRestored becomes True even when the
    ''' folder is missing or selection fails.
    ''' </summary>
    Public Sub mRestoreSelectedFolder()
        Dim s As String = ""
        s = oGlobal.Settings.GetString(SettingKey.fontfilesFolder)

        If s.Length = 0 Then Exit Sub
        _RestoringSelectedFolder = True
        Try
            If IO.Directory.Exists(s) Then
                Me.lvTree.SelectNode(s, True, True)
            End If
        Catch ex As Exception


        End Try
        _SelectedPathRestored = True
    End Sub

#End Region

End Class
End Namespace
