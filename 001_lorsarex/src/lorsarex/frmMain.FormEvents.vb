' Holds the main window's construction and form-level event handling. The constructor links the
' logger and splash screen and sets up icons, menus and fonts once the designer controls exist.
' Load restores saved settings and reads the installed fonts while the splash is still shown. It
' then hands that one font enumerator to the folder, group and search enumerators and the two
' compare tabs, and only then closes the splash and the log. Other handlers put off closing while
' a background worker runs, hide to or restore from the tray, mirror key presses onto the
' on-screen keyboard, and send Delete to whichever font list has focus.
Namespace lorsarex
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Single enumerator of installed fonts; Load passes it to the three folder enumerators and to
    ''' both compare tabs, so they all work from its font list.
    ''' </summary>
    Dim WithEvents oInstalledFonts As New cEnumFonts

    ''' <summary>
    ''' Three separate instances of one type, one each for the files, groups and search tabs, so
    ''' each tab has its own enumeration and events.
    ''' </summary>
    Dim WithEvents oEnumFontFolder As New cEnumFontFolder
    Dim WithEvents oEnumFontGroup As New cEnumFontFolder
    Dim WithEvents oEnumFontSearch As New cEnumFontFolder

    Public oStatus As New cStatusBar(Me)

    ''' <summary>
    ''' Set through pBackgroundWorkerActive; while True, FormClosing cancels the close and records
    ''' it in _ClosePending.
    ''' </summary>
    Dim _BackgroundWorkerActive As Boolean = False
    Dim _ClosePending As Boolean = False

    ''' <summary>
    ''' Load copies mnIncludePostscript and mnFontThrottle into oInstalledFonts after
    ''' RestoreSettings, so they must hold their final values before font reading starts.
    ''' </summary>
    Dim mnActiveFontList As eFontListSelection = eFontListSelection.InstalledFonts
    Dim mnFontThrottle As Int32 = 5000
    Dim mnIncludePostscript As Boolean = True

    ''' <summary>
    ''' Last window state seen by Resize, used to act only on a change into or out of Minimized.
    ''' </summary>
    Dim nPrevWindowState As System.Windows.Forms.FormWindowState = FormWindowState.Normal

    Dim _BatchSelectingFonts As Boolean = False
    Dim moFontSelectionArray(3) As Object


    Public ReadOnly Property pBatchSelectingFonts As Boolean
        Get
            Return _BatchSelectingFonts
        End Get
    End Property

    Public Property pLogger As cLogger
        Get
            Return _Logger
        End Get
        Set(value As cLogger)
            _Logger = value
        End Set
    End Property

    Public Property pBackgroundWorkerActive As Boolean
        Get
            Return _BackgroundWorkerActive
        End Get
        Set(value As Boolean)
            _BackgroundWorkerActive = value
        End Set
    End Property


    ''' <summary>
    ''' Sets neither _Logger nor _Splash, and Load writes to both, so only the two-argument
    ''' constructor prepares the form for Load.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The splash is given this form as owner before InitializeComponent. Icon, toolbar and tab
    ''' setup follow InitializeComponent because the controls they change exist only after it.
    ''' </summary>
    Public Sub New(ByVal pLogger As cLogger, ByRef pSplash As frmSplash)

        DoubleBuffered = True
        moFullscreen = New cFullScreen

        _Logger = pLogger
        _Splash = pSplash
        _Splash.Owner = Me
        _Logger.WriteLine("Main UI - InitializeComponent start", True)

        InitializeComponent()
        SetMenuIcons(Me)
        SetToolBarIcons(Me)
        SetMainUiTabIcons(Me)
        SetMenuToolbarStyle(Me)

        CheckForPrinters(Me)

        TrayIcon.Text = oGlobal.appName
        mnuTrayOpen.Text = "Open " & oGlobal.appName

        BindDropDownMenuEvents()
        SetLicenseCosmetics()

        tsLabel1.Text = ""
        tsLabel2.Text = ""
        tsProgress.Visible = False


        ' The test menu shows only when IsRuntime returns False.
        mnuHelpTest.Visible = Not IsRuntime()

        SetFormFont(Me)

        _Logger.WriteLine("Main UI - InitializeComponent end", True)
        Debug.Print("Loaded")
    End Sub

    ''' <summary>
    ''' Keeps the keyboard tab's layout in step with the input language the user switches to.
    ''' </summary>
    Private Sub frmMain_InputLanguageChanged(sender As Object, e As InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged
        ctlTabKeyboard.pInputLanguage = e.InputLanguage
    End Sub


    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim dlgSplash As frmSplash = Nothing
        Dim dlgShare As frmShareware = Nothing
        Dim dlgExpired As frmExpired = Nothing

        _Logger.WriteLine("Loading Printer's Apprentice", True)

        dlgSplash = _Splash

        '===========================================================
        '
        ' get configuration information and set font lists volumes
        '


        RestoreSettings()
        _Logger.WriteLine("Form position & UI restored", True)

        '===========================================================
        '
        ' *VERY INTERESTING ... start enumeration here so the
        ' splash screen will show until after fonts have been 
        ' enumerated.  Thank goodness!
        '
        oInstalledFonts.IncludePostScript = mnIncludePostscript
        oInstalledFonts.FontThrottle = mnFontThrottle

        dlgSplash.lblCurrentFont.Text = ""
        dlgSplash.lblStatus.Text = "Reading fonts"
        dlgSplash.RefreshStatusLabels()

        _Logger.WriteLine("Enumerating fonts", True)

        ' The enumerator and the Initial read mode are set before ReadFonts, which runs inside
        ' Load so the splash stays up until it returns.
        ctlInstalledFonts.EnumFonts = oInstalledFonts
        ctlInstalledFonts.ReadMode = FontReadMode.Initial
        ctlInstalledFonts.ReadFonts()

        _Logger.WriteLine("Fonts enumerated", True)

        ' All three folder enumerators get the same installed-font object after ReadFonts has
        ' returned.
        oEnumFontFolder.InstalledFonts = oInstalledFonts
        ctlFontFiles.EnumFontFolder = oEnumFontFolder

        oEnumFontGroup.InstalledFonts = oInstalledFonts
        ctlFontGroups.EnumFontFolder = oEnumFontGroup

        oEnumFontSearch.InstalledFonts = oInstalledFonts
        ctlFontSearch.EnumFontFolder = oEnumFontSearch


        ' Both compare tabs read the installed-font list view and its family collection rather
        ' than keeping their own copies.
        ctlTabCompareFonts.pFontListView = ctlInstalledFonts.ctlFLV.lv
        ctlTabCompareFonts.pFontFamilyCollection = oInstalledFonts.pFontList
        _Logger.WriteLine("Font List screen built", False)

        ctlTabCompareSelected.pFontListView = ctlInstalledFonts.ctlFLV.lv
        ctlTabCompareSelected.pFontFamilyCollection = oInstalledFonts.pFontList
        _Logger.WriteLine("Font Compare Selected screen built", False)

        ' With an empty font list no item is selected and the step is skipped.
        If ctlInstalledFonts.ctlFLV.lv.Items.Count > 0 Then
            ctlInstalledFonts.ctlFLV.lv.Items(0).Selected = True
            _Logger.WriteLine("First font selected", False)
        End If

        '========================================================================
        '
        ' finish setting up UI
        '

        SetInitialPropertySheetLocations()
        _Logger.WriteLine("Property sheets initialized", False)

        '==============================================================================
        '
        ' restore font view settings from last run of program
        '

        RestoreFontviewSettings()

        ctlFontFiles.mRestoreSettings()

        ctlTabCompareFonts.mRefreshFontDisplay()

        '========================================================================
        '
        ' start font indexing depending on global setting
        '
        If oGlobal.pFontIndexOptions.pRefreshIndexOnAppStart Then oGlobal.pFontIndexer.mStart()

        _Logger.WriteLine("Main window loaded", False)

        ' The splash closes only after every load step above has finished, so it covers all
        ' startup work.
        dlgSplash.Close()
        dlgSplash = Nothing

        _Logger.WriteLine("Finshed load", False)


        ' The log is closed once loading ends.
        _Logger.CloseLog()
    End Sub

    Private Sub frmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Reads the Caps Lock state on each activation, since it may have changed while another
        ' window had focus, and assigns only when it differs.
        If IsKeyLocked(Keys.CapsLock) <> ctlTabKeyboard.ctlKeyboard.pUpperCase Then
            ctlTabKeyboard.ctlKeyboard.pUpperCase = IsKeyLocked(Keys.CapsLock)
        End If
    End Sub

    Private Sub frmMain_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing is deferred, not dropped: the request is cancelled and _ClosePending is set so
        ' it can be acted on later.
        If _BackgroundWorkerActive Then
            _ClosePending = True
            e.Cancel = True
        Else
            CloseForm()
        End If
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Dim nNewWindowState As FormWindowState = Me.WindowState
        Dim MinimizeToTray As Boolean = oGlobal.Settings.GetBool(SettingKey.MinimizeToTray)

        ' Returns before nPrevWindowState is updated, so with the setting off the stored state
        ' stays as it was when the setting was last on.
        If Not MinimizeToTray Then Exit Sub

        Select Case nNewWindowState

            ' Mono raises Resize while a window shown from the tray is still Minimized, so only the
            ' change into Minimized hides it.
            Case FormWindowState.Minimized
                If nPrevWindowState <> FormWindowState.Minimized Then
                    TrayIcon.Visible = True
                    Me.Visible = False
                End If

            Case FormWindowState.Normal
                ' Only a change from Minimized to Normal brings the window back and hides the tray
                ' icon; Normal to Normal does nothing.
                If nPrevWindowState = FormWindowState.Minimized Then
                    TrayIcon.Visible = False
                    Me.Visible = True
                End If

        End Select

        nPrevWindowState = nNewWindowState

    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Key-down and key-up both redraw the matching on-screen key, as pressed and then as
        ' normal.
        ctlTabKeyboard.ctlKeyboard.RedrawKey(e, eKeyState.Pressed)
    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ctlTabKeyboard.ctlKeyboard.RedrawKey(e, eKeyState.Normal)
        If e.KeyCode = Keys.Delete Then
            ' Each Case tests a Boolean against True, so the first control name that matches wins.
            ' For example, focus on ctlFontFiles gives "ctlfontfiles", which matches the second
            ' case. The status bar is refreshed after each delete.
            Dim ControlName As String = ActiveControl.Name.ToLower
            Select Case True

                Case Is = ControlName = "ctlInstalledFonts".ToLower
                    UninstallFonts()
                    ctlInstalledFonts.mUpdateStatusBar()

                Case Is = ControlName = "ctlFontFiles".ToLower
                    ctlFontFiles.DeleteFonts()
                    ctlFontFiles.mUpdateStatusBar()

                Case Is = ControlName = "ctlFontGroups".ToLower
                    ctlFontGroups.DeleteFonts()
                    ctlFontGroups.mUpdateStatusBar()

                Case Is = ControlName = "ctlFontSearch".ToLower
                    MsgBox("add delete handler...")

            End Select
        End If
    End Sub


    Private Sub frmMain_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' Opens the application help file with no parent control.
        Help.ShowHelp(Nothing, oGlobal.appHelpFile)
    End Sub


    Private Sub tabMain_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Dim sTab As String = ""

        ' The handler returns with no tab selected, which can happen while tabs are being removed
        ' or rebuilt.
        If tabMain.SelectedTab Is Nothing Then Exit Sub

        sTab = tabMain.SelectedTab.Text
        ' Tab titles are compared case-insensitively, so "Text" and "TEXT" both set "Copy Text"; a
        ' tab not listed leaves the menu text as it was.
        Select Case sTab.ToLower

            Case Is = TabNameStrings.TAB_SINGLE.ToLower
                mnuEditCopy.Text = "Copy Character"

            Case Is = TabNameStrings.TAB_MULTI.ToLower
                mnuEditCopy.Text = "Copy Character"

            Case Is = TabNameStrings.TAB_TEXT.ToLower
                mnuEditCopy.Text = "Copy Text"

            Case Is = TabNameStrings.TAB_KEYBOARD.ToLower
                mnuEditCopy.Text = "Copy Keyboard"

            Case Is = TabNameStrings.TAB_FONTINFO.ToLower
                mnuEditCopy.Text = "Copy"

            Case Is = TabNameStrings.TAB_COMPARE.ToLower

                mnuEditCopy.Text = "Copy"

            Case Is = TabNameStrings.TAB_COMPARE_SELECTED.ToLower

                mnuEditCopy.Text = "Copy"

        End Select

    End Sub


End Class
End Namespace
