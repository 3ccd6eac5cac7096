' Shows a modal dialog that lists fonts passed in by a host form, lets the user choose what
' happens to each font file after it is uninstalled (delete, copy to a folder, move to a folder,
' or leave in place), and then uninstalls them one at a time while updating the host form's views.
' Before showing it, the caller sets pFontsToUninstall, pHostForm, pFontFileSource and, for
' groups, pFontFileSourceName. Load fills the list view, restores saved options and re-runs the
' pFontFileSource setter. SetLinkLabel then checks the chosen option and enables OK. OK checks for
' file collisions, then UninstallFonts drives a cFontManager per font, writes a log and shows a
' summary. Settings are saved on OK and again on close.
Option Explicit On
Option Infer Off

Imports System.IO
Imports lorsarex.TaskDialog

Namespace lorsarex
Public Class frmUninstallFonts

    ''' <summary>
    ''' Holds cFontFamily objects, cast on each use. Each list view row stores its index into this
    ''' list in its Tag, so rows can be mapped back to fonts whatever order the view shows them in.
    ''' </summary>
    Private _FontsToUninstall As New ArrayList
    Private _ScreenMode As ScreenMode = ScreenMode.Idle
    Private _HostListView As ListView = Nothing
    Private _HostFontFamilyCollection As cFontFamilyCollection = Nothing
    Private _FontFileSource As eFontFileSource
    Private _FontFileSourceName As String = ""
    Private _HostForm As frmMain = Nothing

    ''''' Public proerties '''''
    Public Property pFontFileSourceName() As String
        Get
            Return _FontFileSourceName
        End Get
        Set(ByVal value As String)
            _FontFileSourceName = value
        End Set
    End Property

    ''' <summary>
    ''' Besides storing the value, the setter changes the window caption and header text and, for
    ''' groups, the layout. Load assigns the property to itself so these changes apply once the
    ''' controls and restored settings are in place.
    ''' </summary>
    Public Property pFontFileSource() As eFontFileSource
        Get
            Return _FontFileSource
        End Get
        Set(ByVal value As eFontFileSource)

            Dim pTitle As String = ""
            Dim pText As String = ""

            _FontFileSource = value
            ' A value with no matching case leaves pTitle and pText empty, so the header is set to
            ' blank strings.
            Select Case value
                Case eFontFileSource.FromFolder
                    Me.Text = "Uninstall Fonts"
                    pTitle = "Uninstall Fonts"
                    pText = "The fonts listed below will be uninstalled. Use the Options tab to change advanced settings."
                Case eFontFileSource.FromSearch
                    Me.Text = "Uninstall Fonts"
                    pTitle = "Uninstall Fonts"
                    pText = "The fonts listed below will be uninstalled. Use the Options tab to change advanced settings."
                Case eFontFileSource.FromGroups
                    ' Group mode forces Delete and hides grpFontFiles. Because Load re-runs this
                    ' setter after RestoreSettings, this overrides whatever option was saved.
                    rdoDelete.Checked = True
                    grpFontFiles.Visible = False
                    ' The anchors are cleared while grpLog is moved to 6,6 and then pinned to the
                    ' top-left, so it keeps that spot when the form is resized.
                    grpLog.Anchor = AnchorStyles.None
                    grpLog.Top = 6
                    grpLog.Left = 6
                    grpLog.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                    Me.Text = "Uninstall Font Group"
                    pTitle = "Uninstall Font Group"
                    ' Reads pFontFileSourceName, so the name must be set before this setter runs
                    ' or before Load re-runs it.
                    pText = "The fonts listed below, from the """ & pFontFileSourceName & """ Font Group, will be uninstalled. Use the Options tab to change advanced settings."
            End Select
            ctlDialogHeader.mSetText(pTitle, pText)
        End Set
    End Property

    Public Property pFontsToUninstall() As ArrayList
        Get
            Return _FontsToUninstall
        End Get
        Set(ByVal value As ArrayList)
            _FontsToUninstall = value
        End Set
    End Property

    Public Property pHostForm() As frmMain
        Get
            Return _HostForm
        End Get
        Set(ByVal value As frmMain)
            _HostForm = value
        End Set
    End Property


    Public Property pHostFontFamilyCollection() As cFontFamilyCollection
        Get
            Return _HostFontFamilyCollection
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _HostFontFamilyCollection = value
        End Set
    End Property

    Public Property pHostListView() As ListView
        Get
            Return _HostListView
        End Get
        Set(ByVal value As ListView)
            _HostListView = value
        End Set
    End Property

    '''''' Private Properties '''''
    Private Property nScreenMode() As ScreenMode
        Get
            Return _ScreenMode
        End Get

        Set(ByVal value As ScreenMode)
            ' The setter never writes _ScreenMode. Each mode only toggles the cursor, status
            ' label, progress bar and link label.
            Select Case value
                Case ScreenMode.Idle
                    Cursor = Windows.Forms.Cursors.Default
                    lblStatus.Visible = False
                    ProgressBar.Visible = False
                    lnkOptions.Visible = True
                    picTargetIcon.Visible = True

                Case ScreenMode.UninstallingFonts
                    Cursor = Windows.Forms.Cursors.WaitCursor
                    lblStatus.Text = "Uninstalling fonts"
                    lblStatus.Visible = True
                    ProgressBar.Visible = True
                    lnkOptions.Visible = False
                    picTargetIcon.Visible = True
                ' The status text is not set here. UninstallFonts writes lblStatus.Text before
                ' switching to this mode, so the summary is already in place when the label
                ' becomes visible.
                Case ScreenMode.DoneUninstallingFonts
                    Cursor = Windows.Forms.Cursors.Default
                    lblStatus.Visible = True
                    ProgressBar.Visible = False
                    lnkOptions.Visible = False
                    picTargetIcon.Visible = True

            End Select
            ' The uninstall loop runs on the UI thread, so the explicit refreshes and DoEvents
            ' make the new mode paint before the long work starts.
            lblStatus.Refresh()
            Me.Refresh()
            Application.DoEvents()
        End Set

    End Property

    ''''' Public methods ''''

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetFormFont(Me)
    End Sub

    ''''' Private methods ''''

    Private Sub mPositionPanels()
        ' Pins pnlBottom to the bottom of TabPage1 and stretches lvFonts over the space above it.
        ' The sizes are computed first and the anchors set afterwards, so later resizes keep the
        ' layout. For example, a page height of 400, a panel height of 60 and lvFonts.Top of 10
        ' give a panel top of 340 and a list height of 330.
        Dim pPageHt As Integer = 0
        Dim pPageWd As Integer = 0
        Dim pPanelHt As Integer = 0

        pPageHt = TabPage1.Height
        pPageWd = TabPage1.Width

        pPanelHt = pnlBottom.Height
        pnlBottom.Top = pPageHt - pPanelHt
        pnlBottom.Width = pPageWd
        pnlBottom.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        lvFonts.Height = pPageHt - pPanelHt - lvFonts.Top
        lvFonts.Width = pPageWd
        lvFonts.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    ''' <summary>
    ''' The order matters. RestoreSettings checks a radio button, which fires the shared
    ''' CheckedChanged handler. The list is filled before the count appears in the tab text and
    ''' before SetLinkLabel builds its sentence.
    ''' </summary>
    Private Sub frmUninstallFonts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Const pFrmCountText As String = "Fonts to Uninstall ({0})"
        Dim mFontFamily As cFontFamily
        Dim pLvItem As ListViewItem

        SetFontUnInstallDialogIcons(Me)
        nScreenMode = ScreenMode.Idle
        RestoreSettings()
        CenterFormToParent(_HostForm, Me)
        mPositionPanels()
        lvFonts.SmallImageList = GetSmallImageList()

        ' One row per font: the full name, the lower-cased file path, the file size and the
        ' "entry=value" ini pair. The row's Tag is the index f into pFontsToUninstall.
        For f As Integer = 0 To pFontsToUninstall.Count - 1
            mFontFamily = CType(pFontsToUninstall.Item(f), cFontFamily)
            pLvItem = New ListViewItem
            pLvItem.Text = mFontFamily.pFullName
            pLvItem.SubItems.Add(mFontFamily.pFontFile.ToLower)
            pLvItem.SubItems.Add(mFontFamily.sFontFileSize)
            pLvItem.SubItems.Add(mFontFamily.sIniEntry + "=" + mFontFamily.sIniValue)
            pLvItem.ImageIndex = CInt(mFontFamily.nOriginalIcon)
            pLvItem.Tag = f
            lvFonts.Items.Add(pLvItem)
        Next

        DrawcolumnGlyph(lvFonts, 0, Windows.Forms.SortOrder.Ascending)
        TabPage1.Text = (String.Format(pFrmCountText, pFontsToUninstall.Count))
        ' Assigning the property to itself re-runs its setter now that the controls exist and the
        ' saved settings are loaded. This applies the header text and the group-mode layout and
        ' forced Delete.
        pFontFileSource = pFontFileSource
        ' Called again so the link text and OK state reflect any option forced by the setter
        ' above.
        SetLinkLabel()
        SetWindowTheme(lvFonts.Handle, "explorer", Nothing)
    End Sub

    Private Sub frmUninstallFonts_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintDialogButtonArea(e, Me, cmdOK)
    End Sub

    ''' <summary>
    ''' Closing by any route saves the settings, including after OK, which has already saved them
    ''' once.
    ''' </summary>
    Private Sub frmUninstallFonts_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveSettings()
    End Sub

    Private Sub frmUninstallFonts_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, "ref_managefonts_uninstall.html")
    End Sub

    ''' <summary>
    ''' Switches to the first tab so the per-row result icons and the progress bar can be seen
    ''' during the run.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        tab.SelectedIndex = 0

        ' CheckForExistingFiles returns -1 cast to DialogResult when no question was asked, so
        ' only an explicit No from the overwrite prompt stops the run.
        If CheckForExistingFiles() = DialogResult.No Then
            Exit Sub
        End If
        ' Lets the tab switch paint before UninstallFonts blocks the UI thread.
        Application.DoEvents()
        UninstallFonts()
        SaveSettings()
        ' Setting DialogResult closes the modal form, which triggers FormClosing and saves the
        ' settings a second time.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' One handler serves all four radio buttons. It fires for both the button being unchecked and
    ''' the one being checked, and each call recomputes the UI from the current state.
    ''' </summary>
    Private Sub rdoDelete_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoDelete.CheckedChanged, _
           rdoCopy.CheckedChanged, rdoMove.CheckedChanged, rdoLeave.CheckedChanged
        SetRadioUI()
        SetLinkLabel()
    End Sub


    Private Sub lnkOptions_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOptions.LinkClicked

        ' LinkData is the "Change Options" string that SetLinkLabel attaches to its only link. The
        ' comparison is case-insensitive, and tab index 1 holds the options.
        Dim pLinkText As String = CStr(e.Link.LinkData)

        Select Case pLinkText.ToLower
            Case "change options"
                tab.SelectedIndex = 1
        End Select

    End Sub

    Private Sub cmdPickCopyFolder_Click(sender As System.Object, e As System.EventArgs) Handles cmdPickCopyFolder.Click

        Dim pDlg As New FolderBrowserDialog
        Dim pRv As DialogResult
        Dim pFolder As String = txtCopyFolder.Text

        ' The browser opens at the path already typed. On Cancel the text box keeps its value.
        pDlg.SelectedPath = pFolder
        pDlg.ShowNewFolderButton = True
        pDlg.Description = "Select a folder"
        pRv = pDlg.ShowDialog
        If pRv = Windows.Forms.DialogResult.OK Then
            txtCopyFolder.Text = pDlg.SelectedPath
        End If
        ' Runs whatever the user chose, so the link text and OK state are rechecked against the
        ' current folder text.
        SetLinkLabel()
        pDlg.Dispose()
    End Sub

    Private Sub cmdPickMoveFolder_Click(sender As System.Object, e As System.EventArgs) Handles cmdPickMoveFolder.Click

        Dim pDlg As New FolderBrowserDialog
        Dim pRv As DialogResult
        Dim pFolder As String = txtMoveFolder.Text

        pDlg.SelectedPath = pFolder
        pDlg.ShowNewFolderButton = True
        pDlg.Description = "Select a folder"
        pRv = pDlg.ShowDialog
        If pRv = Windows.Forms.DialogResult.OK Then
            txtMoveFolder.Text = pDlg.SelectedPath
        End If
        SetLinkLabel()
        pDlg.Dispose()

    End Sub

    ''' <summary>
    ''' An empty path returns False without touching the disk. Otherwise only an existing directory
    ''' passes, so a path that names a file also fails.
    ''' </summary>
    Private Function ValidateFolder(ByVal pPath As String) As Boolean
        If pPath.Length = 0 Then
            Return False
        End If
        Return IO.Directory.Exists(pPath)
    End Function

    Private Sub SetRadioUI()
        ' Select Case True takes the first checked button. At most one folder picker is enabled,
        ' and only for Copy or Move. The text boxes themselves are not toggled.
        Select Case True
            Case rdoDelete.Checked
                cmdPickCopyFolder.Enabled = False
                cmdPickMoveFolder.Enabled = False
            Case rdoMove.Checked
                cmdPickCopyFolder.Enabled = False
                cmdPickMoveFolder.Enabled = True
            Case rdoCopy.Checked
                cmdPickCopyFolder.Enabled = True
                cmdPickMoveFolder.Enabled = False
            Case rdoLeave.Checked
                cmdPickCopyFolder.Enabled = False
                cmdPickMoveFolder.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Builds the one-line status sentence under the list and decides whether OK can be pressed.
    ''' Every branch's text ends with "Change Options.", which becomes the only link, and pValid
    ''' picks red or black text and the OK state.
    ''' </summary>
    Private Sub SetLinkLabel()
        Dim pPrimaryText As String = ""
        Dim pFolder As String = ""
        Dim pValid As Boolean = False
        Dim pLinkStart As Integer
        Dim pLinkLen As Integer
        Dim pFontcount As Integer = pFontsToUninstall.Count
        Dim pIconstyle As eIconStyle = GetIconStyle()

        lnkOptions.Links.Clear()
        lnkOptions.ForeColor = Color.Black

        Select Case True

            Case rdoDelete.Checked
                Select Case pFontFileSource
                    Case eFontFileSource.FromFolder
                        ' The plural "s" appears only when the count is over 1. So 3 gives "3 font
                        ' files" and 1 gives "1 font file", and 0 also gives "0 font file".
                        pPrimaryText = CStr(pFontcount) & " font file" & IIf(pFontcount > 1, "s", "") & " will be uninstalled and deleted. Change Options."
                    Case eFontFileSource.FromSearch
                        pPrimaryText = CStr(pFontcount) & " font file" & IIf(pFontcount > 1, "s", "") & " will be uninstalled and deleted. Change Options."
                    Case eFontFileSource.FromGroups
                        pPrimaryText = CStr(pFontcount) & " font file" & IIf(pFontcount > 1, "s", "") & " from the Font Group """ & pFontFileSourceName & """ will be uninstalled. Change Options."
                End Select
                picTargetIcon.Image = picDelete.Image
                pValid = True

            Case rdoCopy.Checked
                pFolder = txtCopyFolder.Text
                ' Copy and Move are valid only when their folder exists. An empty folder gets the
                ' "not specified" message, and any other failing path gets "does not exist", both
                ' with a yellow alert icon.
                If ValidateFolder(pFolder) Then
                    pPrimaryText = CStr(pFontcount) & " font file" & IIf(pFontcount > 1, "s", "") & " will be uninstalled and copied to the folder selected on the Options tab. Change Options."
                    picTargetIcon.Image = picCopy.Image
                    pValid = True
                Else
                    Select Case True
                        Case pFolder.Length = 0
                            pPrimaryText = "Cannot uninstall fonts. The target folder has not been specified. Change Options."
                        Case Else
                            pPrimaryText = "Cannot uninstall fonts. The target folder does not exist. Change Options."
                    End Select
                    picTargetIcon.Image = cIcons.GetIcon(cIcons.eIcon.AlertYellow, pIconstyle, cIcons.eSize.s32)
                End If

            Case rdoMove.Checked
                pFolder = txtMoveFolder.Text
                If ValidateFolder(pFolder) Then
                    pPrimaryText = CStr(pFontcount) & " font file" & IIf(pFontcount > 1, "s", "") & " will be uninstalled and moved to the folder selected on the Options tab. Change Options."
                    picTargetIcon.Image = picMove.Image
                    pValid = True
                Else
                    Select Case True
                        Case pFolder.Length = 0
                            pPrimaryText = "Cannot uninstall fonts. The target folder has not been specified. Change Options."
                        Case Else
                            pPrimaryText = "Cannot uninstall fonts. The target folder does not exist. Change Options."
                    End Select
                    picTargetIcon.Image = cIcons.GetIcon(cIcons.eIcon.AlertYellow, pIconstyle, cIcons.eSize.s32)
                End If

            ' Leave uses its own singular wording for exactly one font rather than the shared
            ' plural test.
            Case rdoLeave.Checked
                If pFontcount = 1 Then
                    pPrimaryText = "1 font file will be uninstalled and left in its current folder. Change Options."
                Else
                    pPrimaryText = CStr(pFontcount) & " font files will be left in their current folder and uninstalled. Change Options."
                End If
                picTargetIcon.Image = picLeave.Image
                pValid = True

        End Select

        lnkOptions.Text = pPrimaryText
        lnkOptions.Links.Clear()
        ' Locates the phrase inside the sentence so that only those characters act as the link,
        ' whose LinkData is the same phrase.
        pLinkStart = pPrimaryText.IndexOf("Change Options")
        pLinkLen = "Change Options".Length
        lnkOptions.Links.Add(pLinkStart, pLinkLen, "Change Options")
        Dim x As New LinkArea(pPrimaryText.IndexOf("Change Options"), "Change Options".Length)

        If pValid = False Then
            lnkOptions.ForeColor = Color.Red
        Else
            lnkOptions.ForeColor = Color.Black
        End If

        ' For example, choosing Copy with an empty copy folder makes pValid False, so the text
        ' turns red and OK is disabled until a real folder is chosen.
        cmdOK.Enabled = pValid

    End Sub

    Private Sub SaveSettings()

        Dim pSettings As Settings = oGlobal.Settings
        ' Both folder paths are saved whatever option is selected, so switching options later
        ' restores the other path too.
        SettingsUtility.SaveWindowLocation(Me, SettingKey.FontUninstallWindowPlacement, Nothing)

        pSettings.SetValue(SettingKey.FontUinstallTargetCopyPath, txtCopyFolder.Text)
        pSettings.SetValue(SettingKey.FontUinstallTargetMovePath, txtMoveFolder.Text)

        ' The option is saved as its numeric enum value, and RestoreSettings reads it back with
        ' GetInt.
        Select Case True
            Case rdoDelete.Checked
                pSettings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nDeleteFonts))
            Case rdoCopy.Checked
                pSettings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nCopyFonts))
            Case rdoMove.Checked
                pSettings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nMoveFonts))
            Case rdoLeave.Checked
                pSettings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nLeaveInPlace))
        End Select

        pSettings.SetValue(SettingKey.FontUninstallCreateLog, chkCreateLog.Checked)
        pSettings.SetValue(SettingKey.FontUninstallShowLog, chkShowLog.Checked)

    End Sub

    ''' <summary>
    ''' Must run before anything reads the radio buttons or folder boxes. Load calls it early, ahead
    ''' of the group-mode override.
    ''' </summary>
    Private Sub RestoreSettings()

        Dim pSettings As Settings = oGlobal.Settings
        Dim pChoice As FontUninstallTargetOption = CType(pSettings.GetInt(SettingKey.FontUninstallTargetFolder), FontUninstallTargetOption)
        Dim pCopyPath As String = pSettings.GetString(SettingKey.FontUinstallTargetCopyPath)
        Dim pMovePath As String = pSettings.GetString(SettingKey.FontUinstallTargetMovePath)
        Dim pCreateLog As Boolean = pSettings.GetBool(SettingKey.FontUninstallCreateLog, True)
        Dim pShowLog As Boolean = pSettings.GetBool(SettingKey.FontUninstallShowLog, False)

        SettingsUtility.RestoreWindowLocation(Me, SettingKey.FontUninstallWindowPlacement, Nothing)

        ' The folder boxes are filled before a radio button is checked, because checking one fires
        ' SetLinkLabel, which validates the folder text.
        txtCopyFolder.Text = pCopyPath
        txtMoveFolder.Text = pMovePath

        ' A stored value that matches no option leaves the radio buttons as they were, and no
        ' CheckedChanged fires from here.
        Select Case pChoice
            Case FontUninstallTargetOption.nDeleteFonts
                rdoDelete.Checked = True
            Case FontUninstallTargetOption.nCopyFonts
                rdoCopy.Checked = True
            Case FontUninstallTargetOption.nMoveFonts
                rdoMove.Checked = True
            Case FontUninstallTargetOption.nLeaveInPlace
                rdoLeave.Checked = True
        End Select

        chkCreateLog.Checked = pCreateLog
        chkShowLog.Checked = pShowLog

    End Sub

    ''' <summary>
    ''' Uninstalls each listed font in list view order using one shared cFontManager, marks each row
    ''' with a check or a red cross, and keeps the host form's file, group, installed and compare
    ''' views in step. It logs the whole run, sends one font-change broadcast if needed and shows a
    ''' summary. Everything runs synchronously on the UI thread.
    ''' </summary>
    Private Sub UninstallFonts()

        Dim fm As New cFontManager
        Dim fmResult As New FontManagerResult
        Dim pFontFamilyToUninstall As cFontFamily
        Dim pComplete As Boolean = True
        ' Despite its name, this holds the create-log checkbox and is passed to cLogger. Whether
        ' the log is opened afterwards depends on both checkboxes at the end.
        Dim pShowLog As Boolean = chkCreateLog.Checked
        Dim pLogFile As String = Nothing
        Dim pFontFamily As cFontFamily
        Dim pFontCount As Integer = pFontsToUninstall.Count
        Dim pFontIndex As Integer = 0
        Dim pProgress As Integer = 0
        Dim pLastProgress As Integer = 0
        Dim pDlgResult As Integer = 0
        Dim pSuccessCount As Integer = 0
        Dim pErrorCount As Integer = 0
        Dim pFontCountText As String = ""
        Dim pHeading As String = ""
        Dim pText As String = ""
        Dim pAllFiles As Boolean = False
        Dim pSourceFolder As String = ""
        Dim pTargetFolder As String = ""
        Dim pFontFileName As String = ""
        Dim pFontIsRemoved As Boolean = False
        Dim pTargetPath As String = ""
        Dim pBroadcastNeeded As Boolean = False
        Dim pUninstallTargetOption As FontUninstallTargetOption = FontUninstallTargetOption.nDeleteFonts
        Dim pFontItemIndex As Integer
        Dim pFontCurrentFolder As String = ""
        Dim pHWND As Object = GetHdc(Me.pHostForm.Handle)

        ' Shows the progress bar and wait cursor and hides the link before the first font is
        ' processed.
        nScreenMode = ScreenMode.UninstallingFonts

        '''''' Initialize logger
        Dim pLogger As New cLogger("log_uninstall_fonts.txt", pShowLog, True, "Uninstall fonts log")

        ' The header records the font count, the admin and elevation state, the OS details and the
        ' system folders ahead of the per-font lines.
        pLogger.WriteLine("Uninstalling " & pFontCount.ToString & " font" & IIf(pFontCount > 1, "s", ""), False)
        pLogger.WriteLine("------", False)
        pLogger.WriteLine("Is Administrator? " & IIf(cAdminCheck.IsRunningAsAdmin, "True", "False"), False)
        pLogger.WriteLine("Can Elevate? " & IIf(cAdminCheck.CanElevateToAdmin, "True", "False"), False)
        pLogger.WriteLine("Standard User, Can Elevate? " & IIf(cAdminCheck.RunningStandardButCanElevate, "True", "False"), False)
        pLogger.WriteLine("------", False)
        pLogger.WriteLine(fontindex.modUI.GetOSVersionString, False)
        pLogger.WriteLine(My.Computer.Info.OSFullName + " " + System.Environment.OSVersion.ServicePack, False)
        pLogger.WriteLine("GetOSVersion() = " & fontindex.modUI.GetOSVersionString, False)
        pLogger.WriteLine("GetOsMajorMinorVersion()= " & GetOsMajorMinorVersion, False)
        pLogger.WriteLine("Is XP SP3 or better? " & IsXpSp3OrBetter, False)
        pLogger.WriteLine("System folder: " & oGlobal.SystemFolder, False)
        pLogger.WriteLine("Windows folder: " & oGlobal.WindowsFolder, False)
        ' The path is taken now so the log can still be opened after CloseLog.
        pLogFile = pLogger.FullFileName

        ' The manager writes to the same log as this dialog, so its messages interleave with the
        ' loop's lines.
        fm.pLogger = pLogger

        ''''' Get uninstall options
        Select Case True
            Case rdoDelete.Checked
                fm.pUninstallTargetOption = FontUninstallTargetOption.nDeleteFonts
                fm.pTargetFolder = ""
                pTargetFolder = ""
                pLogger.WriteLine("UninstallTargetOption=DeleteFonts", False)
                pLogger.WriteLine("TargetFolder=(nothing)", False)
            Case rdoCopy.Checked
                fm.pUninstallTargetOption = FontUninstallTargetOption.nCopyFonts
                fm.pTargetFolder = txtCopyFolder.Text
                pTargetFolder = txtCopyFolder.Text
                pLogger.WriteLine("UninstallTargetOption=CopyFonts", False)
                pLogger.WriteLine("TargetFolder=" & txtCopyFolder.Text, False)
            Case rdoMove.Checked
                fm.pUninstallTargetOption = FontUninstallTargetOption.nMoveFonts
                fm.pTargetFolder = txtMoveFolder.Text
                pTargetFolder = txtMoveFolder.Text
                pLogger.WriteLine("UninstallTargetOption=MoveFonts", False)
                pLogger.WriteLine("TargetFolder=" & txtMoveFolder.Text, False)
            Case rdoLeave.Checked
                fm.pUninstallTargetOption = FontUninstallTargetOption.nLeaveInPlace
                fm.pTargetFolder = ""
                pTargetFolder = ""
                pLogger.WriteLine("UninstallTargetOption=LeaveInPlace", False)
                pLogger.WriteLine("TargetFolder=(nothing)", False)
        End Select
        ' Keeps the user's chosen option so the per-font override in the loop can be undone after
        ' each Uninstall call.
        pUninstallTargetOption = fm.pUninstallTargetOption

        ''''' Start uninstalling fonts
        pLogger.WriteLine("Start Uninstall Loop", False)

        ''''' Prevent updates to Compare Fonts tab
        pHostForm.ctlTabCompareFonts.SuspendLayout()
        pHostForm.ctlTabCompareSelected.SuspendLayout()

        ''''' Loop through the listview
        For Each pLvItem As ListViewItem In lvFonts.Items
            ' Scrolls the row being processed into view so the user can follow the progress.
            pLvItem.EnsureVisible()
            pFontItemIndex = CInt(pLvItem.Tag)
            pFontFamily = CType(pFontsToUninstall.Item(pFontItemIndex), cFontFamily)
            ' The same manager instance is reused, so every per-font property is overwritten here
            ' before each Uninstall call.
            fm.pFontFile = pFontFamily.pFontFile
            fm.pMetricFile = pFontFamily.sMetricFile
            fm.pFontName = pFontFamily.pFullName
            fm.pIniEntry = pFontFamily.sIniEntry
            fm.pFontType = pFontFamily.nFontType
            fm.pRegistrySection = pFontFamily.pRegistrySection
            ' In group mode, a font whose bFileUsed is set is uninstalled with its file left in
            ' place. The override lasts for this font only.
            If pFontFileSource = eFontFileSource.FromGroups Then
                If pFontFamily.bFileUsed Then
                    fm.pUninstallTargetOption = FontUninstallTargetOption.nLeaveInPlace
                End If
            End If
            pFontCurrentFolder = Path.GetDirectoryName(pFontFamily.pFontFile)
            ' The compare-tab entries are removed before the uninstall, whatever its outcome. The
            ' return values are overwritten and not used.
            pFontIsRemoved = pHostForm.ctlTabCompareFonts.RemoveEntryByFileName(pFontFamily.pFontFile)
            pFontIsRemoved = pHostForm.ctlTabCompareSelected.RemoveEntryByFileName(pFontFamily.pFontFile)

            ''''' uninstall the font
            fmResult = fm.Uninstall()

            ' Restores the user's option right after the call, undoing any group-mode override
            ' before the next font.
            fm.pUninstallTargetOption = pUninstallTargetOption
            ' Only Success counts as done. Any other result code counts as an error and gets the
            ' red-cross icon.
            Select Case fmResult.ResultCode

                Case fmResultCode.Success

                    pSuccessCount += 1
                    ' A broadcast is needed only if at least one successfully uninstalled font had
                    ' the Installed status.
                    If pFontFamily.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed Then
                        pBroadcastNeeded = True
                    End If
                    pLvItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("check")

                    ''' delete or move font, update listview
                    If rdoDelete.Checked Or rdoMove.Checked Then

                        ''' if deleting or moving font, remove it from the source listview
                        If Path.GetDirectoryName(pFontFamily.pFontFile).ToLower = pHostForm.ctlFontFiles.pCurrentPath.ToLower Then
                            pFontIsRemoved = pHostForm.ctlFontFiles.RemoveListItemFromListView(pFontFamily.pFontFile)
                            If pFontIsRemoved Then pLogger.WriteLine("ctlFontFiles - removed listitem", False)
                        End If
                        If Path.GetDirectoryName(pFontFamily.pFontFile).ToLower() = pHostForm.ctlFontGroups.pCurrentPath.ToLower Then
                            pFontIsRemoved = pHostForm.ctlFontGroups.RemoveListItemFromListView(pFontFamily.pFontFile)
                            If pFontIsRemoved Then pLogger.WriteLine("ctlFontGroups - removed listitem", False)
                        End If
                    End If

                    ''' uninstalling font; mark it as uninstalled
                    pFontIsRemoved = pHostForm.ctlFontFiles.mMarkFontsAsUninstalledByFilename(pFontFamily.pFullName, pFontFamily.pFontFile)
                    If pFontIsRemoved Then pLogger.WriteLine("ctlFontFiles - marked listitem as uninstalled", False)
                    pFontIsRemoved = pHostForm.ctlFontGroups.mMarkFontsAsUninstalledByFilename(pFontFamily.pFullName, pFontFamily.pFontFile)
                    If pFontIsRemoved Then pLogger.WriteLine("ctlFontGroups - marked listitem as uninstalled", False)

                    ''' if copying or moving font, add font to the listview showing the target folder
                    If rdoCopy.Checked Or rdoMove.Checked Then
                        pTargetPath = Path.Combine(pTargetFolder, Path.GetFileName(pFontFamily.pFontFile))
                        If pHostForm.ctlFontFiles.pCurrentPath.ToLower = pTargetFolder.ToLower Then
                            If pHostForm.ctlFontFiles.mAddFontByFileName(pTargetPath) Then
                                pLogger.WriteLine("Added font to ctlFontFiles listview", False)
                            End If
                        End If
                        If pHostForm.ctlFontGroups.pCurrentPath.ToLower = pTargetFolder.ToLower Then
                            If pHostForm.ctlFontGroups.mAddFontByFileName(pTargetPath) Then
                                pLogger.WriteLine("Added font to ctlFontGroups listview", False)
                            End If
                        End If
                    End If

                    '' remove font listitem from the installed fonts listview
                    pFontIsRemoved = pHostForm.ctlInstalledFonts.RemoveListViewItemByFileName(pFontFamily.pFontFile, False)
                    If pFontIsRemoved Then pLogger.WriteLine("Removed font listitem from Installed Fonts", False)

                    ''' remove font from compare fonts tab
                    pFontIsRemoved = pHostForm.ctlTabCompareFonts.RemoveEntryByFileName(pFontFamily.pFontFile)
                    If pFontIsRemoved Then pLogger.WriteLine("Removed font entry from Compare Fonts tab", False)

                Case Else
                    pErrorCount += 1
                    pLvItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("redcross")

            End Select

            ''''' update progressbar and status text
            pFontIndex += 1
            pProgress = CInt(pFontIndex / pFontCount * 100)
            ProgressBar.Value = pProgress

        Next
        pHostForm.ctlTabCompareFonts.ResumeLayout()
        pHostForm.ctlTabCompareSelected.ResumeLayout()
        ''''' Loop done
        pLogger.WriteLine("End Uninstall Loop", False)

        ''''' if necessary, send a FontChange broadcast to Windows
        If pBroadcastNeeded Then
            pLogger.WriteLine("BroadcastFontChange()", False)
            fm.BroadcastFontChange()
        End If

        ''''' show result
        pFontCountText = pSuccessCount & " " & IIf(pSuccessCount = 1, "font ", "fonts ") & "uninstalled. "
        lblStatus.Text = pFontCountText
        nScreenMode = ScreenMode.DoneUninstallingFonts
        pLogger.WriteLine(pFontCountText, False)
        pLogger.WriteLine("Finshed Uninstall operation", False)

        ' The log is closed before the summary dialog, so it is complete if it is opened below.
        pLogger.CloseLog()

        ' The summary wording depends on the source. Folder and search runs add a permissions hint
        ' when nothing was uninstalled. Group runs name the group, and other sources leave the
        ' heading and text empty.
        Select Case pFontFileSource

            Case eFontFileSource.FromFolder, eFontFileSource.FromSearch

                pHeading = "Uninstall Fonts"

                pText = pSuccessCount & " " & IIf(pSuccessCount = 1, "font ", "fonts ") & "uninstalled. "

                If pSuccessCount = 0 Then
                    pText = pText & vbNewLine & vbNewLine
                    pText = pText & "Some fonts may protected by Windows or file permissions and cannot be uninstalled.  "
                End If

            Case eFontFileSource.FromGroups

                pHeading = "Uninstall Font Group"
                pText = pSuccessCount & " " & IIf(pSuccessCount = 1, "font ", "fonts ") & " from the Font Group """ & pFontFileSourceName & """ " & IIf(pSuccessCount = 1, "was", "were ") & " uninstalled. "
        End Select

        pDlgResult = CInt(cTaskDialog.MessageBox(oGlobal.appName, pHeading, pText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information))

        ''''' display log if requested
        If chkCreateLog.Checked And chkShowLog.Checked Then
            RunApplication(pLogFile, System.Diagnostics.ProcessWindowStyle.Normal)
        End If

        ''''' Clean up
        pLogger = Nothing
        fm = Nothing
        fmResult = Nothing

    End Sub

    ''' <summary>
    ''' Asks before Copy or Move would land on existing files. It counts the listed files whose name
    ''' already exists in the target folder. When there is nothing to ask, it returns -1 cast to
    ''' DialogResult, which the caller treats as go-ahead because it only checks for No.
    ''' </summary>
    Private Function CheckForExistingFiles() As DialogResult

        Dim pFontFamily As cFontFamily
        Dim pFontIndex As Integer
        Dim pFontFileName As String
        Dim pFontFilePath As String = ""
        Dim pFolder As String = ""
        Dim pCollisionCount As Integer = 0
        Dim pDlgHeading As String = ""
        Dim pDlgText As String = ""

        ' Delete and Leave have no target folder, so no collision is possible.
        If rdoLeave.Checked Or rdoDelete.Checked Then
            Return CType(-1, DialogResult)
        End If

        Select Case True
            Case rdoCopy.Checked
                pFolder = txtCopyFolder.Text
            Case rdoMove.Checked
                pFolder = txtMoveFolder.Text
        End Select

        ' Only the file name is compared. For example, fonts a.ttf and b.ttf with a.ttf already in
        ' the target folder give a count of 1 and the singular prompt.
        For Each pLvItem As ListViewItem In lvFonts.Items
            pFontIndex = CInt(pLvItem.Tag)
            pFontFamily = CType(pFontsToUninstall.Item(pFontIndex), cFontFamily)
            pFontFileName = Path.GetFileName(pFontFamily.pFontFile)
            pFontFilePath = Path.Combine(pFolder, pFontFileName)
            If File.Exists(pFontFilePath) Then
                pCollisionCount += 1
            End If
        Next

        If pCollisionCount = 0 Then
            Return CType(-1, DialogResult)
        End If

        Select Case True
            Case pCollisionCount = 1
                pDlgHeading = "Do you want to overwrite the existing file?"
                pDlgText = pCollisionCount & " font file already exists in " & pFolder & "." & vbNewLine & vbNewLine
                pDlgText += "Click Yes to overwrite the existing file."
            Case pCollisionCount > 1
                pDlgHeading = "Do you want to overwrite the existing files?"
                pDlgText = pCollisionCount & " font files already exist in " & pFolder & "." & vbNewLine & vbNewLine
                pDlgText += "Click Yes to overwrite the existing files."
        End Select

        ' The Yes/No result is returned directly. No cancels the whole run, and Yes lets the
        ' manager proceed with the existing names.
        Return cTaskDialog.MessageBox(oGlobal.appName, pDlgHeading, pDlgText, _
                                      "", "", "", _
                                      eTaskDialogButtons.YesNo, eSysIcons.Question, eSysIcons.Information)

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''' Utility subs and functions '''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''' Enumerations '''''
    Private Enum ScreenMode

        ''' <summary>
        ''' Numbering starts at 1, so UninstallingFonts is 2 and DoneUninstallingFonts is 3.
        ''' </summary>
        Idle = 1
        UninstallingFonts
        DoneUninstallingFonts
    End Enum

End Class
End Namespace
