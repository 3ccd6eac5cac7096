' Runs a dialog that uninstalls a caller-supplied list of font families and then updates the host
' main form's panels to match. The caller fills the p-properties (font list, host form, source
' kind and name) before showing it. Load builds the list view, restores saved options and
' reapplies pFontFileSource so its title and layout changes land on loaded controls. The four
' radio buttons choose delete, copy, move or leave in place, and SetLinkLabel turns that choice
' plus the folder text into a status link, enabling OK only when the choice is usable. OK first
' asks about overwriting files in the copy or move folder, then UninstallFonts drives a
' cFontManager through each list row, logging, updating progress and the host's views, and reports
' a summary.
Option Explicit On 

#Region "Remarks"

' ----------------------------------------------------------------------------------
' Description of file structure
'
' -- Constants
' -- Enumerators
' -- Structures, Types classes
' -- Properties
' -- Member variables
' -- Event declarations
' -- Constructors
' -- Functions/Subroutines
' -- Finalize
' ----------------------------------------------------------------------------------

#End Region

Namespace WelteRia
Public Class frmUninstallFonts
    Inherits frmWizardTemplate
#Region "Constants"
#End Region

#Region "Enumerators"
    ''' <summary>
    ''' Selects which status controls are visible through the nScreenMode setter; Idle starts at 1,
    ''' so the later members are 2 and 3.
    ''' </summary>
    Private Enum ScreenMode
        Idle = 1
        UninstallingFonts
        DoneUninstallingFonts
    End Enum
#End Region

#Region "Structures, Types classes"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Group name used in titles and messages for a Font Group source; set it before
    ''' pFontFileSource, because that setter builds lblText from it at the moment it runs.
    ''' </summary>
    Public Property pFontFileSourceName() As String
        Get
            Return _FontFileSourceName
        End Get
        Set(ByVal Value As String)
            _FontFileSourceName = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this reshapes the form: a drive or folder scan only retitles it, while a Font Group
    ''' forces Delete, hides the font file group and moves grpLog to the top-left. Checking
    ''' rdoDelete raises CheckedChanged, so the radio UI and link label refresh as well. Any other
    ''' value only stores the field.
    ''' </summary>
    Public Property pFontFileSource() As FontFileSource
        Get
            Return _FontFileSource
        End Get
        Set(ByVal Value As FontFileSource)
            _FontFileSource = Value
            Select Case Value
                Case FontFileSource.nDriveFolderScan
                    Me.Text = "Uninstall Fonts"
                    lblTitle.Text = "Uninstall Fonts"
                    lblText.Text = "The fonts listed below will be uninstalled. Use the Options tab to change advanced settings."
                Case FontFileSource.nFontGroup
                    rdoDelete.Checked = True
                    grpFontFiles.Visible = False
                    ' Anchor is cleared while Top and Left are set and then restored to Top and
                    ' Left, so the log box stays pinned to the top-left corner when the form
                    ' resizes.
                    grpLog.Anchor = AnchorStyles.None
                    grpLog.Top = 6
                    grpLog.Left = 6
                    grpLog.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                    Me.Text = "Uninstall Font Group"
                    lblTitle.Text = "Uninstall Font Group"
                    lblText.Text = "The fonts listed below, from the """ & pFontFileSourceName & """ Font Group, will be uninstalled. Use the Options tab to change advanced settings."
            End Select
        End Set
    End Property

    ''' <summary>
    ''' List of cFontFamily objects. Load stores each entry's index in its list row's Tag, so later
    ''' loops map rows back to it. Defaults to an empty ArrayList, so Count works even if the caller
    ''' never sets it.
    ''' </summary>
    Public Property pFontsToUninstall() As ArrayList
        Get
            Return _FontsToUninstall
        End Get
        Set(ByVal Value As ArrayList)
            _FontsToUninstall = Value
        End Set
    End Property

    ''' <summary>
    ''' Main form whose font files, font groups, installed fonts and compare panels are updated
    ''' after each uninstall; Load also centres the dialog on it, so it must be set before the form
    ''' is shown.
    ''' </summary>
    Public Property pHostForm() As frmMain
        Get
            Return _HostForm
        End Get
        Set(ByVal Value As frmMain)
            _HostForm = Value
        End Set
    End Property

    Public Property pHostFontFamilyCollection() As cFontFamilyCollection
        Get
            Return _HostFontFamilyCollection
        End Get
        Set(ByVal Value As cFontFamilyCollection)
            _HostFontFamilyCollection = Value
        End Set
    End Property

    Public Property pHostListView() As ListView
        Get
            Return _HostListView
        End Get
        Set(ByVal Value As ListView)
            _HostListView = Value
        End Set
    End Property

#End Region

#Region "Property variables"
#End Region

#Region "Member Variables"
    Private _FontsToUninstall As New ArrayList
    Private _ScreenMode As ScreenMode = ScreenMode.Idle
    Private _HostListView As ListView = Nothing
    Private _HostFontFamilyCollection As cFontFamilyCollection = Nothing
    Private _FontFileSource As FontFileSource
    Private _FontFileSourceName As String = ""
    Private _HostForm As frmMain = Nothing
#End Region

#Region "Property variables"
    ''' <summary>
    ''' Changing mode sets the cursor and the visibility of the status label, progress bar, options
    ''' link and icon. It then repaints and pumps messages with DoEvents, so the change is drawn
    ''' before UninstallFonts runs its loop on the UI thread.
    ''' </summary>
    Private Property nScreenMode() As ScreenMode
        Get
            Return _ScreenMode
        End Get
        Set(ByVal Value As ScreenMode)
            Select Case Value
                Case ScreenMode.Idle
                    Me.Cursor = Cursors.Default
                    lblStatus.Visible = False
                    ProgressBar.Visible = False
                    lnkOptions.Visible = True
                    picTargetIcon.Visible = True
                Case ScreenMode.UninstallingFonts
                    Me.Cursor = Cursors.WaitCursor
                    lblStatus.Text = "Uninstalling fonts"
                    lblStatus.Visible = True
                    ProgressBar.Visible = True
                    lnkOptions.Visible = False
                    picTargetIcon.Visible = True
                Case ScreenMode.DoneUninstallingFonts
                    Me.Cursor = Cursors.Default
                    lblStatus.Visible = True
                    ProgressBar.Visible = False
                    lnkOptions.Visible = False
                    picTargetIcon.Visible = True
            End Select
            lblStatus.Refresh()
            Me.Refresh()
            Application.DoEvents()
        End Set
    End Property

#End Region

#Region "Event declarations"
#End Region

#Region "Constructors"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Order matters: settings are restored before pFontFileSource is reapplied, so a Font Group
    ''' source overrides any saved radio choice with Delete. SetLinkLabel runs last, so it reflects
    ''' the final choice and list count.
    ''' </summary>
    Private Sub frmUninstallFonts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oFontFamily As cFontFamily
        Dim sTab1Text As String = "Fonts to Uninstall ({0})"

        modMenu.SetFontUnInstallDialogIcons(Me)

        nScreenMode = ScreenMode.Idle
        RestoreSettings()
        modUtility.CenterFormToParent(_HostForm, Me)

        lvFonts.SmallImageList = modImageList.GetSmallImageList

        ' Each row shows the full name, the lower-cased file path, the file size and the INI entry
        ' as name=value. Tag holds the row's index into pFontsToUninstall; for example, the third
        ' family gets Tag 2.
        For i As Integer = 0 To pFontsToUninstall.Count - 1
            oFontFamily = CType(pFontsToUninstall(i), cFontFamily)
            Dim lvItem As New ListViewItem
            lvItem.Text = oFontFamily.sFullName
            lvItem.SubItems.Add(oFontFamily.sFontFile.ToLower)
            lvItem.SubItems.Add(oFontFamily.sFontFileSize)
            lvItem.SubItems.Add(oFontFamily.sIniEntry & "=" & oFontFamily.sIniValue)
            lvItem.ImageIndex = CType(oFontFamily.nIcon, Integer)
            lvItem.Tag = i
            lvFonts.Items.Add(lvItem)
        Next

        ' For 4 families the tab reads "Fonts to Uninstall (4)".
        TabPage1.Text = String.Format(sTab1Text, pFontsToUninstall.Count)
        ' Self-assignment reruns the property setter now that the controls are loaded and
        ' pFontFileSourceName is known, applying the title and layout changes.
        pFontFileSource = pFontFileSource
        SetLinkLabel()
    End Sub

    ''' <summary>
    ''' Options are saved on every close, including Cancel and the close that follows OK.
    ''' </summary>
    Private Sub frmUninstallFonts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    Private Sub frmUninstallFonts_HelpRequested(ByVal sender As Object, ByVal hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' Opens the uninstall topic inside the application's help file.
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, "ref_managefonts_uninstall.html")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim nRet As DialogResult

        ' Showing the first tab keeps the font list in view, so the check and cross icons and the
        ' progress bar can be seen during the run.
        tab.SelectedIndex = 0

        'Check if font files will overwrite existing files, and whether or not to proceed
        nRet = CheckForExistingFiles()
        ' Only an explicit No from the overwrite prompt aborts. Yes and the -1 value returned when
        ' nothing is asked both continue.
        If nRet = Windows.Forms.DialogResult.No Then Exit Sub

        Application.DoEvents()
        UninstallFonts()

        SaveSettings()
        _DialogResult = DialogResult.OK

        ' With fade-out enabled, the result is stored in _DialogResult and tmrFade is started.
        ' Otherwise DialogResult is set directly, which closes a modal form at once.
        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) = True Then
            _FadeDirection = FadeDirection.FadeOut
            tmrFade.Enabled = True
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Uses the same close path as OK with Cancel as the result; nothing is uninstalled.
        _DialogResult = DialogResult.Cancel

        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) = True Then
            _FadeDirection = FadeDirection.FadeOut
            tmrFade.Enabled = True
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four radio buttons. It runs for the button turning off as well as the
    ''' one turning on, and each time it resets the folder pickers, the link text and the OK state.
    ''' </summary>
    Private Sub rdoDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDelete.CheckedChanged, rdoCopy.CheckedChanged, rdoLeave.CheckedChanged, rdoMove.CheckedChanged
        SetRadioUI()
        SetLinkLabel()
    End Sub

    Private Sub lnkOptions_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOptions.LinkClicked
        Dim sText As String
        Dim sLower As String

        ' LinkData is the "Change Options" string attached in SetLinkLabel. Comparing in lower
        ' case and selecting tab 1 switches to the Options tab.
        sText = CType(e.Link.LinkData, String)
        sLower = sText.ToLower
        Select Case sLower
            Case "change options"
                tab.SelectedIndex = 1
        End Select
    End Sub

    ''' <summary>
    ''' The folder dialog opens at the path currently in the text box. SetLinkLabel runs even when
    ''' the user cancels, so the shown validity always matches the text box.
    ''' </summary>
    Private Sub cmdPickCopyFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPickCopyFolder.Click
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog
        Dim sPath As String = txtCopyFolder.Text
        Dim nResult As DialogResult

        fbd.SelectedPath = sPath
        fbd.ShowNewFolderButton = True
        fbd.Description = "Select a folder"
        nResult = fbd.ShowDialog
        If nResult = DialogResult.OK Then
            txtCopyFolder.Text = fbd.SelectedPath
        End If
        SetLinkLabel()
        fbd.Dispose()
    End Sub

    ''' <summary>
    ''' Works the same way as the copy-folder picker, but for the move folder text box.
    ''' </summary>
    Private Sub cmdPickMoveFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPickMoveFolder.Click
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog
        Dim sPath As String = txtMoveFolder.Text
        Dim nResult As DialogResult

        fbd.SelectedPath = sPath
        fbd.ShowNewFolderButton = True
        fbd.Description = "Select a folder"
        nResult = fbd.ShowDialog
        If nResult = DialogResult.OK Then
            txtMoveFolder.Text = fbd.SelectedPath
        End If
        SetLinkLabel()
        fbd.Dispose()
    End Sub

    ''' <summary>
    ''' An empty path returns False without touching the file system; otherwise the result is
    ''' Directory.Exists for the path.
    ''' </summary>
    Private Function ValidateFolder(ByVal pPath As String) As Boolean
        'returns true if folder exists, else false
        Dim bRet As Boolean = True

        If pPath.Length = 0 Then
            'Target folder not specified
            Return False
        End If

        bRet = System.IO.Directory.Exists(pPath)

        Return bRet
    End Function

    Private Sub SetRadioUI()
        ' Select Case True takes the first checked button. Delete and Leave disable both folder
        ' pickers, while Move and Copy enable only their own.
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
    ''' Builds the link-label sentence for the chosen option, colouring it black when usable and red
    ''' when not. It sets cmdOK.Enabled from the same flag, so Copy or Move keep OK disabled until
    ''' their folder exists, while Delete and Leave are always valid.
    ''' </summary>
    Private Sub SetLinkLabel()
        Dim sSaveToPath As String
        Dim sMessage As String
        Dim nCount As Integer = pFontsToUninstall.Count
        Dim bAllValid As Boolean = False
        ' A setting value of 2 selects the newer alert icon for the warning picture; any other
        ' value uses the XP-style one.
        Dim bVistaIcons As Boolean = (oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2)


        sMessage = ""
        sSaveToPath = ""

        'Remove all links and restore text to default color
        lnkOptions.Links.Clear()
        lnkOptions.ForeColor = Color.Black

        Select Case True
            Case rdoDelete.Checked
                Select Case pFontFileSource
                    Case FontFileSource.nDriveFolderScan
                        ' The plural "s" is added only when nCount > 1; for 3 fonts this reads "3
                        ' font files will be uninstalled and deleted. Change Options."
                        sMessage = nCount & " font file" _
                            & IIf(nCount > 1, "s", "") _
                            & " will be uninstalled and deleted. Change Options."
                    Case FontFileSource.nFontGroup
                        sMessage = nCount & " font file" _
                            & IIf(nCount > 1, "s", "") _
                            & " from the Font Group """ _
                            & pFontFileSourceName _
                            & """ will be uninstalled. Change Options."
                End Select
                picTargetIcon.Image = picDelete.Image
                bAllValid = True
            Case rdoCopy.Checked
                sSaveToPath = txtCopyFolder.Text
                If ValidateFolder(sSaveToPath) = True Then
                    'Target path exists
                    sMessage = nCount & " font file" _
                             & IIf(nCount > 1, "s", "") _
                             & " will be uninstalled and copied to the folder selected on the Options tab. Change Options."
                    picTargetIcon.Image = picCopy.Image
                    bAllValid = True
                Else
                    'Target path is the problem
                    Dim bUndefined As Boolean
                    Dim bProblem As Boolean

                    bProblem = True
                    ' bProblem is always True here, so bUndefined reduces to whether the path is
                    ' empty. Empty folder text gives "not specified", and a typed but missing
                    ' folder gives "does not exist".
                    bUndefined = (bProblem = (sSaveToPath.Length = 0))

                    If bUndefined = True Then
                        sMessage = "Cannot uninstall fonts. The target folder has not been specified. Change Options."
                    Else
                        sMessage = "Cannot uninstall fonts. The target folder does not exist. Change Options."
                    End If
                    picTargetIcon.Image = CType( _
                        IIf(bVistaIcons, My.Resources.yellowalert32, My.Resources.xpyellowalert32) _
                        , Image)
                End If
            Case rdoMove.Checked
                sSaveToPath = txtMoveFolder.Text
                If ValidateFolder(sSaveToPath) = True Then
                    'Target path exists
                    sMessage = nCount & " font file" _
                             & IIf(nCount > 1, "s", "") _
                             & " will be uninstalled and moved to the folder selected on the Options tab. Change Options."
                    picTargetIcon.Image = picMove.Image
                    bAllValid = True
                Else
                    'Target path is the problem
                    Dim bUndefined As Boolean
                    Dim bProblem As Boolean

                    bProblem = True
                    bUndefined = (bProblem = (sSaveToPath.Length = 0))

                    If bUndefined = True Then
                        sMessage = "Cannot uninstall fonts. The target folder has not been specified. Change Options."
                    Else
                        sMessage = "Cannot uninstall fonts. The target folder does not exist. Change Options."
                    End If
                    picTargetIcon.Image = CType( _
                        IIf(bVistaIcons, My.Resources.yellowalert32, My.Resources.xpyellowalert32) _
                        , Image)
                End If
            Case rdoLeave.Checked
                ' Leave uses its own wording and spells out the singular for exactly one font.
                If nCount = 1 Then
                    sMessage = "1 font file will be uninstalled and left in its current folder. Change Options."
                Else
                    sMessage = nCount & " font files will be left in their current folder and uninstalled. Change Options."
                End If
                picTargetIcon.Image = picLeave.Image
                bAllValid = True
        End Select

        lnkOptions.Text = sMessage
        lnkOptions.Links.Clear()
        ' Each message built above ends in "Change Options.", so IndexOf finds where the link
        ' starts. For "3 font files will be uninstalled and deleted. Change Options." the link
        ' covers 14 characters starting at index 46. The third argument is the LinkData read by
        ' lnkOptions_LinkClicked.
        lnkOptions.Links.Add(sMessage.IndexOf("Change Options"), "Change Options".Length, "Change Options")
        Dim Z As New LinkArea(sMessage.IndexOf("Change Options"), "Change Options".Length)

        If bAllValid = True Then
            lnkOptions.ForeColor = Color.Black
        Else
            lnkOptions.ForeColor = Color.Red
        End If
        cmdOK.Enabled = bAllValid
    End Sub

    ''' <summary>
    ''' Persists the window placement, both folder paths, the chosen option as a number and the two
    ''' log checkboxes. RestoreSettings reads the same keys back; the method is called from OK and
    ''' again from FormClosing.
    ''' </summary>
    Private Sub SaveSettings()
        Dim Settings As Settings = oGlobal.Settings

        SettingsUtility.SaveWindowLocation(Me, SettingKey.FontUninstallWindowPlacement)

        'Save fonts tab settings
        Settings.SetValue(SettingKey.FontUinstallTargetCopyPath, txtCopyFolder.Text)
        Settings.SetValue(SettingKey.FontUinstallTargetMovePath, txtMoveFolder.Text)
        Select Case True
            Case rdoDelete.Checked
                ' Val turns the enum member into a number, which RestoreSettings reads back with
                ' GetInt and casts to FontUninstallTargetOption.
                Settings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nDeleteFonts))
            Case rdoCopy.Checked
                Settings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nCopyFonts))
            Case rdoMove.Checked
                Settings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nMoveFonts))
            Case rdoLeave.Checked
                Settings.SetValue(SettingKey.FontUninstallTargetFolder, Val(FontUninstallTargetOption.nLeaveInPlace))

        End Select

        Settings.SetValue(SettingKey.FontUninstallCreateLog, chkCreateLog.Checked)
        Settings.SetValue(SettingKey.FontUninstallShowLog, chkShowLog.Checked)
    End Sub

    ''' <summary>
    ''' Reads the keys written by SaveSettings. When unset, log creation defaults to on and log
    ''' display to off. A stored option matching none of the four cases leaves the radio buttons as
    ''' the designer set them.
    ''' </summary>
    Private Sub RestoreSettings()
        Dim Settings As Settings = oGlobal.Settings
        Dim sCopyPath As String
        Dim sMovePath As String
        Dim nFontUnistallOption As FontUninstallTargetOption
        Dim bLogFileCreate As Boolean
        Dim bLogFileDisplay As Boolean

        nFontUnistallOption = CType(Settings.GetInt(SettingKey.FontUninstallTargetFolder), FontUninstallTargetOption)
        sCopyPath = Settings.GetString(SettingKey.FontUinstallTargetCopyPath)
        sMovePath = Settings.GetString(SettingKey.FontUinstallTargetMovePath)
        bLogFileCreate = Settings.GetBool(SettingKey.FontUninstallCreateLog, True)
        bLogFileDisplay = Settings.GetBool(SettingKey.FontUninstallShowLog, False)

        SettingsUtility.RestoreWindowLocation(Me, SettingKey.FontUninstallWindowPlacement)
        txtCopyFolder.Text = sCopyPath
        txtMoveFolder.Text = sMovePath

        'Set UI for fonts tab, focus issue
        Select Case nFontUnistallOption
            Case FontUninstallTargetOption.nDeleteFonts
                ' Checking a button raises the shared CheckedChanged handler, so the folder
                ' pickers and link label are updated here too.
                rdoDelete.Checked = True
            Case FontUninstallTargetOption.nCopyFonts
                rdoCopy.Checked = True
            Case FontUninstallTargetOption.nMoveFonts
                rdoMove.Checked = True
            Case FontUninstallTargetOption.nLeaveInPlace
                rdoLeave.Checked = True

        End Select
        chkCreateLog.Checked = bLogFileCreate
        chkShowLog.Checked = bLogFileDisplay
    End Sub

    ''' <summary>
    ''' Runs the uninstall synchronously on the UI thread. It configures one shared cFontManager
    ''' from the radio choice, then fills that manager from each row's font family and calls
    ''' Uninstall. On success it updates the host form's panels to show where the file now is.
    ''' Afterwards it may broadcast a font change, shows a summary dialog and can open the log.
    ''' </summary>
    Private Sub UninstallFonts()
        Dim oMgr As New cFontManager
        Dim oResult As New FontManagerResult
        Dim oFontFamily As cFontFamily
        Dim oLVItem As ListViewItem
        Dim nPercent As Integer = 0
        Dim nUninstallCount As Integer = 0
        Dim nNumberOfFonts As Integer = pFontsToUninstall.Count
        Dim nCurrentFontIndex As Integer = 0
        Dim nDeletedFonts As Integer = 0
        Dim nLogCount As Integer = 0
        Dim bRet As Boolean
        Dim bRepaintInstalledFonts As Boolean = False
        Dim sStatusMessage As String = ""
        Dim sDialogTitle As String = ""
        Dim nDialogReturn As Integer = 0
        Dim oLogger As cLogger = Nothing
        Dim sLogFileName As String
        Dim bCreateLog As Boolean = chkCreateLog.Checked
        Dim bResult As Boolean
        Dim sSaveToPath As String = ""
        Dim sTargetFileName As String = ""
        Dim sFolder As String = ""
        Dim bFadeCancelled As Boolean = False

        Dim nHDC As Object

        nHDC = modSystem.GetHdc(pHostForm.Handle)
        nScreenMode = ScreenMode.UninstallingFonts

        ' The chkCreateLog state is passed to the logger, and assigning it to oMgr.oLogger makes
        ' the manager write to the same log.
        oLogger = New cLogger("log_uninstall_fonts.txt", bCreateLog, True, "Uninstall fonts log")
        oLogger.WriteLine("Uninstalling " & nNumberOfFonts & " font" & IIf(nNumberOfFonts > 1, "s", ""), False)
        sLogFileName = oLogger.FullFileName
        oMgr.oLogger = oLogger

        ' sSaveToPath mirrors the manager's target folder. It is empty for Delete and Leave, and
        ' is used later to check whether the copy or move target is the folder shown in the host
        ' panels.
        Select Case True
            Case rdoDelete.Checked
                oMgr.UninstallTargetOption = FontUninstallTargetOption.nDeleteFonts
                oMgr.TargetFolder = ""
                sSaveToPath = ""
                oLogger.WriteLine("UninstallTargetOption=DeleteFonts", False)
                oLogger.WriteLine("TargetFolder=(nothing)", False)
            Case rdoCopy.Checked
                oMgr.UninstallTargetOption = FontUninstallTargetOption.nCopyFonts
                oMgr.TargetFolder = txtCopyFolder.Text
                sSaveToPath = txtCopyFolder.Text
                oLogger.WriteLine("UninstallTargetOption=CopyFonts", False)
                oLogger.WriteLine("TargetFolder=" & txtCopyFolder.Text, False)
            Case rdoMove.Checked
                oMgr.UninstallTargetOption = FontUninstallTargetOption.nMoveFonts
                oMgr.TargetFolder = txtMoveFolder.Text
                sSaveToPath = txtMoveFolder.Text
                oLogger.WriteLine("UninstallTargetOption=MoveFonts", False)
                oLogger.WriteLine("TargetFolder=" & txtMoveFolder.Text, False)
            Case rdoLeave.Checked
                oMgr.UninstallTargetOption = FontUninstallTargetOption.nLeaveInPlace
                oMgr.TargetFolder = ""
                sSaveToPath = ""
                oLogger.WriteLine("UninstallTargetOption=LeaveInPlace", False)
                oLogger.WriteLine("TargetFolder=(nothing)", False)
        End Select

        oLogger.WriteLine("Start Uninstall Loop", False)
        ' Layout of both compare tabs is suspended for the whole loop because entries are removed
        ' from them for each font; ResumeLayout after the loop applies the changes in one pass.
        _HostForm.ctlTabCompareFonts.SuspendLayout()
        _HostForm.ctlTabCompareSelected.SuspendLayout()
        For Each oLVItem In lvFonts.Items
            oLVItem.EnsureVisible()
            ' Tag maps the row back to its pFontsToUninstall entry, so fonts are processed in list
            ' view order.
            nCurrentFontIndex = CType(oLVItem.Tag, Integer)
            oFontFamily = CType(pFontsToUninstall(nCurrentFontIndex), cFontFamily)

            oMgr.sFontFile = oFontFamily.sFontFile
            oMgr.sMetricFile = oFontFamily.sMetricFile
            oMgr.sFontName = oFontFamily.sFullName
            oMgr.sIniEntry = oFontFamily.sIniEntry
            oMgr.nFontType = oFontFamily.nFontType
            sFolder = System.IO.Path.GetDirectoryName(oFontFamily.sFontFile)

            'Remove entry from Compare fonts
            bRet = _HostForm.ctlTabCompareFonts.RemoveEntryByFileName(oFontFamily.sFontFile)
            bRet = _HostForm.ctlTabCompareSelected.RemoveEntryByFileName(oFontFamily.sFontFile)

            'Uninstall the font
            oResult = oMgr.Uninstall
            Select Case oResult.ResultCode
                Case fmResultCode.Success

                    'Increment # of deleted fonts
                    nDeletedFonts = nDeletedFonts + 1
                    ' Only a family whose status was Installed sets the flag that triggers
                    ' BroadcastFontChange after the loop.
                    If oFontFamily.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed Then
                        bRepaintInstalledFonts = True
                    End If
                    ' The icon is looked up by key in the shared small image list; failed rows get
                    ' "redcross" instead.
                    oLVItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("check")

                    ' After Delete or Move the file is no longer in its old folder, so it is
                    ' removed from whichever panel currently shows that folder. Paths are compared
                    ' case-insensitively.
                    If rdoDelete.Checked = True Or rdoMove.Checked = True Then
                        If System.IO.Path.GetDirectoryName(oFontFamily.sFontFile).ToLower = _HostForm.ctlFontFiles.pCurrentPath.ToLower Then
                            bResult = _HostForm.ctlFontFiles.RemoveListItemFromListView(oFontFamily.sFontFile)
                            If bResult = True Then oLogger.WriteLine("ctlFontFiles - removed listitem", False)
                        End If

                        If System.IO.Path.GetDirectoryName(oFontFamily.sFontFile).ToLower = _HostForm.ctlFontGroups.pCurrentPath.ToLower Then
                            bResult = _HostForm.ctlFontGroups.RemoveListItemFromListView(oFontFamily.sFontFile)
                            If bResult = True Then oLogger.WriteLine("ctlFontGroups - removed listitem", False)
                        End If
                    End If

                    ' Both panels are told the font is no longer installed, whatever option was
                    ' chosen.
                    bResult = _HostForm.ctlFontFiles.MarkFontsAsUninstalled(oFontFamily.sFullName, oFontFamily.sFontFile)
                    If bResult = True Then oLogger.WriteLine("ctlFontFiles - marked listitem as uninstalled", False)

                    bResult = _HostForm.ctlFontGroups.MarkFontsAsUninstalled(oFontFamily.sFullName, oFontFamily.sFontFile)
                    If bResult = True Then oLogger.WriteLine("ctlFontGroups - marked listitem as uninstalled", False)

                    ' After Copy or Move the file sits at the target folder plus its file name;
                    ' for example, a target of Backup and a file a.ttf gives Backup\a.ttf. It is
                    ' added to any panel currently showing that target folder.
                    If rdoCopy.Checked = True Or rdoMove.Checked = True Then
                        sTargetFileName = System.IO.Path.Combine(sSaveToPath, System.IO.Path.GetFileName(oFontFamily.sFontFile))

                        If _HostForm.ctlFontFiles.pCurrentPath.ToLower = sSaveToPath.ToLower Then
                            bRet = _HostForm.ctlFontFiles.mAddFontByFileName(sTargetFileName)
                            If bRet = True Then oLogger.WriteLine("Added font to ctlFontFiles listview", False)
                        End If

                        If _HostForm.ctlFontGroups.pCurrentPath.ToLower = sSaveToPath.ToLower Then
                            bRet = _HostForm.ctlFontGroups.mAddFontByFileName(sTargetFileName)
                            If bRet = True Then oLogger.WriteLine("Added font to ctlFontGroups listview", False)
                        End If
                    End If

                    'Remove font from "Installed Fonts" panel
                    bResult = _HostForm.ctlInstalledFonts.RemoveListItemFromListView(oFontFamily.sFontFile, False)
                    If bResult = True Then oLogger.WriteLine("Removed font listitem from Installed Fonts", False)

                    bResult = _HostForm.ctlTabCompareFonts.RemoveEntryByFileName(oFontFamily.sFontFile)
                    If bResult = True Then oLogger.WriteLine("Removed font entry from Compare Fonts tab", False)

                Case Else
                    'Increment number of failed deletes
                    nLogCount = nLogCount + 1
                    oLVItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("redcross")
            End Select

            nUninstallCount = nUninstallCount + 1
            ' The percentage counts processed rows, failed ones included; with 3 fonts the bar
            ' goes 33, 67, 100. An empty list never enters the loop, so this division never runs
            ' with zero.
            nPercent = CInt((nUninstallCount / nNumberOfFonts) * 100)
            ProgressBar.Value = nPercent
        Next
        _HostForm.ctlTabCompareFonts.ResumeLayout()
        _HostForm.ctlTabCompareSelected.ResumeLayout()

        oLogger.WriteLine("End Uninstall Loop", False)

        ' Other applications are notified only when at least one removed font had been installed.
        If bRepaintInstalledFonts = True Then
            oLogger.WriteLine("BroadcastFontChange()", False)
            oMgr.BroadcastFontChange()
        End If

        sStatusMessage = nDeletedFonts & " " _
            & IIf(nDeletedFonts = 1, "font ", "fonts ") _
            & "uninstalled. "
        ' The status text is set before switching to DoneUninstallingFonts, which shows the label
        ' and repaints it.
        lblStatus.Text = sStatusMessage
        nScreenMode = ScreenMode.DoneUninstallingFonts
        oLogger.WriteLine(sStatusMessage, False)
        oLogger.WriteLine("Finshed Uninstall operation", False)
        oLogger.CloseLog()

        ' Title and message follow the source: a drive or folder scan repeats the count, while a
        ' Font Group also names the group.
        Select Case pFontFileSource
            Case FontFileSource.nDriveFolderScan
                sDialogTitle = "Uninstall Fonts"
                sStatusMessage = nDeletedFonts & " " _
                    & IIf(nDeletedFonts = 1, "font ", "fonts ") _
                    & "uninstalled. "
            Case FontFileSource.nFontGroup
                sDialogTitle = "Uninstall Font Group"
                sStatusMessage = nDeletedFonts & " " _
                    & IIf(nDeletedFonts = 1, "font ", "fonts ") _
                    & " from the Font Group """ _
                    & pFontFileSourceName _
                    & """ " _
                    & IIf(nDeletedFonts = 1, "was", "were ") _
                    & " uninstalled. "
        End Select
        ' These cTaskDialog options are set through the class, not an instance, so they are set
        ' again right before each MessageBox call.
        PSTaskDialog.cTaskDialog.ForceEmulationMode = True
        PSTaskDialog.cTaskDialog.UseToolWindowOnXP = False
        nDialogReturn = PSTaskDialog.cTaskDialog.MessageBox( _
            oGlobal.appName, _
            sDialogTitle, _
            sStatusMessage, _
            "", "", "", _
            PSTaskDialog.eTaskDialogButtons.OK, _
            PSTaskDialog.eSysIcons.Information, _
            PSTaskDialog.eSysIcons.Information)

        ' The log opens only when it was both created and requested for display. sLogFileName was
        ' read from the logger before the log was closed.
        If chkCreateLog.Checked And chkShowLog.Checked Then
            RunApplication(sLogFileName, ProcessWindowStyle.Normal)
        End If

        'Clean up
        oLogger = Nothing
        oMgr = Nothing
        oResult = Nothing
    End Sub

    ''' <summary>
    ''' Returns -1 cast to DialogResult, which is neither Yes nor No, when there is nothing to ask:
    ''' for Leave or Delete, or when no target file exists. Otherwise it counts list files whose
    ''' name already exists in the copy or move folder and asks Yes or No. cmdOK aborts only on No.
    ''' </summary>
    Private Function CheckForExistingFiles() As System.Windows.Forms.DialogResult
        Dim oFontFamily As cFontFamily
        Dim nCount As Integer = 0
        Dim nIndex As Integer
        Dim nRet As DialogResult

        Dim sTargetFile As String = ""
        Dim sText As String = ""
        Dim sCaption As String = ""
        Dim sFolder As String = ""
        Dim sFontFileNoPath As String
        Dim oLVItem As ListViewItem

        If rdoLeave.Checked = True Or rdoDelete.Checked = True Then
            Return CType(-1, Windows.Forms.DialogResult)
        Else
            Select Case True
                Case rdoCopy.Checked : sFolder = txtCopyFolder.Text
                Case rdoMove.Checked : sFolder = txtMoveFolder.Text
            End Select
        End If


        For Each oLVItem In lvFonts.Items
            nIndex = CType(oLVItem.Tag, Integer)
            oFontFamily = CType(pFontsToUninstall(nIndex), cFontFamily)
            sFontFileNoPath = System.IO.Path.GetFileName(oFontFamily.sFontFile)
            ' Only the file name is kept, so two source files with the same name in different
            ' folders map to the same target and are each counted.
            sTargetFile = System.IO.Path.Combine(sFolder, sFontFileNoPath)

            If System.IO.File.Exists(sTargetFile) = True Then
                nCount = nCount + 1
            End If
        Next

        If nCount = 0 Then Return CType(-1, Windows.Forms.DialogResult)


        ' For example, if 2 of 5 fonts are already in the target folder, the plural caption is
        ' used and the text starts "2 font files already exist in" followed by the folder.
        Select Case True
            Case nCount = 1
                sCaption = "Do you want to overwrite the existing file?"
                sText = nCount & " font file already exists in " & sFolder & "." & ControlChars.CrLf & ControlChars.CrLf
                sText = sText & "Click Yes to overwrite the existing file."
            Case nCount > 1
                sCaption = "Do you want to overwrite the existing files?"
                sText = nCount & " font files already exist in " & sFolder & "." & ControlChars.CrLf & ControlChars.CrLf
                sText = sText & "Click Yes to overwrite the existing files."
        End Select
        PSTaskDialog.cTaskDialog.ForceEmulationMode = True
        PSTaskDialog.cTaskDialog.UseToolWindowOnXP = False
        nRet = PSTaskDialog.cTaskDialog.MessageBox( _
                oGlobal.appName, _
                sCaption, _
                sText, _
                "", "", "", _
                PSTaskDialog.eTaskDialogButtons.YesNo, _
                PSTaskDialog.eSysIcons.Question, _
                PSTaskDialog.eSysIcons.Information)

        Return nRet
    End Function

#End Region

#Region "Finalize"
#End Region
End Class
End Namespace
