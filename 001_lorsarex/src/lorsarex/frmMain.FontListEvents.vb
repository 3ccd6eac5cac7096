' Routes events between the form's four font list controls and the display and comparison tabs.
' The value mnActiveFontList is set from the selected tab and decides which collection and
' listview the two comparison controls work on. It also decides which list receives selections
' coming back from the comparison tab. Checking a row in any list adds it to, or removes it from,
' the selected-fonts comparison list, while highlighting a font goes through RefreshFontViews.
' Close-time cleanup, clearing the display when no font is selected, license-dependent window
' text, character jumps and font property sheets are handled here as well.
#Region " Imports "

Imports System.ComponentModel
Imports lorsarex.fontindex
Imports lorsarex.taskdialog
Imports BrightIdeasSoftware
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

#End Region


Namespace lorsarex
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Class-Level Declarations "


#End Region

#Region " Tab Selection "

    ''' <summary>
    ''' Rewires both comparison controls to the list whose tab was chosen, moves keyboard focus into
    ''' that list, and then redisplays the font last remembered for that list.
    ''' </summary>
    Private Sub tabFonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabFonts.SelectedIndexChanged

        ' The tab index is cast straight to eFontListSelection, so the tab order must match the
        ' enum's numeric values. The same value later indexes moFontSelectionArray and picks the
        ' branches in every Select Case in this file.
        mnActiveFontList = CType(tabFonts.SelectedIndex, eFontListSelection)

        Select Case mnActiveFontList

            ' This branch does not assign pEnumFontFolder, so both comparison controls keep
            ' whichever enumerator an earlier branch gave them.
            Case eFontListSelection.InstalledFonts
                With ctlTabCompareFonts
                    ' Both comparison controls get the same collection, listview and selection
                    ' kind, so the indexes they store stay valid against one collection.
                    .pFontFamilyCollection = oInstalledFonts.pFontList
                    .pFontListView = ctlInstalledFonts.ctlFLV.lv
                    .pFontListSelection = eFontListSelection.InstalledFonts
                End With
                With ctlTabCompareSelected
                    .pFontFamilyCollection = oInstalledFonts.pFontList
                    .pFontListView = ctlInstalledFonts.ctlFLV.lv
                    .pFontListSelection = eFontListSelection.InstalledFonts
                End With
                ctlInstalledFonts.ctlFLV.lv.Focus()

            Case eFontListSelection.UninstalledFonts
                With ctlTabCompareFonts
                    .pFontFamilyCollection = oEnumFontFolder.pFontList
                    .pFontListView = ctlFontFiles.ctlFLV.lv
                    .pEnumFontFolder = oEnumFontFolder
                    .pFontListSelection = eFontListSelection.UninstalledFonts
                End With
                With ctlTabCompareSelected
                    .pFontFamilyCollection = oEnumFontFolder.pFontList
                    .pFontListView = ctlFontFiles.ctlFLV.lv
                    .pEnumFontFolder = oEnumFontFolder
                    .pFontListSelection = eFontListSelection.UninstalledFonts
                End With
                ctlFontFiles.ctlFLV.lv.Focus()

            Case eFontListSelection.FontGroups
                With ctlTabCompareFonts
                    .pFontFamilyCollection = oEnumFontGroup.pFontList
                    .pFontListView = ctlFontGroups.ctlFLV.lv
                    .pEnumFontFolder = oEnumFontGroup
                    .pFontListSelection = eFontListSelection.FontGroups
                End With
                With ctlTabCompareSelected
                    .pFontFamilyCollection = oEnumFontGroup.pFontList
                    .pFontListView = ctlFontGroups.ctlFLV.lv
                    .pEnumFontFolder = oEnumFontGroup
                    .pFontListSelection = eFontListSelection.FontGroups
                End With
                ctlFontGroups.ctlFLV.lv.Focus()

            Case eFontListSelection.FontSearch
                With ctlTabCompareFonts
                    .pFontFamilyCollection = oEnumFontSearch.pFontList
                    .pFontListView = ctlFontSearch.ctlFLV.lv
                    .pEnumFontFolder = oEnumFontSearch
                    .pFontListSelection = eFontListSelection.FontSearch
                End With
                With ctlTabCompareSelected
                    .pFontFamilyCollection = oEnumFontSearch.pFontList
                    .pFontListView = ctlFontSearch.ctlFLV.lv
                    .pEnumFontFolder = oEnumFontSearch
                    .pFontListSelection = eFontListSelection.FontSearch
                End With
                ctlFontSearch.ctlFLV.lv.Focus()
                ' The search box is focused after the listview, so the search box is the control
                ' that ends up with focus.
                ctlFontSearch.ctlSearchUI.mSetFocusToSearch()

        End Select

        ' moFontSelectionArray holds one remembered font per list, indexed by the enum value.
        ' Switching tabs therefore restores the font that was last shown for that list, instead of
        ' the one from the previous tab.
        RefreshFontViews(CType(moFontSelectionArray(CInt(mnActiveFontList)), cFontFamily), True, True, eFontListSelection.None)

    End Sub

