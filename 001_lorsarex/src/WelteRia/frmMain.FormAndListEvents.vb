' Sets up and drives the main font-browser window. The constructor creates one enumerator for
' installed fonts and two folder enumerators, then builds the controls while reporting progress on
' the splash. Load reads the installed fonts first and only then gives that result to the folder
' and group controls and the two compare tabs, before showing the window and hiding the splash.
' mnActiveFontList, set from the font-list tab index, decides which enumerator and list view the
' compare tabs, first-font selection and property sheets use. Check and selection events from each
' list feed the compare-selected list and RefreshFontViews.
Option Strict On
Option Explicit On

Imports WelteRia.modGlobals
Imports WelteRia.cEnumFonts
Imports WelteRia.cEnumFontFolder
Imports WelteRia.cFontAPI

Namespace WelteRia
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exposes _BatchSelectingFonts, which is True only while ctlTabCompareFonts_eFontDoubleClick
    ''' is selecting fonts by file name, and False at every other time.
    ''' </summary>
    Public ReadOnly Property pBatchSelectingFonts As Boolean
        Get
            Return _BatchSelectingFonts
        End Get
    End Property

    ''' <summary>
    ''' Load hands this logger to ctlInstalledFonts only for the font read and closes the log at the
    ''' end of startup. FormClosing then sets the field to Nothing.
    ''' </summary>
    Public Property pLogger() As cLogger
        Get
            Return _Logger
        End Get
        Set(ByVal value As cLogger)
            _Logger = value
        End Set
    End Property

    ''' <summary>
    ''' Every field is assigned before InitializeComponent. Adding controls raises ControlAdded, and
    ''' its handler reads _Splash, so _Splash must already be set. Load later copies mnFontThrottle
    ''' and mnIncludePostscript into oInstalledFonts.
    ''' </summary>
    Public Sub New(ByVal pLogger As cLogger, ByRef pSplash As WelteRia.frmSplash)
        MyBase.New()

        oInstalledFonts = New cEnumFonts
        oEnumFontFolder = New cEnumFontFolder
        oEnumFontGroup = New cEnumFontFolder
        oStatus = New cStatusBar(Me)
        mnActiveFontList = FontListSelection.InstalledFonts
        mnFontThrottle = 5000
        mnIncludePostscript = True
        _BatchSelectingFonts = False
        ' Holds one stored selection per font list. It is indexed by CInt(mnActiveFontList), which
        ' comes from tabFonts.SelectedIndex, so its slots 0 to 2 line up with the tab positions.
        ' Each slot starts as Nothing.
        moFontSelectionArray = New Object() {Nothing, Nothing, Nothing}
        _Logger = pLogger
        _Splash = pSplash
        _Splash.Owner = Me

        _Logger.WriteLine("Main UI - InitializeComponent start", True)
        Me.InitializeComponent()
        Me.DoubleBuffered = True
        _Logger.WriteLine("Main UI - InitializeComponent end", True)
    End Sub

    Public Sub App_Idle(ByVal sender As Object)
    End Sub

    ''' <summary>
    ''' Fires once for each control that InitializeComponent adds. Each control's name is shown on
    ''' the splash as a progress message.
    ''' </summary>
    Private Sub frmMain_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = "Loaded " + e.Control.Name
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    ''' <summary>
    ''' The order is fixed. Settings and UI cosmetics are restored first, then installed fonts are
    ''' read, then the folder, group and compare controls are given the result. The splash is
    ''' dismissed only after the window has been shown.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oSplash As frmSplash = Nothing
        Dim frmLicense As frmShareware = Nothing
        Dim frmExpire As frmExpired = Nothing

        _Logger.WriteLine("Loading Printer's Apprentice", True)
        oSplash = _Splash
        BindDropDownMenuEvents()
        RestoreSettings()
        SetMenuIcons(Me)
        SetToolBarIcons(Me)
        CheckForPrinters(Me)
        SetMainUiTabIcons(Me)
        mnuHelpTest.Visible = Not IsRuntime()
        SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))
        tsLabel1.Text = ""
        tsLabel2.Text = ""
        tsProgress.Visible = False
        _Logger.WriteLine("Form position & UI restored", True)
        ' These values are copied after RestoreSettings and before ReadFonts, so the read uses
        ' whatever values the fields hold at this point.
        oInstalledFonts.IncludePostScript = mnIncludePostscript
        oInstalledFonts.FontThrottle = mnFontThrottle
        oSplash.lblCurrentFont.Text = ""
        oSplash.lblStatus.Text = "Reading fonts"
        oSplash.RefreshStatusLabels()
        _Logger.WriteLine("Enumerating fonts", True)
        ' The logger and splash are attached only for the initial read, so progress goes to both.
        ' pLogger is cleared right after ReadFonts returns.
        With Me.ctlInstalledFonts
            .pLogger = _Logger
            .SplashScreen = oSplash
            .EnumFonts = oInstalledFonts
            .ReadMode = FontReadMode.Initial
            .ReadFonts()
            .pLogger = Nothing
        End With

        _Logger.WriteLine("Fonts enumerated", True)
        ' Both folder enumerators get the installed-font enumerator. This has to happen after
        ' ReadFonts, or they would see an unread list.
        oEnumFontFolder.InstalledFonts = oInstalledFonts
        Me.ctlFontFiles.EnumFontFolder = oEnumFontFolder

        oEnumFontGroup.InstalledFonts = oInstalledFonts
        Me.ctlFontGroups.EnumFontFolder = oEnumFontGroup

        ' The compare tabs start on the installed list, which matches the InstalledFonts value the
        ' constructor gave mnActiveFontList.
        Me.ctlTabCompareFonts.pFontList = Me.ctlInstalledFonts.lvInstalled
        Me.ctlTabCompareFonts.pFontFamilyCollection = oInstalledFonts.FontList
        _Logger.WriteLine("Font List screen built", False)

        Me.ctlTabCompareSelected.pFontList = Me.ctlInstalledFonts.lvInstalled
        Me.ctlTabCompareSelected.pFontFamilyCollection = oInstalledFonts.FontList
        _Logger.WriteLine("Font Compare Selected screen built", False)

        'select the first font in the list
        With Me.ctlInstalledFonts
            ' Requires lvInstalled to hold at least one item. With an empty list, Items(0) raises
            ' an exception and the rest of Load does not run.
            .lvInstalled.Items(0).Selected = True
        End With
        _Logger.WriteLine("First font selected", False)

        SetInitialPropertySheetLocations()
        _Logger.WriteLine("Property sheets initialized", False)

        Me.ctlFontFiles.mRestoreSettings()

        SetLicenseCosmetics()
        Me.ctlTabCompareFonts.mRefreshFontDisplay()

        ' Show and DoEvents let the main window appear before the splash fades and hides. The
        ' startup log is closed as the last step.
        Me.Show()
        Application.DoEvents()
        _Logger.WriteLine("Main window loaded", False)
        oSplash.FadeOut()
        oSplash.Hide()
        oSplash = Nothing
        _Logger.WriteLine("Finshed load", False)
        _Logger.CloseLog()
    End Sub

    Private Sub mnuHelpTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpTest.Click

    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' On each activation, the on-screen keyboard's case is copied from Caps Lock only when the
        ' two differ.
        If IsKeyLocked(Keys.CapsLock) = Me.ctlTabKeyboard.ctlKeyboard.pUpperCase Then
            'dont do anything, the two match. clicks on the shift/capslock buttons would be reported 
            'here as mismatches since that handler comes first then the form process key
        Else
            Me.ctlTabKeyboard.ctlKeyboard.pUpperCase = IsKeyLocked(Keys.CapsLock)
        End If
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved first, so a long shareware dialog cannot affect them. The dialog is
        ' shown only in a runtime build when the copy is unregistered. After that, the shared
        ' enumerators and the status bar object are released.
        SaveSettings()
        If IsRuntime() Then
            If oGlobal.IsRegistered = False Then
                Dim oLicense As New frmShareware(frmShareware.LicenseDisplayMode.ShutDown)
                oLicense.ShowDialog()
                oLicense.Dispose()
                oLicense = Nothing
            End If
        End If

        _Logger = Nothing
        oInstalledFonts = Nothing
        oEnumFontFolder = Nothing
        oEnumFontGroup = Nothing
        oStatus = Nothing
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each key press is drawn on the on-screen keyboard as Pressed, and KeyUp returns that key
        ' to Normal.
        Me.ctlTabKeyboard.ctlKeyboard.RedrawKey(e, ctlKeyboard.KeyState.Pressed)
    End Sub

    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Me.ctlTabKeyboard.ctlKeyboard.RedrawKey(e, ctlKeyboard.KeyState.Normal)

        ' Delete acts only on the list control that has focus, matched by its lowercased name. For
        ' example, ActiveControl "ctlFontFiles" becomes "ctlfontfiles", which runs DeleteFonts on
        ' that control. Any other focused control ignores the key. Each branch also refreshes that
        ' list's status bar.
        Select Case e.KeyCode
            Case Keys.Delete
                Dim sName As String = Me.ActiveControl.Name.ToLower

                If sName = "ctlInstalledFonts".ToLower Then
                    UninstallFonts()
                    Me.ctlInstalledFonts.UpdateStatusBar()
                    Exit Select
                End If

                If sName = "ctlFontFiles".ToLower Then
                    Me.ctlFontFiles.DeleteFonts()
                    Me.ctlFontFiles.UpdateStatusBar()
                    Exit Select
                End If

                If sName = "ctlFontGroups".ToLower Then
                    Me.ctlFontGroups.DeleteFonts()
                    Me.ctlFontGroups.UpdateStatusBar()
                    Exit Select
                End If

        End Select

    End Sub

    Private Sub frmMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' Opens the application help file with no parent control, whatever control raised the
        ' request.
        Help.ShowHelp(Nothing, oGlobal.appHelpFile)
    End Sub

    ''' <summary>
    ''' Renames the Copy menu item to match the selected main tab, comparing tab text
    ''' case-insensitively. A tab not listed here leaves the previous caption in place, and a
    ''' missing selection changes nothing.
    ''' </summary>
    Private Sub tabPreview_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Dim sTab As String = ""
        If tabMain.SelectedTab Is Nothing Then

            'do nothing
        Else
            sTab = Me.tabMain.SelectedTab.Text
            Select Case sTab.ToLower
                Case TabNameStrings.TAB_SINGLE.ToLower
                    mnuEditCopy.Text = "Copy Character"

                Case TabNameStrings.TAB_MULTI.ToLower
                    mnuEditCopy.Text = "Copy Character"

                Case TabNameStrings.TAB_TEXT.ToLower
                    mnuEditCopy.Text = "Copy Text"

                Case TabNameStrings.TAB_KEYBOARD.ToLower
                    mnuEditCopy.Text = "Copy Keyboard"

                Case TabNameStrings.TAB_FONTINFO.ToLower
                    mnuEditCopy.Text = "Copy"

                Case TabNameStrings.TAB_COMPARE.ToLower
                    mnuEditCopy.Text = "Copy"

                Case TabNameStrings.TAB_COMPARE_SELECTED.ToLower
                    mnuEditCopy.Text = "Copy"

            End Select
        End If
    End Sub

    Private Sub tabFonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabFonts.SelectedIndexChanged
        'update the internal font information
        Me.mnActiveFontList = CType(tabFonts.SelectedIndex, FontListSelection)

        ' Each branch points both compare tabs at the chosen list's font collection, list view and
        ' source. The installed branch does not set pEnumFontFolder, so that property keeps
        ' whatever the previous branch assigned.
        Select Case Me.mnActiveFontList
            Case FontListSelection.InstalledFonts
                Me.ctlTabCompareFonts.pFontFamilyCollection = Me.oInstalledFonts.FontList
                Me.ctlTabCompareFonts.pFontList = Me.ctlInstalledFonts.lvInstalled
                Me.ctlTabCompareFonts.pFontListSelection = FontListSelection.InstalledFonts

                Me.ctlTabCompareSelected.pFontFamilyCollection = oInstalledFonts.FontList
                Me.ctlTabCompareSelected.pFontList = ctlInstalledFonts.lvInstalled
                Me.ctlTabCompareSelected.pFontListSelection = FontListSelection.InstalledFonts

            Case FontListSelection.UninstalledFonts
                Me.ctlTabCompareFonts.pFontFamilyCollection = Me.oEnumFontFolder.FontList
                Me.ctlTabCompareFonts.pFontList = Me.ctlFontFiles.lvFonts
                Me.ctlTabCompareFonts.pEnumFontFolder = Me.oEnumFontFolder
                Me.ctlTabCompareFonts.pFontListSelection = FontListSelection.UninstalledFonts

                Me.ctlTabCompareSelected.pFontFamilyCollection = Me.oEnumFontFolder.FontList
                Me.ctlTabCompareSelected.pFontList = Me.ctlFontFiles.lvFonts
                Me.ctlTabCompareSelected.pEnumFontFolder = Me.oEnumFontFolder
                Me.ctlTabCompareSelected.pFontListSelection = FontListSelection.UninstalledFonts

            Case FontListSelection.FontGroups
                Me.ctlTabCompareFonts.pFontFamilyCollection = Me.oEnumFontGroup.FontList
                Me.ctlTabCompareFonts.pFontList = Me.ctlFontGroups.lvFonts
                Me.ctlTabCompareFonts.pEnumFontFolder = Me.oEnumFontGroup
                Me.ctlTabCompareFonts.pFontListSelection = FontListSelection.FontGroups

                Me.ctlTabCompareSelected.pFontFamilyCollection = Me.oEnumFontGroup.FontList
                Me.ctlTabCompareSelected.pFontList = Me.ctlFontGroups.lvFonts
                Me.ctlTabCompareSelected.pEnumFontFolder = Me.oEnumFontGroup
                Me.ctlTabCompareSelected.pFontListSelection = FontListSelection.FontGroups

        End Select
        ' Redraws the views with the selection stored for the new list. A slot that was never
        ' filled passes Nothing.
        RefreshFontViews(CType(moFontSelectionArray(CType(mnActiveFontList, Integer)), cFontFamily), True, True, FontListSelection.None)

    End Sub

    ''' <summary>
    ''' A code of -1 means the double-click hit no character. Any other code switches to the
    ''' single-character tab and shows that code there.
    ''' </summary>
    Private Sub ctlTabMultiChar_PanelDoubleClick(ByRef pSelectedCharacterCode As Integer) Handles ctlTabMultiChar.PanelDoubleClick
        Dim nANSI As Integer = pSelectedCharacterCode
        If pSelectedCharacterCode = -1 Then
            'nothing selected so ignore
            Return
        End If
        Me.tabMain.SelectedTab = tabSingleChar
        Me.CtlTabSingleChar.pCharVal = nANSI
    End Sub

    Private Sub ctlTabCompareFonts_eFontDoubleClick(ByVal pFontFile As String) Handles ctlTabCompareFonts.eFontDoubleClick
        Dim nLoop As Integer = -1

        ' The flag brackets the whole selection, so pBatchSelectingFonts reads True while
        ' SelectFontsByFileName runs on the active list.
        _BatchSelectingFonts = True
        Select Case Me.mnActiveFontList
            Case FontListSelection.InstalledFonts
                Me.ctlInstalledFonts.SelectFontsByFileName(pFontFile, True)
                Me.ctlInstalledFonts.UpdateStatusBar()

            Case FontListSelection.UninstalledFonts
                Me.ctlFontFiles.SelectFontsByFileName(pFontFile, True)
                Me.ctlFontFiles.UpdateStatusBar()

            Case FontListSelection.FontGroups
                Me.ctlFontGroups.SelectFontsByFileName(pFontFile, True)
                Me.ctlFontGroups.UpdateStatusBar()
        End Select

        _BatchSelectingFonts = False
    End Sub

    Private Sub ctlFontFiles_eControlLoading(ByVal pMessage As String) Handles ctlFontFiles.eControlLoading
        ' Forwards the folder control's loading messages to the splash while it exists.
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub CtlFontFiles_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlFontFiles.FontSelectionChanged
        ' Passes UninstalledFonts as the source, whereas the installed-list handler passes None.
        RefreshFontViews(pSelectedFont, False, True, FontListSelection.UninstalledFonts)
    End Sub

    Private Sub ctlFontFiles_FolderPathChanged(ByVal pFolderPath As String) Handles ctlFontFiles.FolderPathChanged
        ' A folder change refreshes the compare-fonts tab so it redraws from the folder's new
        ' contents.
        Me.ctlTabCompareFonts.mRefreshFontDisplay()
    End Sub

    Private Sub ctlFontFiles_FontCheckChanged(ByVal pLI As ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlFontFiles.FontCheckChanged
        ' The compare-selected tab is pointed at this list on every check change, so it always
        ' follows the list that was checked last. Tag must hold the item's integer index into
        ' oEnumFontFolder.FontList.
        Me.ctlTabCompareSelected.pFontList = ctlFontFiles.lvFonts
        Me.ctlTabCompareSelected.pFontFamilyCollection = oEnumFontFolder.FontList

        If pChecked Then
            ' The third argument is False during mass selection and True for a single check.
            Me.ctlTabCompareSelected.lstFonts.AddEntry(pLI.Text, CInt(pLI.Tag), Not pIsMassSelecting)
        Else
            Me.ctlTabCompareSelected.lstFonts.RemoveEntry(pLI.Text, CInt(pLI.Tag))
        End If
    End Sub

    Private Sub ctlFontFiles_PropertyPanelClosed() Handles ctlFontFiles.PropertyPanelClosed
        Me.mnuViewFontFilesFontProperties.Checked = False
    End Sub

    Private Sub ctlFontGroups_eControlLoading(ByVal pMessage As String) Handles ctlFontGroups.eControlLoading
        ' Forwards the group control's loading messages to the splash while it exists.
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlFontGroups_FolderPathChanged(ByVal pFolderPath As String) Handles ctlFontGroups.FolderPathChanged
        Me.ctlTabCompareFonts.mRefreshFontDisplay()
    End Sub

    Private Sub ctlFontGroups_FontCheckChanged(ByVal pLI As ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlFontGroups.FontCheckChanged
        ' Same pattern as the font-files handler, but it uses the group list view and
        ' oEnumFontGroup's collection.
        Me.ctlTabCompareSelected.pFontList = ctlFontGroups.lvFonts
        Me.ctlTabCompareSelected.pFontFamilyCollection = oEnumFontGroup.FontList

        If pChecked Then
            Me.ctlTabCompareSelected.lstFonts.AddEntry(pLI.Text, CInt(pLI.Tag), Not pIsMassSelecting)
        Else
            Me.ctlTabCompareSelected.lstFonts.RemoveEntry(pLI.Text, CInt(pLI.Tag))
        End If
    End Sub

    Private Sub CtlFontGroups_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlFontGroups.FontSelectionChanged
        ' Passes FontGroups as the source of the selection.
        RefreshFontViews(pSelectedFont, False, True, FontListSelection.FontGroups)
    End Sub

    Private Sub ctlFontGroups_PropertyPanelClosed() Handles ctlFontGroups.PropertyPanelClosed
        Me.mnuViewFontGroupsFontProperties.Checked = False
    End Sub

#Region "Installed fonts"

    Private Sub ctlInstalledFonts_eControlLoading(ByVal pMessage As String) Handles ctlInstalledFonts.eControlLoading
        ' Forwards the installed list's loading messages to the splash while it exists.
        If IsNothing(_Splash) = False Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    Private Sub ctlInstalled_FontCheckChanged(ByVal pLI As System.Windows.Forms.ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean) Handles ctlInstalledFonts.FontCheckChanged
        ' Same pattern again. Tag indexes oInstalledFonts.FontList.
        Me.ctlTabCompareSelected.pFontList = ctlInstalledFonts.lvInstalled
        Me.ctlTabCompareSelected.pFontFamilyCollection = oInstalledFonts.FontList

        If pChecked Then
            Me.ctlTabCompareSelected.lstFonts.AddEntry(pLI.Text, CInt(pLI.Tag), Not pIsMassSelecting)
        Else
            Me.ctlTabCompareSelected.lstFonts.RemoveEntry(pLI.Text, CInt(pLI.Tag))
        End If

    End Sub

    Private Sub ctlInstalledFonts_FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily) Handles ctlInstalledFonts.FontSelectionChanged
        ' Passes None as the source for installed-font selections.
        RefreshFontViews(pSelectedFont, False, True, FontListSelection.None)
    End Sub

    Private Sub ctlInstalledFonts_PropertyPanelClosed() Handles ctlInstalledFonts.PropertyPanelClosed
        Me.mnuViewInstalledFontProperties.Checked = False
    End Sub
#End Region

    ''' <summary>
    ''' Selects and scrolls to the first item of the active list. mnActiveFontList must be one of
    ''' the three list values, or oFontList stays Nothing and .Items fails. An empty list is left
    ''' unchanged.
    ''' </summary>
    Public Sub SelectFirstFont()
        Dim olist As cFontFamilyCollection = Nothing
        Dim oFamily As cFontFamily = Nothing
        Dim oFontList As ListView = Nothing
        Select Case Me.mnActiveFontList
            Case FontListSelection.InstalledFonts
                olist = Me.oInstalledFonts.FontList
                oFontList = Me.ctlInstalledFonts.lvInstalled

            Case FontListSelection.UninstalledFonts
                olist = Me.oEnumFontFolder.FontList
                oFontList = Me.ctlFontFiles.lvFonts

            Case FontListSelection.FontGroups
                olist = Me.oEnumFontGroup.FontList
                oFontList = Me.ctlFontGroups.lvFonts

        End Select

        If oFontList.Items.Count > 0 Then
            oFontList.Items(0).Selected = True
            oFontList.Items(0).EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Resets every preview tab to the "No font selected" state. The same oApiFont value is given
    ''' to each tab, and each tab is redrawn. Both compare lists are always cleared.
    ''' </summary>
    Public Sub SelectNoFonts()
        mnuSelectFontName.Text = "No fonts selected"

        CtlTabSingleChar.pTitleBarText = "No font selected"
        CtlTabSingleChar.pFontFamily = Nothing
        Dim oApiFont As ENUMLOGFONT = Nothing
        CtlTabSingleChar.pApiFont = oApiFont
        CtlTabSingleChar.mRefreshFontDisplay()

        ctlTabMultiChar.pTitleBarText = "No font selected"
        ctlTabMultiChar.pApiFont = oApiFont
        ctlTabMultiChar.mRefreshFontDisplay()

        ctlTabText.pTitleBarText = "No font selected"
        ctlTabText.pApiFont = oApiFont
        ctlTabText.mRefreshFontDisplay()

        CtlTabFontInfo.pTitleBarText = "No font selected"
        CtlTabFontInfo.pApiFont = oApiFont
        CtlTabFontInfo.pFontFamily = Nothing
        CtlTabFontInfo.mRefreshFontDisplay()

        Me.ctlTabKeyboard.pTitleBarText = "No font selected"
        Me.ctlTabKeyboard.pApiFont = oApiFont
        Me.ctlTabKeyboard.mRefreshFontDisplay()

        Me.ctlTabCompareFonts.mClearFontCompareList()
        Me.ctlTabCompareSelected.mClearFontCompareList()
    End Sub

    ''' <summary>
    ''' Same reset as the parameterless overload, except that the compare lists are cleared only
    ''' when pIncludeFontCompareTab is True.
    ''' </summary>
    Public Sub SelectNoFonts(ByVal pIncludeFontCompareTab As Boolean)
        mnuSelectFontName.Text = "No fonts selected"

        CtlTabSingleChar.pTitleBarText = "No font selected"
        CtlTabSingleChar.pFontFamily = Nothing
        Dim oApiFont As ENUMLOGFONT = Nothing
        CtlTabSingleChar.pApiFont = oApiFont
        CtlTabSingleChar.mRefreshFontDisplay()

        ctlTabMultiChar.pTitleBarText = "No font selected"
        ctlTabMultiChar.pApiFont = oApiFont
        ctlTabMultiChar.mRefreshFontDisplay()

        ctlTabText.pTitleBarText = "No font selected"
        ctlTabText.pApiFont = oApiFont
        ctlTabText.mRefreshFontDisplay()

        CtlTabFontInfo.pTitleBarText = "No font selected"
        CtlTabFontInfo.pApiFont = oApiFont
        CtlTabFontInfo.pFontFamily = Nothing
        CtlTabFontInfo.mRefreshFontDisplay()

        Me.ctlTabKeyboard.pTitleBarText = "No font selected"
        Me.ctlTabKeyboard.pApiFont = oApiFont
        Me.ctlTabKeyboard.mRefreshFontDisplay()

        If pIncludeFontCompareTab = True Then
            Me.ctlTabCompareFonts.mClearFontCompareList()
            Me.ctlTabCompareSelected.mClearFontCompareList()
        End If
    End Sub

    ''' <summary>
    ''' Every license-related menu item, the tsReg item and the per-tab license panels are visible
    ''' exactly when the copy is unregistered. The title gets the evaluation suffix in that case.
    ''' </summary>
    Private Sub SetLicenseCosmetics()
        Dim bRegged As Boolean
        bRegged = oGlobal.IsRegistered
        tsReg.Visible = Not bRegged

        mnuHelpEnterLicenseKey.Visible = Not bRegged
        mnuHelpObtainLicenseKey.Visible = Not bRegged
        mnuHelpOrderFormPayPal.Visible = Not bRegged
        mnuHelpLicenseInfo.Visible = Not bRegged
        mnuHelpLicenseLine.Visible = Not bRegged

        If bRegged Then
            Me.Text = oGlobal.appName
        Else
            Me.Text = oGlobal.appName + " - Unlicensed Evaluation Copy"
        End If

        Me.CtlTabSingleChar.pnlLicense.Visible = Not bRegged
        Me.ctlTabMultiChar.pnlLicense.Visible = Not bRegged
        Me.ctlTabText.pnlLicense.Visible = Not bRegged
        Me.ctlTabKeyboard.pnlLicense.Visible = Not bRegged
        Me.ctlTabCompareFonts.pnlLicense.Visible = Not bRegged
        Me.ctlTabCompareSelected.pnlLicense.Visible = Not bRegged

    End Sub

    ''' <summary>
    ''' After the license dialog closes, the cosmetics are reapplied, so a key entered in the dialog
    ''' hides the license UI at once.
    ''' </summary>
    Private Sub tsReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsReg.Click
        Dim ofrm As New frmShareware(frmShareware.LicenseDisplayMode.InApplication)
        ofrm.ShowDialog(Me)
        ofrm.Dispose()
        SetLicenseCosmetics()
    End Sub

    ''' <summary>
    ''' Sets the same character code on both the single-character and multi-character tabs.
    ''' </summary>
    Private Sub JumpToChar(ByVal pANSI As Integer)
        'move selections into single char form
        Me.CtlTabSingleChar.pCharVal = pANSI
        'move selections into multi char form

        Me.ctlTabMultiChar.pCharVal = pANSI
    End Sub

    ''' <summary>
    ''' Opens one property window for each chosen font in the active list. A single cPropertySheet
    ''' is reused, and its sFileName is reset before each ShowProperties call.
    ''' </summary>
    Private Sub ShowFontProperties()
        Dim oFontList As ListView = Nothing
        Dim oCFF As cFontFamilyCollection = Nothing
        Dim oCF As cFontFamily = Nothing
        Dim nIndex As Integer
        Dim sFile As String
        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Dim oPS As cPropertySheet = Nothing

        oPS = New cPropertySheet

        Select Case Me.mnActiveFontList
            Case FontListSelection.InstalledFonts
                oCFF = Me.oInstalledFonts.FontList
                oFontList = Me.ctlInstalledFonts.lvInstalled

            Case FontListSelection.UninstalledFonts
                oCFF = Me.oEnumFontFolder.FontList
                oFontList = Me.ctlFontFiles.lvFonts

            Case FontListSelection.FontGroups
                oCFF = Me.oEnumFontGroup.FontList
                oFontList = Me.ctlFontGroups.lvFonts

        End Select

        ' Only checked items count here. For example, 3 checked fonts ask for confirmation first,
        ' and 2 checked fonts open two windows without asking.
        Dim nSelectCount As Integer = oFontList.CheckedItems.Count
        If nSelectCount > 2 Then
            sTitle = "You have " + CStr(nSelectCount) + " fonts selected."
            sMsg = "This will open " + CStr(nSelectCount) + " Properties windows, one for each font." + vbCrLf + vbCrLf + "Do you want to continue?"
            ' The task dialog options are set just before the Yes/No prompt. Answering No returns
            ' before any window opens.
            PSTaskDialog.cTaskDialog.ForceEmulationMode = True
            PSTaskDialog.cTaskDialog.UseToolWindowOnXP = False
            If PSTaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg, "", "", "", PSTaskDialog.eTaskDialogButtons.YesNo, PSTaskDialog.eSysIcons.Question, PSTaskDialog.eSysIcons.Information) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

        End If

        For Each oLI As ListViewItem In oFontList.Items
            'since the items can be highlight selected OR checked, we must check for either
            'action in the loop. if none of the fonts are checked then the item is 
            'highlight selected
            If oLI.Checked = True Or (oLI.Selected = True And nSelectCount = 0) Then
                ' Tag holds the item's index into the active collection, and that index gives the
                ' font file shown in the sheet.
                nIndex = CType(oLI.Tag, Integer)
                oCF = oCFF.Item(nIndex)
                sFile = oCF.sFontFile
                oPS.sFileName = sFile
                oPS.ShowProperties()
            End If
        Next
        oPS = Nothing
    End Sub


End Class
End Namespace
