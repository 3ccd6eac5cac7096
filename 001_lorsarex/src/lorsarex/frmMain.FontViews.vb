' Feeds the selected font into each preview tab control, runs the options dialog and applies only
' the settings that changed, and saves and restores the user's tab order as a comma-separated list
' of tab enum numbers. RefreshFontViews is the hub: it hands the font to every tab but redraws
' only the visible tab plus the info tab. It also records the font in moFontSelectionArray, keyed
' by the active font list. The remaining members keep menus, toolbar and splash status in step
' with the tab controls, fullscreen and tray state.
Imports System.IO

Namespace lorsarex
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "  Public Methods  "
    ''' <summary>
    ''' Every tab control gets the font's enumerated LOGFONT and family object even when hidden, so
    ''' switching tabs later shows the right font. Only the visible tab is redrawn now, which keeps
    ''' selection changes cheap. Passing Nothing clears the selection through SelectNoFonts and also
    ''' stores Nothing in the selection slot.
    ''' </summary>
    Public Sub RefreshFontViews(pSelectedFont As cFontFamily, pUpdateCompareTab As Boolean, pScrollCompareTab As Boolean, Optional pnActiveList As eFontListSelection = eFontListSelection.None)
        Dim lsFullName As String = ""
        Dim lsFaceName As String = ""
        Dim lsFontFile As String = ""
        Dim lsVendor As String = ""
        Dim lnCurrentTab As Integer = tabMain.SelectedIndex
        Dim lsTitlePanelText As String = ""
        Dim lsCurrentTabName As String = ""

        Debug.Print("Refresh font views|" & tabMain.SelectedIndex)

        If pSelectedFont IsNot Nothing Then
            lsFullName = pSelectedFont.pFullName
            lsFaceName = pSelectedFont.sFaceName
            lsFontFile = pSelectedFont.pFontFile
            lsVendor = pSelectedFont.pFontIndexRow.Vendor
            ' The name is lowercased and compared against lowercased literals, so the match
            ' ignores case. Renaming a TabPage in the designer would silently stop that tab from
            ' redrawing here.
            lsCurrentTabName = tabMain.SelectedTab.Name.ToLower

            ' "unknown" marks a font without a file on disk. Otherwise the title joins the full
            ' name and the bare file name, e.g. "Arial Bold - arialbd.ttf"; with "unknown" it is
            ' just "Arial Bold".
            If pSelectedFont.pFontFile <> "unknown" Then
                lsTitlePanelText = lsFullName & " - " & Path.GetFileName(pSelectedFont.pFontFile)
            Else
                lsTitlePanelText = lsFullName
            End If
            ' Menu captions name the current face and vendor so the select-by-name and
            ' select-by-vendor commands show what they will match.
            mnuSelectFontName.Text = "Select '" & lsFaceName & "' Fonts"
            mnuSelectFontVendor.Text = "Select '" & lsVendor & "' Fonts"

            With ctlTabSingleChar
                .pApiFont = pSelectedFont.tEnumLogFont
                .pFontFamily = pSelectedFont
                If lsCurrentTabName = "tabSingleChar".ToLower Then
                    .mRefreshFontDisplay()
                End If
            End With

            With ctlTabMultiChar
                .pApiFont = pSelectedFont.tEnumLogFont
                .pFontFamily = pSelectedFont
                If lsCurrentTabName = "tabMultiChar".ToLower Then
                    .mRefreshFontDisplay()
                End If
            End With

            With ctlTabText
                .pApiFont = pSelectedFont.tEnumLogFont
                .pFontFamily = pSelectedFont
                If lsCurrentTabName = "tabText".ToLower Then
                    .mRefreshFontDisplay()
                End If
            End With

            With ctlTabKeyboard
                .pApiFont = pSelectedFont.tEnumLogFont
                .pFontFamily = pSelectedFont
                If lsCurrentTabName = "tabKeyboard".ToLower Then
                    .mRefreshFontDisplay()
                End If
            End With

            ' Unlike the other tabs, the info tab redraws on every call, whichever tab is showing.
            With ctlTabFontInfo
                .pApiFont = pSelectedFont.tEnumLogFont
                .pFontFamily = pSelectedFont
                .mRefreshFontDisplay()
            End With

            ' The compare tabs are told which list is active through mnActiveFontList, not
            ' pnActiveList, so they follow the form's current list even when the caller names
            ' another slot.
            If pUpdateCompareTab Then
                With ctlTabCompareFonts
                    .pFontListSelection = mnActiveFontList
                    .mRefreshFontDisplay()
                End With
                With ctlTabCompareSelected
                    .pFontListSelection = mnActiveFontList
                    .mRefreshFontDisplay()
                End With
            End If

            ' Scrolling happens only when the compare list is not dirty, so a list waiting to be
            ' rebuilt is not scrolled to a stale position. The lookup is by file path, so a font
            ' whose path is "unknown" is searched for by that text.
            If pScrollCompareTab And ctlTabCompareFonts.pIsDirty = False Then
                ctlTabCompareFonts.ScrollToEntryByFileName(lsFontFile)
            End If

        Else
            SelectNoFonts()
        End If

        ' eFontListSelection.None means "use the active list", so the font is stored under
        ' mnActiveFontList. Any other value stores it under that list's slot instead.
        If pnActiveList = eFontListSelection.None Then
            moFontSelectionArray(mnActiveFontList) = pSelectedFont
        Else
            moFontSelectionArray(pnActiveList) = pSelectedFont
        End If

    End Sub
    ''' <summary>
    ''' The current settings are captured before the dialog opens and compared after OK, so only the
    ''' parts that actually changed are rebuilt. Cancel leaves everything as it was. The dialog is
    ''' disposed either way.
    ''' </summary>
    Public Sub ShowOptionsDialog(Optional pTab As eOptionsPage = eOptionsPage.General)
        Dim lfrmOptions As New frmOptions
        Dim lsResult As DialogResult
        Dim lbIsShowingFontPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        Dim bShowFullPath As Boolean = False
        Dim lsOldFontGroupFolder As String = oGlobal.FontGroupFolder
        Dim lsOldTabOrder As String = oGlobal.Settings.GetString(SettingKey.TabOrder)
        Dim lsTabOrder As String = ""

        Dim lnPreviousMode As eLvSelectionMode = oGlobal.Settings.GetInt(SettingKey.SelectionMode)
        Dim lsSelectionMode As eLvSelectionMode = eLvSelectionMode.Classic

        Dim lnPrevHiddenFonts As Boolean = oGlobal.Settings.GetBool(SettingKey.Windows7ShowHiddenFonts, False)
        Dim lnCurrHiddenFonts As Boolean = False

        ' These tabs write their current UI values into settings first, so the dialog opens with
        ' what is on screen rather than older saved values.
        ctlTabSingleChar.mSaveSettings()
        ctlTabMultiChar.mSaveSettings()
        ctlTabText.mSaveSettings()

        lfrmOptions.pOptionsMode = eOptionsMode.General
        lfrmOptions.pCurrentPage = pTab
        lsResult = lfrmOptions.ShowDialog(Me)
        ' DoEvents lets the main form repaint where the dialog was before the refresh work below
        ' starts.
        Application.DoEvents()

        Select Case lsResult
            Case Windows.Forms.DialogResult.OK
                ctlTabSingleChar.SetUserOptions()
                ctlTabMultiChar.SetUserOptions()
                ctlTabText.SetUserOptions()
                SetMenuIcons(Me)
                SetToolBarIcons(Me)
                SetMainUiTabIcons(Me)
                SetMenuToolbarStyle(Me)
                SetAccentBarColors(Me)
                ctlFontGroups.RefreshTreeIcons()

                ' RestoreTabOrder rebuilds every page, so it runs only when the saved order string
                ' differs from the one read before the dialog.
                lsTabOrder = oGlobal.Settings.GetString(SettingKey.TabOrder)
                If lsTabOrder <> lsOldTabOrder Then
                    RestoreTabOrder()
                End If

                bShowFullPath = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
                If lbIsShowingFontPath <> bShowFullPath Then
                    ctlInstalledFonts.mRefreshFontPaths()
                    ctlFontFiles.mRefreshFontPaths()
                End If

                ' A new font-group folder means the groups tree must be re-rooted at the new path.
                If lsOldFontGroupFolder <> oGlobal.FontGroupFolder Then
                    ctlFontGroups.SetUpRoot()
                End If

                ' The indexer is stopped before its folder list is edited and restarted
                ' afterwards. This keeps it from scanning while the old group folder is swapped
                ' for the new one.
                If lsOldFontGroupFolder <> oGlobal.FontGroupFolder Then
                    oGlobal.pFontIndexer.mStop()
                    oGlobal.pFontIndexOptions.pFontGroupsFolder = oGlobal.FontGroupFolder
                    oGlobal.pFontIndexOptions.mReplaceFolder(lsOldFontGroupFolder, oGlobal.FontGroupFolder)
                    oGlobal.pFontIndexer.mStart()
                End If

                ' The selection mode is pushed to all four font lists. The compare-selected tab is
                ' redrawn because it shows the lists' selections.
                lsSelectionMode = oGlobal.Settings.GetInt(SettingKey.SelectionMode)
                If lsSelectionMode <> lnPreviousMode Then
                    ctlInstalledFonts.pSelectionMode = lsSelectionMode
                    ctlFontFiles.pSelectionMode = lsSelectionMode
                    ctlFontGroups.pSelectionMode = lsSelectionMode
                    ctlFontSearch.pSelectionMode = lsSelectionMode
                    ctlTabCompareSelected.mRefreshFontDisplay()
                End If

                ' The hidden-fonts setting only matters on Windows 7 or later. The installed list
                ' is reloaded only when that value flipped.
                If IsWindows7OrBetter() Then
                    lnCurrHiddenFonts = oGlobal.Settings.GetBool(SettingKey.Windows7ShowHiddenFonts, False)
                    If lnCurrHiddenFonts <> lnPrevHiddenFonts Then
                        RefreshInstalledFonts()
                    End If
                End If

            Case Windows.Forms.DialogResult.Cancel

        End Select
        lfrmOptions.Dispose()
        lfrmOptions = Nothing
    End Sub
#End Region

#Region "  Control Events  "
    ''' <summary>
    ''' A single handler serves the title panels of five tab controls. The list-view index travels
    ''' with the event so install and uninstall act on the font the panel shows.
    ''' </summary>
    Private Sub CtlTabSingleChar_eTitlePanelActionClick(pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, pListviewIndex As Integer) Handles ctlTabSingleChar.eTitlePanelActionClick, ctlTabFontInfo.eTitlePanelActionClick, ctlTabMultiChar.eTitlePanelActionClick, ctlTabText.eTitlePanelActionClick, ctlTabKeyboard.eTitlePanelActionClick
        Select Case pAction
            Case ctlFontTitlePanel.eTitlePanelActionClickArgument.ActionInstall
                InstallSingleFont(pListviewIndex)
            Case ctlFontTitlePanel.eTitlePanelActionClickArgument.ActionUninstall
                UninstallSingleFont(pListviewIndex)
            Case ctlFontTitlePanel.eTitlePanelActionClickArgument.LaunchCreativeCloud
                oGlobal.pTypeKit.mLaunchCreativeCloud()
            Case ctlFontTitlePanel.eTitlePanelActionClickArgument.LaunchWindowsSettings
                LaunchWindowsSettingsFonts()
            Case ctlFontTitlePanel.eTitlePanelActionClickArgument.LaunchControlPanel
                LaunchWindowsControlPanelFonts()
        End Select
    End Sub
    ''' <summary>
    ''' The single-character tab's character set index is copied to the multi-character tab. The
    ''' link runs one way only; the multi tab has no handler back.
    ''' </summary>
    Private Sub CtlTabSingleChar_eCharacterSetIndexChanged(pCharacterSetIndex As Integer) Handles ctlTabSingleChar.eCharacterSetIndexChanged
        ctlTabMultiChar.pCharacterSetIndex = pCharacterSetIndex
    End Sub

    ''' <summary>
    ''' Loading messages go to the splash screen only while it exists. Once _Splash is gone they are
    ''' dropped. The handlers below do the same for the other tabs.
    ''' </summary>
    Private Sub CtlTabSingleChar_eControlLoading(pMessage As String) Handles ctlTabSingleChar.eControlLoading
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlTabMultiChar_eControlLoading(pMessage As String) Handles ctlTabMultiChar.eControlLoading
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlTabText_eControlLoading(pMessage As String) Handles ctlTabText.eControlLoading
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlTabKeyboard_eControlLoading(pMessage As String) Handles ctlTabKeyboard.eControlLoading
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub CtlTabFontInfo_eControlLoading(pMessage As String) Handles ctlTabFontInfo.eControlLoading
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlTabCompareFonts_eControlLoading(pMessage As String) Handles ctlTabCompareFonts.eControlLoading
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub
#End Region

#Region "  Private Functions  "
    ''' <summary>
    ''' Walks the pages in display order and matches each caption, lowercased, against the known tab
    ''' names. The matching enum numbers are joined with commas. Captions that match no name are
    ''' skipped. If anything throws, the default order string is used instead.
    ''' </summary>
    Private Function GetTabOrderString() As String
        Dim lsTabs As String = ""
        Dim lnLoop As Integer
        Dim lsTabName As String

        Try
            For lnLoop = 0 To tabMain.TabPages.Count - 1
                lsTabName = tabMain.TabPages.Item(lnLoop).Text.ToLower
                Select Case lsTabName
                    Case TabNameStrings.TAB_SINGLE.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabSingle) & ","
                    Case TabNameStrings.TAB_MULTI.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabMulti) & ","
                    Case TabNameStrings.TAB_TEXT.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabText) & ","
                    Case TabNameStrings.TAB_KEYBOARD.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabKeyboard) & ","
                    Case TabNameStrings.TAB_FONTINFO.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabFontInfo) & ","
                    Case TabNameStrings.TAB_COMPARE.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabFontList) & ","
                    Case TabNameStrings.TAB_COMPARE_SELECTED.ToLower : lsTabs &= CInt(TABORDER.enumTabOrder.tabCompareSelected) & ","
                End Select
            Next

        Catch ex As Exception
            lsTabs = modGlobals.DEFAULT_TABORDER
        End Try

        ' Removes the trailing comma left by the loop. An empty result stays empty.
        If Microsoft.VisualBasic.Right(lsTabs, 1) = "," Then
            lsTabs = lsTabs.Substring(0, lsTabs.Length - 1)
        End If

        Return lsTabs
    End Function

    ''' <summary>
    ''' Rebuilds tabMain from the saved order string. The string falls back to the default when it
    ''' is missing or empty, or when it lacks any digit 0 to 6. The page references are taken from
    ''' the form fields first, so clearing tabMain does not lose them.
    ''' </summary>
    Private Sub RestoreTabOrder()
        Dim lsTabs As String = ""

        Dim loSingleCharTab As TabPage = Me.tabSingleChar
        Dim loMultiCharTab As TabPage = Me.tabMultiChar
        Dim loTextTab As TabPage = Me.tabText
        Dim loKeyboardTab As TabPage = Me.tabKeyboard
        Dim loInfoTab As TabPage = Me.tabInfo
        Dim loCompareTab As TabPage = Me.tabCompare
        Dim loCompareSelectedTab As TabPage = Me.tabCompareSelected

        Dim lsTabArray() As String
        Dim lsDefaultTabs As String = modGlobals.DEFAULT_TABORDER
        Dim lb_Reset As Boolean = False
        Dim lb_HasAll As Boolean = False

        ' Layout is suspended across clearing and re-adding so the tab strip is laid out once, at
        ' ResumeLayout.
        tabMain.SuspendLayout()
        tabMain.Controls.Clear()
        lsTabs = oGlobal.Settings.GetString(SettingKey.TabOrder)
        If IsNothing(lsTabs) Then lsTabs = lsDefaultTabs
        If lsTabs.Length = 0 Then lsTabs = lsDefaultTabs

        ' The test only looks for each digit somewhere in the text, so "6,5,4,3,2,1,0" passes.
        ' Duplicates or extra numbers can still get through and are caught by the count check
        ' further down.
        lb_HasAll = lsTabs.IndexOf("0") > -1 And lsTabs.IndexOf("1") > -1 And lsTabs.IndexOf("2") > -1 And lsTabs.IndexOf("3") > -1 And lsTabs.IndexOf("4") > -1 And lsTabs.IndexOf("5") > -1 And lsTabs.IndexOf("6") > -1

        If Not lb_HasAll Then
            lsTabs = lsDefaultTabs
        End If

        Try
            lsTabArray = lsTabs.Split(","c)
            For lnLoop As Integer = LBound(lsTabArray) To UBound(lsTabArray)
                ' A non-numeric entry makes CInt throw, which triggers the reset. Numbers that
                ' match no enum member are skipped, which leaves fewer than seven pages.
                Select Case CInt(lsTabArray(lnLoop))
                    Case TABORDER.enumTabOrder.tabSingle : tabMain.TabPages.Add(loSingleCharTab)
                    Case TABORDER.enumTabOrder.tabMulti : tabMain.TabPages.Add(loMultiCharTab)
                    Case TABORDER.enumTabOrder.tabText : tabMain.TabPages.Add(loTextTab)
                    Case TABORDER.enumTabOrder.tabKeyboard : tabMain.TabPages.Add(loKeyboardTab)
                    Case TABORDER.enumTabOrder.tabFontInfo : tabMain.TabPages.Add(loInfoTab)
                    Case TABORDER.enumTabOrder.tabFontList : tabMain.TabPages.Add(loCompareTab)
                    Case TABORDER.enumTabOrder.tabCompareSelected : tabMain.TabPages.Add(loCompareSelectedTab)
                End Select
            Next
            ' Exactly seven pages must result; any other count, from missing or doubled entries,
            ' falls back to the fixed order.
            lb_Reset = tabMain.Controls.Count <> 7
        Catch ex As Exception
            lb_Reset = True
        End Try

        ' The fallback adds the pages in a fixed order: single, multi, text, keyboard, info,
        ' compare, compare-selected.
        If lb_Reset = True Then
            tabMain.Controls.Clear()
            tabMain.TabPages.Add(loSingleCharTab)
            tabMain.TabPages.Add(loMultiCharTab)
            tabMain.TabPages.Add(loTextTab)
            tabMain.TabPages.Add(loKeyboardTab)
            tabMain.TabPages.Add(loInfoTab)
            tabMain.TabPages.Add(loCompareTab)
            tabMain.TabPages.Add(loCompareSelectedTab)
        End If
        tabMain.ResumeLayout()

    End Sub
#End Region

#Region " Keyboard  "
    ''' <summary>
    ''' moFullscreen holds the maximized state. The toolbar button and the View menu item are both
    ''' updated so each shows the same checked state after every toggle.
    ''' </summary>
    Private Sub ToggleFullscreen()
        If moFullscreen.IsMaximized = False Then
            moFullscreen.Maximize(Me)
            tsFullscreen.Checked = True
            mnuViewFullScreen.Checked = True
            mnuViewFullScreen.CheckState = CheckState.Checked
        Else
            moFullscreen.Restore(Me)
            tsFullscreen.Checked = False
            mnuViewFullScreen.Checked = False
            mnuViewFullScreen.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Shows the form and hides the tray icon. nPrevWindowState is reset to Normal along with the
    ''' window, so the remembered state does not bring back an earlier maximized or minimized one.
    ''' </summary>
    Private Sub RestoreFromTray()
        Me.Visible = True
        TrayIcon.Visible = False
        nPrevWindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Normal
    End Sub
#End Region

#Region " Font Check Select  "
    Private Sub ctlFontSearch_FontCheckChanged(pLI As ListViewItem, pChecked As Boolean, pIsMassSelecting As Boolean) Handles ctlFontSearch.FontCheckChanged

    End Sub

    Private Sub ctlFontGroups_FontCheckChanged(pLI As ListViewItem, pChecked As Boolean, pIsMassSelecting As Boolean) Handles ctlFontGroups.FontCheckChanged

    End Sub

    Private Sub ctlFontFiles_FontCheckChanged(pLI As ListViewItem, pChecked As Boolean, pIsMassSelecting As Boolean) Handles ctlFontFiles.FontCheckChanged

    End Sub

    Private Sub ctlInstalled_FontCheckChanged(pLI As ListViewItem, pChecked As Boolean, pIsMassSelecting As Boolean) Handles ctlInstalledFonts.FontCheckChanged

    End Sub
#End Region

#Region "  Level 2 Menu Help  "
    ''' <summary>
    ''' Opens the shareware print form modally with no owner and disposes it as soon as it closes.
    ''' </summary>
    Private Sub mnuHelpTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpTest.Click
        Dim lfrmPrint As New frmSharewarePrint
        lfrmPrint.ShowDialog()
        lfrmPrint.Dispose()
        lfrmPrint = Nothing
    End Sub
#End Region

End Class
End Namespace