#End Region

#Region " ctlTabMulti Events "

    ''' <summary>
    ''' Keeps the single-character tab on the same character set that the multi-character grid
    ''' switched to.
    ''' </summary>
    Private Sub ctlTabMultiChar_eCharacterSetIndexChanged(ByVal pCharacterSetIndex As Integer) Handles ctlTabMultiChar.eCharacterSetIndexChanged
        ctlTabSingleChar.pCharacterSetIndex = pCharacterSetIndex
    End Sub

    Private Sub ctlTabMultiChar_PanelClick(ByRef pSelectedAnsiCode As Integer) Handles ctlTabMultiChar.PanelClick
        ' A code of -1 is ignored, so the single-character view keeps its current character.
        If pSelectedAnsiCode = -1 Then Exit Sub

        ctlTabSingleChar.pCharVal = pSelectedAnsiCode

    End Sub

    Private Sub ctlTabMultiChar_PanelDoubleClick(ByRef pSelectedAnsiCode As Integer) Handles ctlTabMultiChar.PanelDoubleClick
        If pSelectedAnsiCode = -1 Then Exit Sub

        ' The tab is switched before pCharVal is set, so a double-click both shows the
        ' single-character tab and loads the clicked character. A single click (the handler above)
        ' only updates the value.
        tabMain.SelectedTab = tabSingleChar
        ctlTabSingleChar.pCharVal = pSelectedAnsiCode

    End Sub

#End Region

#Region " Font Compare Multi-Select "

    ''' <summary>
    ''' Selects the double-clicked font in the list control that matches the active tab. This
    ''' handler, the click handler and the selection-changed handler below run the same steps.
    ''' </summary>
    Private Sub ctlTabCompareFonts_eFontDoubleClick(ByVal pFontFile As String) Handles ctlTabCompareFonts.eFontDoubleClick
        'Purpose:   User has double-clicked on a font in the multi-select font collection listbox.
        '           We want to bring the font to the front of the font selection listview and have
        '           the main display focus (ie properties) navigate to the font.

        If Not ctlTabCompareFonts.Visible Then Exit Sub

        ' The flag is raised only around the selection call and status bar update, and it is
        ' cleared again at the end of the handler.
        _BatchSelectingFonts = True

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts
                ' The font is found by its file name rather than by an index, because the
                ' comparison list reports the font's file.
                Call ctlInstalledFonts.mSelectFontsByFileName(pFontFile,
                                                              True,
                                                              True,
                                                              True)
                ' The status bar is updated after selecting, so it shows the state of the list
                ' once the selection has been applied.
                Call ctlInstalledFonts.mUpdateStatusBar()

            Case eFontListSelection.UninstalledFonts
                Call ctlFontFiles.mSelectFontsByFileName(pFontFile,
                                                         True,
                                                         True,
                                                         True)
                Call ctlFontFiles.mUpdateStatusBar()

            Case eFontListSelection.FontGroups
                Call ctlFontGroups.mSelectFontsByFileName(pFontFile,
                                                         True,
                                                         True,
                                                         True)
                Call ctlFontGroups.mUpdateStatusBar()

            Case eFontListSelection.FontSearch
                Call ctlFontSearch.mSelectFontsByFileName(pFontFile,
                                                          True,
                                                          True,
                                                          True)
                Call ctlFontSearch.mUpdateStatusBar()


        End Select

        _BatchSelectingFonts = False

    End Sub

    ''' <summary>
    ''' Runs on a single click and does the same work as the double-click handler. It exits early
    ''' when the comparison tab is hidden.
    ''' </summary>
    Private Sub ctlTabCompareFonts_eFontClick(pFontFile As String) Handles ctlTabCompareFonts.eFontClick
        'Purpose:   User has clicked on a font in the multi-select font collection listbox.
        '           We want to bring the font to the front of the font selection listview and have
        '           the main display focus (ie properties) navigate to the font.

        If Not ctlTabCompareFonts.Visible Then Exit Sub

        _BatchSelectingFonts = True

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts
                Call ctlInstalledFonts.mSelectFontsByFileName(pFontFile,
                                                              True,
                                                              True,
                                                              True)
                Call ctlInstalledFonts.mUpdateStatusBar()

            Case eFontListSelection.UninstalledFonts
                Call ctlFontFiles.mSelectFontsByFileName(pFontFile,
                                                         True,
                                                         True,
                                                         True)
                Call ctlFontFiles.mUpdateStatusBar()

            Case eFontListSelection.FontGroups
                Call ctlFontGroups.mSelectFontsByFileName(pFontFile,
                                                         True,
                                                         True,
                                                         True)
                Call ctlFontGroups.mUpdateStatusBar()

            Case eFontListSelection.FontSearch
                Call ctlFontSearch.mSelectFontsByFileName(pFontFile,
                                                          True,
                                                          True,
                                                          True)
                Call ctlFontSearch.mUpdateStatusBar()


        End Select

        _BatchSelectingFonts = False

    End Sub

    ''' <summary>
    ''' Runs when the selection in the comparison list changes. It selects the same font, by file
    ''' name, in the list control of the active tab.
    ''' </summary>
    Private Sub ctlTabCompareFonts_eSelectedIndexChanged(pFontFile As String) Handles ctlTabCompareFonts.eSelectedIndexChanged
        'Purpose:   User has selected a font in the multi-select font collection listbox.
        '           We want to bring the font to the front of the font selection listview and have
        '           the main display focus (ie properties) navigate to the font.

        If Not ctlTabCompareFonts.Visible Then Exit Sub

        _BatchSelectingFonts = True

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts
                Call ctlInstalledFonts.mSelectFontsByFileName(pFontFile,
                                                              True,
                                                              True,
                                                              True)
                Call ctlInstalledFonts.mUpdateStatusBar()

            Case eFontListSelection.UninstalledFonts
                Call ctlFontFiles.mSelectFontsByFileName(pFontFile,
                                                         True,
                                                         True,
                                                         True)
                Call ctlFontFiles.mUpdateStatusBar()

            Case eFontListSelection.FontGroups
                Call ctlFontGroups.mSelectFontsByFileName(pFontFile,
                                                         True,
                                                         True,
                                                         True)
                Call ctlFontGroups.mUpdateStatusBar()

            Case eFontListSelection.FontSearch
                Call ctlFontSearch.mSelectFontsByFileName(pFontFile,
                                                          True,
                                                          True,
                                                          True)
                Call ctlFontSearch.mUpdateStatusBar()


        End Select

        _BatchSelectingFonts = False

    End Sub

#End Region

#Region " Tray Icon Functions "

    Private Sub TrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseDoubleClick
        RestoreFromTray()
    End Sub

#End Region

#Region "  Font Listview Events "

    ''' <summary>
    ''' Loading messages reach the splash screen only while a splash form exists. Once _Splash is
    ''' Nothing, the messages are dropped.
    ''' </summary>
    Private Sub ctlFontFiles_eControlLoading(ByVal pMessage As String) Handles ctlFontFiles.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    ''' <summary>
    ''' Passes UninstalledFonts as the last argument, while the installed-fonts handler passes None.
    ''' </summary>
    Private Sub CtlFontFiles_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlFontFiles.eFontSelectionChanged
        'Purpose:   When the font in the Font Filename selection list changes. We may need to refresh a number of ctls.

        RefreshFontViews(pSelectedFont, False, True, eFontListSelection.UninstalledFonts)

    End Sub

    ''' <summary>
    ''' A new folder replaces the font collection behind this list, so the comparison display is
    ''' rebuilt from it.
    ''' </summary>
    Private Sub ctlFontFiles_FolderPathChanged(ByVal pFolderPath As String) Handles ctlFontFiles.eFolderPathChanged
        'Purpose:   User has changed to a new folder. We need to refresh the font list used in font collection comparisons.

        ctlTabCompareFonts.mRefreshFontDisplay()

    End Sub

    ''' <summary>
    ''' Mirrors a check-box change into the selected-fonts comparison list.
    ''' </summary>
    Private Sub ctlFontFiles_FontCheckChanged(ByVal pLI As OLVListItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlFontFiles.FontCheckChanged
        'Purpose:   User has checked or unchecked a font from the collection of uninstalled font files


        Dim oLVLIx As cFontListviewItem = Nothing
        Dim sFontTitle As String = ""
        Dim nFontListIndex As Integer = 0

        ' The comparison control is retargeted to this list before the entry is added. The stored
        ' index then refers to oEnumFontFolder's collection, not to whichever list was used last.
        ctlTabCompareSelected.pFontListView = ctlFontFiles.ctlFLV.lv
        ctlTabCompareSelected.pFontFamilyCollection = oEnumFontFolder.pFontList

        ' RowObject is cast to cFontListviewItem. pFontListIndex is the row's position in the font
        ' collection, which can differ from its position in the listview.
        oLVLIx = CType(pLI.RowObject, cFontListviewItem)
        sFontTitle = pLI.Text
        nFontListIndex = oLVLIx.pFontListIndex

        If pChecked Then
            ' During a mass check the third argument is False. The font counts are then refreshed
            ' once, through eFinishedSelectingFonts, instead of after every row.
            ctlTabCompareSelected.lstFonts.AddEntry(sFontTitle, nFontListIndex, Not pIsMassSelecting)
        Else
            ' Removal uses the same title and index pair that was used to add the entry, so both
            ' must still match the row.
            ctlTabCompareSelected.lstFonts.RemoveEntry(sFontTitle, nFontListIndex)
        End If

    End Sub

    ''' <summary>
    ''' Keeps the View menu check mark in step with the panel after the user closes it from the
    ''' panel itself.
    ''' </summary>
    Private Sub ctlFontFiles_ePropertyPanelClosed() Handles ctlFontFiles.ePropertyPanelClosed
        'Purpose:   The user has closed the property panel via the close button

        mnuViewFontFilesFontProperties.Checked = False

    End Sub

    ''' <summary>
    ''' Fired after a batch of check changes, so the counts are recomputed once for the whole batch.
    ''' </summary>
    Private Sub ctlFontFiles_eFinishedSelectingFonts() Handles ctlFontFiles.eFinishedSelectingFonts
        'Purpose:   To update the font counts at the top of the font comparision list.
        '           Saves multiple calls to control Invalidate method.

        ctlTabCompareSelected.mRefreshFontCounts()

    End Sub

    Private Sub ctlFontGroups_eControlLoading(ByVal pMessage As String) Handles ctlFontGroups.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlFontGroups_FolderPathChanged(ByVal pFolderPath As String) Handles ctlFontGroups.eFolderPathChanged
        'Purpose:   User has selected a new folder. Need to refresh the font listview in the multiselect font collection comparison tab

        ctlTabCompareFonts.mRefreshFontDisplay()

    End Sub

    ''' <summary>
    ''' Same steps as the folder-list handler, but the collection and listview come from the
    ''' font-group list.
    ''' </summary>
    Private Sub ctlFontGroups_FontCheckChanged(ByVal pLI As OLVListItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlFontGroups.FontCheckChanged

        Dim oLVLIx As cFontListviewItem = Nothing
        Dim sFontTitle As String = ""
        Dim nFontListIndex As Integer = 0

        oLVLIx = CType(pLI.RowObject, cFontListviewItem)
        sFontTitle = pLI.Text
        nFontListIndex = oLVLIx.pFontListIndex

        ctlTabCompareSelected.pFontListView = ctlFontGroups.ctlFLV.lv

        ctlTabCompareSelected.pFontFamilyCollection = oEnumFontGroup.pFontList

        If pChecked Then
            ctlTabCompareSelected.lstFonts.AddEntry(sFontTitle, nFontListIndex, Not pIsMassSelecting)
        Else
            ctlTabCompareSelected.lstFonts.RemoveEntry(sFontTitle, nFontListIndex)
        End If

    End Sub

    ''' <summary>
    ''' Passes FontGroups as the list kind for this refresh.
    ''' </summary>
    Private Sub CtlFontGroups_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlFontGroups.eFontSelectionChanged

        RefreshFontViews(pSelectedFont, False, True, eFontListSelection.FontGroups)

    End Sub

    Private Sub ctlFontGroups_PropertyPanelClosed() Handles ctlFontGroups.ePropertyPanelClosed
        'Purpose:   The user has closed the property panel via the close button

        mnuViewFontGroupsFontProperties.Checked = False

    End Sub

    Private Sub ctlFontGroups_eFinishedSelectingFonts() Handles ctlFontGroups.eFinishedSelectingFonts
        'Purpose:   To update the font counts at the top of the font comparision list.
        '           Saves multiple calls to control Invalidate method.

        ctlTabCompareSelected.mRefreshFontCounts()

    End Sub

    Private Sub ctlInstalledFonts_eControlLoading(ByVal pMessage As String) Handles ctlInstalledFonts.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the installed-fonts list. The comparison control is pointed at
    ''' oInstalledFonts before the entry is added or removed.
    ''' </summary>
    Private Sub ctlInstalled_FontCheckChanged(ByVal pLI As OLVListItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlInstalledFonts.FontCheckChanged

        Dim oLVLIx As cFontListviewItem = Nothing
        Dim sFontTitle As String = ""
        Dim nFontListIndex As Integer = 0

        oLVLIx = CType(pLI.RowObject, cFontListviewItem)
        sFontTitle = pLI.Text
        nFontListIndex = oLVLIx.pFontListIndex

        ctlTabCompareSelected.pFontListView = ctlInstalledFonts.ctlFLV.lv

        ctlTabCompareSelected.pFontFamilyCollection = oInstalledFonts.pFontList

        If pChecked Then
            ctlTabCompareSelected.lstFonts.AddEntry(sFontTitle, nFontListIndex, Not pIsMassSelecting)
        Else
            ctlTabCompareSelected.lstFonts.RemoveEntry(sFontTitle, nFontListIndex)
        End If

    End Sub

    ''' <summary>
    ''' Passes None as the list kind, unlike the other lists, which pass their own kind.
    ''' </summary>
    Private Sub ctlInstalledFonts_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlInstalledFonts.FontSelectionChanged

        RefreshFontViews(pSelectedFont, False, True, eFontListSelection.None)

    End Sub

    Private Sub ctlInstalledFonts_PropertyPanelClosed() Handles ctlInstalledFonts.ePropertyPanelClosed
        'Purpose:   The user has closed the property panel via the close button

        mnuViewInstalledFontProperties.Checked = False

    End Sub

    ''' <summary>
    ''' Runs when background enumeration of installed fonts finishes. It seeds the remembered font,
    ''' wires up the comparison tab, refreshes the views and ends the busy state.
    ''' </summary>
    Private Sub ctlInstalledFonts_eFontEnumerationFinished() Handles ctlInstalledFonts.eFontEnumerationFinished
        'Purpose:   Font enumeration helper has completed its background enumeration and populating of the listview

        Dim oItem As OLVListItem = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim nIndex As Integer

        ' Only when the installed list is active is its remembered font reset to the font of the
        ' first listview row. The row's pFontListIndex is looked up in the enumerator's
        ' collection.
        If mnActiveFontList = eFontListSelection.InstalledFonts Then
            ' An empty installed list skips the reseeding of slot 0.
            If ctlInstalledFonts.ctlFLV.lv.Items.Count > 0 Then

            oItem = CType(ctlInstalledFonts.ctlFLV.lv.Items(0), OLVListItem)
            nIndex = CType(oItem.RowObject, cFontListviewItem).pFontListIndex

            ' The font is read from ctlInstalledFonts.EnumFonts rather than from oInstalledFonts.
            oFont = ctlInstalledFonts.EnumFonts.pFontList.Item(nIndex)
            moFontSelectionArray(eFontListSelection.InstalledFonts) = oFont
            End If
        End If

        ' The installed list is wired to the comparison tab only when it is the active one.
        If mnActiveFontList = eFontListSelection.InstalledFonts Then
        ' pEnumFontFolder is not set here, which matches the installed-fonts branch of the tab
        ' handler.
        With ctlTabCompareFonts
            .pFontFamilyCollection = oInstalledFonts.pFontList
            .pFontListView = ctlInstalledFonts.ctlFLV.lv
            .pFontListSelection = eFontListSelection.InstalledFonts
        End With
        End If

        ' The refresh uses the remembered font of whichever list is active, so it also runs when
        ' another tab was selected during enumeration.
        RefreshFontViews(CType(moFontSelectionArray(CInt(mnActiveFontList)), cFontFamily), True, True, eFontListSelection.None)

        ' The busy flag and the wait cursor are cleared before a pending close is carried out.
        _BackgroundWorkerActive = False
        Me.Cursor = Cursors.Default

        ' A close requested while enumeration was running is carried out here, after the
        ' background work has ended.
        If _ClosePending Then
            Call Me.Close()
        End If


    End Sub

    Private Sub ctlInstalledFonts_eFinishedSelectingFonts() Handles ctlInstalledFonts.eFinishedSelectingFonts
        'Purpose:   To update the font counts at the top of the font comparision list.
        '           Saves multiple calls to control Invalidate method.

        ctlTabCompareSelected.mRefreshFontCounts()

    End Sub

#End Region

#Region " Search List Events "

    Private Sub ctlSearch_eControlLoading(ByVal pMessage As String) Handles ctlFontSearch.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlSearch_ePropertyPanelClosed() Handles ctlFontSearch.ePropertyPanelClosed
        'Purpose:   The user has closed the property panel via the close button

        mnuViewSearchFontProperties.Checked = False
    End Sub

    ''' <summary>
    ''' Same steps for the search results list, against oEnumFontSearch's collection.
    ''' </summary>
    Private Sub ctlFontSearch_FontCheckChanged(ByVal pLI As OLVListItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlFontSearch.FontCheckChanged

        Dim oLVLIx As cFontListviewItem = Nothing
        Dim sFontTitle As String = ""
        Dim nFontListIndex As Integer = 0

        oLVLIx = CType(pLI.RowObject, cFontListviewItem)
        sFontTitle = pLI.Text
        nFontListIndex = oLVLIx.pFontListIndex

        ctlTabCompareSelected.pFontListView = ctlFontSearch.ctlFLV.lv
        ctlTabCompareSelected.pFontFamilyCollection = oEnumFontSearch.pFontList

        If pChecked Then
            ctlTabCompareSelected.lstFonts.AddEntry(sFontTitle, nFontListIndex, Not pIsMassSelecting)
        Else
            ctlTabCompareSelected.lstFonts.RemoveEntry(sFontTitle, nFontListIndex)
        End If

    End Sub

    ''' <summary>
    ''' Search results replace this list's contents, so the comparison display is rebuilt.
    ''' </summary>
    Private Sub CtlFontSeach_eFontListChanged() Handles ctlFontSearch.eFontListChanged

        ctlTabCompareFonts.mRefreshFontDisplay()

    End Sub

    ''' <summary>
    ''' Passes FontSearch as the list kind.
    ''' </summary>
    Private Sub CtlFontSeach_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlFontSearch.eFontSelectionChanged

        RefreshFontViews(pSelectedFont, False, True, eFontListSelection.FontSearch)

    End Sub

    Private Sub ctlFontSearch_eFinishedSelectingFonts() Handles ctlFontSearch.eFinishedSelectingFonts
        'Purpose:   To update the font counts at the top of the font comparision list.
        '           Saves multiple calls to control Invalidate method.

        ctlTabCompareSelected.mRefreshFontCounts()

    End Sub

#End Region

#Region " Form Closing "

    ''' <summary>
    ''' Saves settings, stores the font-index options in the settings store, and shows the modal
    ''' license dialog at shutdown for unregistered copies. It then drops its references to the
    ''' logger, enumerators and status object.
    ''' </summary>
    Private Sub CloseForm()
        Dim frm As frmShareware
        Dim bIndexRefreshOnStartup As Boolean = False
        Dim sFolderListCSV As String = ""

        Call SaveSettings()       'save the settings

        ' The two index options are copied from oGlobal.pFontIndexOptions into the settings store
        ' under their own keys. This happens after SaveSettings has already run.
        bIndexRefreshOnStartup = oGlobal.pFontIndexOptions.pRefreshIndexOnAppStart
        sFolderListCSV = oGlobal.pFontIndexOptions.pFolderListCSV

        oGlobal.Settings.SetValue(SettingKey.IndexRefreshOnStartup, bIndexRefreshOnStartup)
        oGlobal.Settings.SetValue(SettingKey.IndexFolderListCSV, sFolderListCSV)

        'Purpose:   Clean-up resources to help ensure fastest unload time as possible

        If IsRuntime() Then
            ' The dialog appears only when IsRuntime() is true and the copy is not registered. It
            ' is modal, so shutdown waits until the user closes it.
            If oGlobal.IsRegistered = False Then
                'put up a modal message 
                frm = New frmShareware(frmShareware.LicenseDisplayMode.ShutDown)
                Call frm.ShowDialog()
                Call frm.Dispose()
                frm = Nothing
            End If
        End If

        _Logger = Nothing
        oInstalledFonts = Nothing
        oEnumFontFolder = Nothing
        oEnumFontGroup = Nothing
        oStatus = Nothing

    End Sub

#End Region

#Region " SELECT FIRST FONT "

    ''' <summary>
    ''' Asks the listview of the active list to select its first row. If no list kind matches,
    ''' oListView stays Nothing and nothing happens.
    ''' </summary>
    Public Sub SelectFirstFont()

        Dim oFonts As cFontFamilyCollection = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim oListView As ctlFontListview = Nothing

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts
                oFonts = oInstalledFonts.pFontList
                oListView = ctlInstalledFonts.ctlFLV

            Case eFontListSelection.UninstalledFonts
                oFonts = oEnumFontFolder.pFontList
                oListView = ctlFontFiles.ctlFLV

            Case eFontListSelection.FontGroups
                oFonts = oEnumFontGroup.pFontList
                oListView = ctlFontGroups.ctlFLV

            Case eFontListSelection.FontSearch
                oFonts = oEnumFontSearch.pFontList
                oListView = ctlFontSearch.ctlFLV

        End Select

        If oListView IsNot Nothing Then
            oListView.mSelectFirst()

        End If


    End Sub

    ''' <summary>
    ''' Clears the font and API font on every display tab and redraws each one. The menu label shows
    ''' that nothing is selected, and both comparison lists are always emptied.
    ''' </summary>
    Public Sub SelectNoFonts()
        'Purpose:   If the listview in the multi-font compare dialog is empty, we then need
        '           to blank out the fonts in the Font Display area.

        mnuSelectFontName.Text = "No fonts selected"

        ' Both properties are set to Nothing before mRefreshFontDisplay, so the redraw sees an
        ' empty state.
        ctlTabSingleChar.pFontFamily = Nothing
        ctlTabSingleChar.pApiFont = Nothing
        Call ctlTabSingleChar.mRefreshFontDisplay()

        ctlTabMultiChar.pFontFamily = Nothing
        ctlTabMultiChar.pApiFont = Nothing
        Call ctlTabMultiChar.mRefreshFontDisplay()

        ctlTabText.pFontFamily = Nothing
        ctlTabText.pApiFont = Nothing
        Call ctlTabText.mRefreshFontDisplay()

        ctlTabFontInfo.pApiFont = Nothing
        ctlTabFontInfo.pFontFamily = Nothing
        Call ctlTabFontInfo.mRefreshFontDisplay()

        ctlTabKeyboard.pFontFamily = Nothing
        ctlTabKeyboard.pApiFont = Nothing
        Call ctlTabKeyboard.mRefreshFontDisplay()

        ctlTabCompareFonts.mClearFontCompareList()
        ctlTabCompareSelected.mClearFontCompareList()


    End Sub


    ''' <summary>
    ''' Same as the overload above, except that the comparison lists are emptied only when
    ''' pIncludeFontCompareTab is True. This lets callers blank the display while keeping the
    ''' comparison lists.
    ''' </summary>
    Public Sub SelectNoFonts(ByVal pIncludeFontCompareTab As Boolean)
        'Purpose:   If the listview in the multi-font compare dialog is empty, we then need
        '           to blank out the fonts in the Font Display area.

        mnuSelectFontName.Text = "No fonts selected"

        ctlTabSingleChar.pFontFamily = Nothing
        ctlTabSingleChar.pApiFont = Nothing
        Call ctlTabSingleChar.mRefreshFontDisplay()

        ctlTabMultiChar.pApiFont = Nothing
        ctlTabMultiChar.pFontFamily = Nothing
        Call ctlTabMultiChar.mRefreshFontDisplay()

        ctlTabText.pApiFont = Nothing
        ctlTabText.pFontFamily = Nothing
        Call ctlTabText.mRefreshFontDisplay()

        ctlTabFontInfo.pApiFont = Nothing
        ctlTabFontInfo.pFontFamily = Nothing
        Call ctlTabFontInfo.mRefreshFontDisplay()

        ctlTabKeyboard.pApiFont = Nothing
        ctlTabKeyboard.pFontFamily = Nothing
        Call ctlTabKeyboard.mRefreshFontDisplay()

        If pIncludeFontCompareTab Then
            ctlTabCompareFonts.mClearFontCompareList()
            ctlTabCompareSelected.mClearFontCompareList()
        End If

    End Sub

#End Region

#Region " Licence Routine "

    ''' <summary>
    ''' Shows or hides the license menus, status label and message panel, and builds the window
    ''' title from the registration, beta and special-edition values.
    ''' </summary>
    Public Sub SetLicenseCosmetics()
        'Purpose:   Make any needed window modifications based on reg status

        Dim bReg As Boolean

        bReg = oGlobal.IsRegistered

        tsReg.Visible = Not bReg
        mnuHelpEnterLicenseKey.Visible = Not bReg
        mnuHelpObtainLicenseKey.Visible = Not bReg
        mnuHelpOrderFormPayPal.Visible = Not bReg
        mnuHelpLicenseInfo.Visible = Not bReg
        mnuHelpLicenseLine.Visible = Not bReg
        ' For example, with appName "App", an unregistered copy is titled "App - This unlicensed
        ' software is for evaluation use only."
        If bReg Then
            Me.Text = oGlobal.appName
        Else
            Me.Text = oGlobal.appName & " - This unlicensed software is for evaluation use only."
        End If
        ' Replace changes every occurrence of appName in the title. An unregistered beta would
        ' read "App BETA - This unlicensed software is for evaluation use only."
        If oGlobal.appVersionIsBeta Then Me.Text = Me.Text.Replace(oGlobal.appName, oGlobal.appName & " BETA")
        ctlMessagePanel.Visible = Not bReg
        ' A registered special edition shows the upgrade menu and the license separator again. If
        ' its tag is non-empty, the title is rebuilt as "App - tag", which drops any BETA suffix
        ' added above.
        If oGlobal.appIsSpecialEdition = True And bReg = True Then
            mnuHelpSpecialUpgradeOffer.Visible = True
            mnuHelpSpecialUpgradeOffer.Text = oGlobal.appSpecialEditionUpgradeMenuText
            If oGlobal.appSpecialEditionTag.Length > 0 Then Me.Text = oGlobal.appName & " - " & oGlobal.appSpecialEditionTag
            mnuHelpLicenseLine.Visible = True
        Else
            mnuHelpSpecialUpgradeOffer.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The license dialog is owned by this form, so it is placed relative to it. The cosmetics are
    ''' reapplied afterwards, because registering in the dialog changes what should be visible.
    ''' </summary>
    Private Sub tsReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsReg.Click

        Dim frmLIC As New frmShareware(frmShareware.LicenseDisplayMode.InApplication) 'form instance
        Call frmLIC.ShowDialog(Me)                      'bring up with ownership so that it is placed properly
        Call frmLIC.Dispose()                           'clean out of memory

        'reset any license dependent cosmetics 
        Call SetLicenseCosmetics()

    End Sub

#End Region

#Region " JUMP TO CHAR "

    ''' <summary>
    ''' Converts an ANSI code to a character and looks up its position in the single-character
    ''' panel. Both character views then move to that position.
    ''' </summary>
    Private Sub JumpToChar(ByVal pANSI As Integer)
        Dim nCharPos As Integer = -1

        nCharPos = ctlTabSingleChar.ctlCharPanel.pIndexOfANSI(Chr(pANSI))

        ' pIndexOfANSI returns -1 when the character is not in the panel, and in that case neither
        ' view moves.
        If nCharPos > -1 Then

            ' Unlike the panel click handlers, which pass the code itself, this sets pCharVal to a
            ' panel position.
            ctlTabSingleChar.pCharVal = nCharPos
            ctlTabMultiChar.pSelectedCharPosition = nCharPos

        End If     'CHAR POSITION

    End Sub

#End Region

#Region " Show Font Properties "

    ''' <summary>
    ''' Opens one font property window for each selected font in the active list, or for each
    ''' checked font when the list uses check boxes. When more than two fonts are selected, the user
    ''' is asked first.
    ''' </summary>
    Private Sub ShowFontProperties()

        Dim oFonts As cFontFamilyCollection = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim oLV As ListView = Nothing
        Dim oLX As ctlFontListview = Nothing
        Dim nIndex As Integer
        Dim sFileName As String
        Dim nSelectionCount As Integer

        Dim sMessage As String = ""
        Dim sBullets As String = ""
        Dim frmPS As New cPropertySheet
        Dim bListIsCheckBoxType As Boolean = False
        Dim bCheckedOrSelected As Boolean = False

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts
                oFonts = oInstalledFonts.pFontList
                oLV = ctlInstalledFonts.ctlFLV.lv
                oLX = ctlInstalledFonts.ctlFLV

            Case eFontListSelection.UninstalledFonts
                oFonts = oEnumFontFolder.pFontList
                oLV = ctlFontFiles.ctlFLV.lv
                oLX = ctlFontFiles.ctlFLV

            Case eFontListSelection.FontGroups
                oFonts = oEnumFontGroup.pFontList
                oLV = ctlFontGroups.ctlFLV.lv
                oLX = ctlFontGroups.ctlFLV

            Case eFontListSelection.FontSearch
                oFonts = oEnumFontSearch.pFontList
                oLV = ctlFontSearch.ctlFLV.lv
                oLX = ctlFontSearch.ctlFLV


        End Select

        ' CheckBoxes decides whether checked rows or selected rows count in the loop below.
        bListIsCheckBoxType = oLV.CheckBoxes
        nSelectionCount = oLX.pSelectionCount

        'check if there are too many property windows that will open :-)

        If nSelectionCount > 2 Then

            sMessage = "You have " & nSelectionCount & " fonts selected."

            sBullets = "This will open " & nSelectionCount & " Properties windows, one for each font." & vbCrLf & vbCrLf &
                        "Do you want to continue?"

            ' Answering No leaves the method before any window opens. Any other result continues.
            If cTaskDialog.MessageBox(oGlobal.appName,             'app name
                                sMessage,                       'brief message
                                sBullets,                       'details to be placed in toggle area of dialog
                                "",                     'checkbox caption
                                "",                                 'verification text (never used)
                                "",
                                eTaskDialogButtons.YesNo,           'button selection
                                eSysIcons.Question,                 'icon here
                                Nothing) = Windows.Forms.DialogResult.No Then Exit Sub  'no graphic so use standard icon

        End If


        ' One cPropertySheet instance is reused. For each matching row, its file name is replaced
        ' before ShowProperties is called.
        For Each oLVI As ListViewItem In oLV.Items

            If bListIsCheckBoxType Then                 'test for check or select
                ' And binds tighter than Or, so this reads Checked Or (Selected And
                ' nSelectionCount = 0). A checked row always counts, and a merely selected row
                ' counts only when the selection count is zero.
                bCheckedOrSelected = oLVI.Checked Or oLVI.Selected And nSelectionCount = 0
            Else
                bCheckedOrSelected = oLVI.Selected
            End If

            If bCheckedOrSelected Then              'check for state
                ' The listview row is mapped to its index in the font collection, and that index
                ' is used to fetch the font whose file is shown.
                nIndex = GetFontFamilyListIndex(oLVI)         'get font idex
                oFont = oFonts.Item(nIndex)             'get font from font collection
                sFileName = oFont.pFontFile             'get font file name
                frmPS.sFileName = sFileName             'enter font to be displayed
                Call frmPS.ShowProperties()             'display font properties
            End If
        Next

        ' Releases the form's reference to the property sheet once every window has been
        ' requested.
        frmPS = Nothing                                 'clean up resources

    End Sub

#End Region

End Class
End Namespace
