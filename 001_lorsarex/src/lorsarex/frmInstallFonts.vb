' Shows a dialog that lists font families handed in by the host form. The user picks where the
' files go: the Windows Fonts folder, another folder, or left where they are. The dialog previews
' the registry entry each font would get, then installs the fonts one at a time. Load builds one
' list row per entry in pFontsToInstall and stores that entry's index in the row's Tag, and every
' later pass (registry preview, overwrite check, install loop) maps rows back to font families
' through that Tag. Each radio change reruns SetRadioUI, SetLinkLabel and SetRegistryEntries so
' the folder button, the summary link and the preview stay in step. OK runs the overwrite check,
' then mInstallFonts, which installs through cFontManager, updates the host form's lists,
' enumerates the new font variations through cEnumFonts and broadcasts a font change.
Imports System.Drawing.Text
Imports System.IO
Imports lorsarex.TaskDialog
Namespace lorsarex
Public Class frmInstallFonts
    ''' <summary>
    ''' Values index ListViewItem.SubItems, where subitem 0 is the item text (the font name), so
    ''' they must match the order in which Load adds the subitems.
    ''' </summary>
    Private Enum ListviewColumns
        Fontfile = 1
        Filesize = 2
        RegistryEntry = 3
    End Enum

    ''' <summary>
    ''' Each value selects a set of control visibilities and a cursor in the nScreenMode setter.
    ''' </summary>
    Private Enum ScreenMode
        Idle = 1
        InstallingFonts = 2
        DoneInstallingFonts = 3
    End Enum

    ''' <summary>
    ''' Host window that supplies the parent for centering, the device context for enumeration and
    ''' the font lists updated after each install.
    ''' </summary>
    Private _HostForm As frmMain
    Private _HostListView As ListView
    Private _HostFontFamilyCollection As cFontFamilyCollection = Nothing
    ''' <summary>
    ''' Holds cFontFamily objects; list rows refer to them by position through their Tag, so this
    ''' list must not be replaced or reordered after Load has built the rows.
    ''' </summary>
    Private _FontsToInstall As New ArrayList
    Private _ScreenMode As ScreenMode
    Private _FontFileSource As eFontFileSource
    Private _FontFileSourceName As String = ""
    Private _SourceFolderName As String = ""
    ''' <summary>
    ''' When True, RestoreSettings will not restore the leave-in-place option, and the setter
    ''' disables that option.
    ''' </summary>
    Private _SourceIsRemovableDrive As Boolean = False
    ''' <summary>
    ''' Must be assigned through pEnumFonts before an install runs, because its EnumFontVariations
    ''' method becomes the callback for EnumFontFamiliesEx.
    ''' </summary>
    Private WithEvents _EnumFonts As cEnumFonts

    Public Property pFontFileSourceName() As String
        Get
            Return _FontFileSourceName
        End Get
        Set(value As String)
            _FontFileSourceName = value
        End Set
    End Property

    Public Property pSourceIsRemovableDrive() As Boolean
        Get
            Return _SourceIsRemovableDrive
        End Get
        Set(value As Boolean)
            ' Setting this to False only stores the flag; it does not re-enable rdoLeave.
            _SourceIsRemovableDrive = value
            If (value) Then
                ' this font source contains removable media
                rdoFontFolder.Checked = True 'hack to force radio button to check
                SetRadioUI()
                SetLinkLabel()
                SetRegistryEntries()
                rdoLeave.Enabled = False
            End If
        End Set
    End Property

    Public Property pFontFileSource() As eFontFileSource
        Get
            Return _FontFileSource
        End Get
        Set(value As eFontFileSource)
            ' The setter also changes the layout and the captions. Load assigns this property to
            ' itself, so these effects run again after RestoreSettings and after
            ' pFontFileSourceName has been set.
            _FontFileSource = value
            Dim sTitle As String = ""
            Dim sCaption As String = ""

            Select Case value
                Case eFontFileSource.FromFolder, eFontFileSource.FromSearch
                    Me.Text = "Install Fonts"
                    sTitle = "Install Fonts"
                    sCaption = "The fonts listed below will be installed. Use the Options tab to change advanced settings."
                Case eFontFileSource.FromGroups
                    ' A font group always installs into the Windows Fonts folder. Checking this
                    ' radio here overrides any option that RestoreSettings restored.
                    Me.rdoFontFolder.Checked = True
                    Me.grpFontFiles.Visible = False
                    ' The anchor is cleared before the log group is moved to the top-left corner
                    ' and set again afterwards, which fills the space left by the hidden file
                    ' group.
                    Me.grpLog.Anchor = AnchorStyles.None
                    Me.grpLog.Top = 6
                    Me.grpLog.Left = 6
                    Me.grpLog.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                    Me.Text = "Install Font Group"
                    sTitle = "Install Font Group"
                    ' The group name is read at the moment the setter runs, so pFontFileSourceName
                    ' must already hold it.
                    sCaption = "The fonts listed below, from the """ & pFontFileSourceName & """ Font Group, will be installed. Use the Options tab to change advanced settings."
            End Select
            ctlDialogHeader.mSetText(sTitle, sCaption)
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

    Public Property pEnumFonts() As cEnumFonts
        Get
            Return _EnumFonts
        End Get
        Set(ByVal value As cEnumFonts)
            _EnumFonts = value
        End Set
    End Property

    Public Property pFontsToInstall() As ArrayList
        Get
            Return _FontsToInstall
        End Get
        Set(ByVal value As ArrayList)
            _FontsToInstall = value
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

    Public Property pHostFontFamilyCollection() As cFontFamilyCollection
        Get
            Return _HostFontFamilyCollection
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _HostFontFamilyCollection = value
        End Set
    End Property

    Private Property nScreenMode() As ScreenMode
        Get
            Return _ScreenMode
        End Get
        Set(value As ScreenMode)
            _ScreenMode = value
            ' Every branch keeps the target icon visible. The link label shows only while idle,
            ' and the progress bar shows only while installing.
            Select Case value
                Case ScreenMode.Idle
                    Me.Cursor = Cursors.Default
                    Me.lblInstallingFonts.Visible = False
                    Me.ProgressBar.Visible = False
                    Me.lnkOptions.Visible = True
                    Me.picTargetIcon.Visible = True
                Case ScreenMode.InstallingFonts
                    Me.Cursor = Cursors.WaitCursor
                    Me.lblInstallingFonts.Text = "Installing fonts"
                    Me.lblInstallingFonts.Visible = True
                    Me.ProgressBar.Visible = True
                    Me.lnkOptions.Visible = False
                    Me.picTargetIcon.Visible = True
                Case ScreenMode.DoneInstallingFonts
                    Me.Cursor = Cursors.Default
                    Me.lblInstallingFonts.Visible = True
                    Me.ProgressBar.Visible = False
                    Me.lnkOptions.Visible = False
                    Me.picTargetIcon.Visible = True
            End Select
            ' The install loop runs inside the OK click handler on the UI thread. Without these
            ' explicit repaints the label and the progress bar would not update until the loop
            ' ended.
            Me.lblInstallingFonts.Refresh()
            Me.Refresh()
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        SetFormFont(Me)
    End Sub

    Private Sub frmInstallFonts_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, "ref_managefonts_install.html")
    End Sub


    ''' <summary>
    ''' Order matters here. RestoreSettings may check a radio button and so run its handlers before
    ''' any rows exist, when the preview loop has nothing to walk. Re-applying the source and
    ''' refreshing the label and the preview at the end brings everything up to date once the rows
    ''' are in place.
    ''' </summary>
    Private Sub frmInstallFonts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Const sTitleTemplate As String = "Fonts to Install ({0})"
        Dim i As Integer = 0

        Dim oFontFamily As cFontFamily
        Dim oItems() As ListViewItem
        Dim oItem As ListViewItem

        SetFontInstallDialogIcons(Me)
        Me.nScreenMode = ScreenMode.Idle
        RestoreSettings()
        CenterFormToParent(Me._HostForm, Me)
        mPositionPanels()

        ' With zero fonts, ReDim to -1 gives an empty array and the loop below adds nothing.
        i = pFontsToInstall.Count - 1
        ReDim oItems(i)
        Me.lvFonts.SmallImageList = GetSmallImageList()
        For n As Integer = 0 To pFontsToInstall.Count - 1
            oFontFamily = CType(Me.pFontsToInstall(n), cFontFamily)
            oItem = New ListViewItem
            oItem.Text = oFontFamily.pFullName
            oItem.SubItems.Add(oFontFamily.pFontFile.ToLower)
            oItem.SubItems.Add(oFontFamily.sFontFileSize)
            ' Placeholder for the registry-entry column, which SetRegistryEntries fills in.
            oItem.SubItems.Add("")
            oItem.ImageIndex = oFontFamily.nIcon
            ' The row keeps its position in pFontsToInstall, so code that walks lvFonts.Items in
            ' display order can still find its cFontFamily.
            oItem.Tag = n
            oItems(n) = oItem
        Next
        lvFonts.Items.AddRange(oItems)
        DrawcolumnGlyph(lvFonts, 0, SortOrder.Ascending)

        Me.TabPage1.Text = String.Format(sTitleTemplate, pFontsToInstall.Count)
        ' Reassigns the same value only to run the setter's caption and layout logic now that all
        ' properties and settings are in place.
        Me.pFontFileSource = pFontFileSource
        SetLinkLabel()
        SetRegistryEntries()
        SetWindowTheme(lvFonts.Handle, "explorer", Nothing)
    End Sub

    ''' <summary>
    ''' Pins pnlBottom to the bottom of TabPage1 and stretches lvFonts over the space above it. For
    ''' example, a tab height of 300, a panel height of 60 and a list top of 5 put the panel at 240
    ''' and give the list a height of 235. Anchors are set after sizing so later resizes keep this
    ''' layout.
    ''' </summary>
    Private Sub mPositionPanels()
        Dim nTabHeight As Integer = 0
        Dim nTabWidth As Integer = 0
        Dim nBottomPanelHeight As Integer = 0

        nTabHeight = TabPage1.Height
        nTabWidth = TabPage1.Width
        nBottomPanelHeight = Me.pnlBottom.Height

        Me.pnlBottom.Top = nTabHeight - nBottomPanelHeight
        Me.pnlBottom.Width = nTabWidth
        Me.pnlBottom.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        Me.lvFonts.Height = nTabHeight - nBottomPanelHeight - lvFonts.Top
        Me.lvFonts.Width = nTabWidth
        Me.lvFonts.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    Private Sub frmInstallFonts_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintDialogButtonArea(e, Me, Me.cmdOK)
    End Sub

    Private Sub frmInstallFonts_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Switches to the first tab so the progress bar and the status label are visible during
        ' the install.
        tab.SelectedIndex = 0
        ' Only an explicit No stops here. The -1 returned when nothing would be overwritten lets
        ' the install go ahead.
        If CheckForExistingFiles() = System.Windows.Forms.DialogResult.No Then Exit Sub
        mInstallFonts()
        SaveSettings()
        ' Setting DialogResult closes the modal form, and FormClosing then saves the settings
        ' again.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the radio being cleared and the one being checked, so a single
    ''' switch runs this refresh twice.
    ''' </summary>
    Private Sub rdoFontFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rdoFontFolder.CheckedChanged
        Dim bNewValue As Boolean = rdoFontFolder.Checked
        SetRadioUI()
        SetLinkLabel()
        SetRegistryEntries()
    End Sub

    Private Sub rdoFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rdoFolder.CheckedChanged
        Dim bNewValue As Boolean = rdoFolder.Checked
        SetRadioUI()
        SetLinkLabel()
        SetRegistryEntries()
    End Sub

    Private Sub rdoLeave_CheckedChanged(sender As Object, e As EventArgs) Handles rdoLeave.CheckedChanged
        Dim bNewValue As Boolean = rdoLeave.Checked
        SetRadioUI()
        SetLinkLabel()
        SetRegistryEntries()
    End Sub

    Private Sub lnkOptions_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkOptions.LinkClicked
        Dim s As String = CStr(e.Link.LinkData)
        ' The link's data is the phrase "Change Options", matched in lower case, which opens the
        ' Options tab at index 1.
        Select Case s.ToLower
            Case "change options"
                tab.SelectedIndex = 1
        End Select
    End Sub

    Private Sub cmdPickFolder_Click(sender As Object, e As EventArgs) Handles cmdPickFolder.Click
        Dim owfd As FolderBrowserDialog = New FolderBrowserDialog
        Dim result As DialogResult
        Dim sDefaultFolder As String = Me.txtFontFolder.Text
        ' The browser opens at the folder already typed, if there is one.
        owfd.SelectedPath = sDefaultFolder
        owfd.ShowNewFolderButton = True
        owfd.Description = "Select a folder"
        result = owfd.ShowDialog()
        If result = DialogResult.OK Then
            Me.txtFontFolder.Text = owfd.SelectedPath
        End If
        ' Runs even when the user cancels, so the label and the OK button reflect whatever text
        ' the folder box now holds.
        SetLinkLabel()
        owfd.Dispose()
    End Sub

#Region "SaveRestoreSettings"
    Private Sub SaveSettings()
        Dim oSettings As Settings = oGlobal.Settings

        SettingsUtility.SaveWindowLocation(Me, SettingKey.FontInstallWindowPlacement, Nothing)
        oSettings.SetValue(SettingKey.FontInstallTargetFolderPath, txtFontFolder.Text)

        ' Select Case True takes the first radio that is checked. The option is stored as a number
        ' that RestoreSettings reads back with GetInt.
        Select Case True
            Case rdoFontFolder.Checked
                oSettings.SetValue(SettingKey.FontInstallTargetFolder, Val(FontInstallTargetOption.nSystemFolder))
            Case rdoFolder.Checked
                oSettings.SetValue(SettingKey.FontInstallTargetFolder, Val(FontInstallTargetOption.nOtherFolder))
            Case rdoLeave.Checked
                oSettings.SetValue(SettingKey.FontInstallTargetFolder, Val(FontInstallTargetOption.nLeaveInPlace))
        End Select

        oSettings.SetValue(SettingKey.FontInstallCreateLog, chkCreateLog.Checked)
        oSettings.SetValue(SettingKey.FontInstallShowLog, chkShowLog.Checked)
    End Sub

    Private Sub RestoreSettings()
        Dim oSettings As Settings = oGlobal.Settings
        ' A stored number that matches no option leaves the radio buttons as the designer set
        ' them.
        Dim nTargetFolderOption As FontInstallTargetOption = CType(oSettings.GetInt(SettingKey.FontInstallTargetFolder), FontInstallTargetOption)
        Dim sTargetFolder As String = oSettings.GetString(SettingKey.FontInstallTargetFolderPath)
        ' Defaults: a log is written but not opened unless the user has saved other choices.
        Dim bCreateLog As Boolean = oSettings.GetBool(SettingKey.FontInstallCreateLog, True)
        Dim bShowLog As Boolean = oSettings.GetBool(SettingKey.FontInstallShowLog, False)

        SettingsUtility.RestoreWindowLocation(Me, SettingKey.FontInstallWindowPlacement, Nothing)
        Me.txtWindowsFontFolder.Text = oGlobal.SystemFontFolder
        Me.txtFontFolder.Text = sTargetFolder

        Select Case nTargetFolderOption
            Case FontInstallTargetOption.nSystemFolder
                Me.rdoFontFolder.Checked = True
            Case FontInstallTargetOption.nOtherFolder
                Me.rdoFolder.Checked = True
            Case FontInstallTargetOption.nLeaveInPlace
                ' Leave-in-place is not restored for removable sources, since the files would not
                ' stay reachable in their current folder.
                If Not _SourceIsRemovableDrive Then Me.rdoLeave.Checked = True
        End Select

        chkCreateLog.Checked = bCreateLog
        chkShowLog.Checked = bShowLog
    End Sub
#End Region

    ''' <summary>
    ''' Builds one sentence that describes the chosen target and always ends with "Change Options",
    ''' then turns that phrase into the link. For example, three files from a folder with the
    ''' Windows Fonts option checked give "3 font files will be copied to the Windows Fonts folder
    ''' and installed. Change Options." The bValid flag decides the text colour and whether OK is
    ''' enabled.
    ''' </summary>
    Private Sub SetLinkLabel()
        Dim sLinkText As String = ""
        Dim sTargetFolder As String = ""
        Dim bValid As Boolean = False
        Dim nFonts As Integer = pFontsToInstall.Count
        Dim nIconStyle As eIconStyle = GetIconStyle()

        lnkOptions.Links.Clear()
        lnkOptions.ForeColor = Color.Black

        Select Case True
            Case rdoFontFolder.Checked
                Select Case pFontFileSource
                    Case eFontFileSource.FromFolder, eFontFileSource.FromSearch
                        sLinkText = nFonts & " font file" & IIf(nFonts > 1, "s", "") & " will be copied to the Windows Fonts folder and installed. Change Options."
                    Case eFontFileSource.FromGroups
                        sLinkText = nFonts & " font file" & IIf(nFonts > 1, "s", "") & " from the Font Group """ & pFontFileSourceName & """ will be copied to the Windows Fonts folder and installed. Change Options."
                End Select
                Me.picTargetIcon.Image = Me.picFontsFolder.Image
                bValid = True

            Case rdoFolder.Checked
                sTargetFolder = txtFontFolder.Text

                ' The custom-folder option is valid only when the text names an existing
                ' directory; otherwise OK stays disabled.
                If ValidateFolder(sTargetFolder) Then
                    sLinkText = nFonts & " font file" & IIf(nFonts > 1, "s", "") & " will be copied to the folder selected on the Options tab and installed. Change Options."
                    Me.picTargetIcon.Image = Me.picFolder.Image
                    bValid = True
                Else
                    ' Tells apart a blank folder box from a folder that does not exist.
                    Select Case sTargetFolder.Length = 0
                        Case True
                            sLinkText = "Cannot install fonts. The target folder has not been specified. Change Options."
                        Case Else
                            sLinkText = "Cannot install fonts. The target folder does not exist. Change Options."
                    End Select
                    Me.picTargetIcon.Image = cIcons.GetIcon(cIcons.eIcon.AlertYellow, nIconStyle, cIcons.eSize.s32)
                End If

            Case rdoLeave.Checked
                If nFonts = 1 Then
                    sLinkText = "1 font file will be left in its current folder and installed. Change Options."
                Else
                    sLinkText = nFonts & " font files will be left in their current folder and installed. Change Options."
                End If
                Me.picTargetIcon.Image = Me.picLeave.Image
                bValid = True

        End Select

        lnkOptions.Text = sLinkText
        lnkOptions.Links.Clear()
        ' IndexOf finds where the phrase starts, so the clickable area follows the text whatever
        ' its length.
        lnkOptions.Links.Add(sLinkText.IndexOf("Change Options"), "Change Options".Length, "Change Options")
        Dim la As New LinkArea(sLinkText.IndexOf("Change Options"), "Change Options".Length)
        If Not bValid Then
            lnkOptions.ForeColor = Color.Red
        Else
            lnkOptions.ForeColor = Color.Black
        End If
        Me.cmdOK.Enabled = bValid

    End Sub

    Private Function ValidateFolder(pPath As String) As Boolean
        ' An empty path is rejected before Directory.Exists is called.
        If pPath.Length = 0 Then Return False
        Return Directory.Exists(pPath)
    End Function

    ''' <summary>
    ''' The folder picker is enabled only for the custom-folder option.
    ''' </summary>
    Private Sub SetRadioUI()
        Select Case True
            Case rdoFontFolder.Checked
                cmdPickFolder.Enabled = False
            Case rdoFolder.Checked
                cmdPickFolder.Enabled = True
            Case rdoLeave.Checked
                cmdPickFolder.Enabled = False
        End Select
    End Sub

    Private Function CheckForExistingFiles() As DialogResult
        Dim i As Integer
        Dim oFontFamily As cFontFamily
        Dim sFileName As String
        Dim sFullFileName As String = ""
        Dim n As Integer = 0
        Dim sTargetFolder As String = txtFontFolder.Text
        Dim sWindowsFontFoler As String = oGlobal.SystemFontFolder
        Dim sOverwriteText As String = ""
        Dim sOverwriteCaption As String = ""
        ' Files left in place are never copied, so there is nothing to overwrite. The -1 is not a
        ' DialogResult member but is not No, so the caller goes ahead.
        If rdoLeave.Checked Then
            Return -1
        End If

        ' Counts the target files that already exist under the chosen folder, matching by file
        ' name only.
        For Each oListViewItem As ListViewItem In lvFonts.Items
            i = CInt(oListViewItem.Tag)
            oFontFamily = CType(pFontsToInstall(i), cFontFamily)
            sFileName = System.IO.Path.GetFileName(oFontFamily.pFontFile)
            Select Case True
                Case rdoFontFolder.Checked
                    sFullFileName = Path.Combine(sWindowsFontFoler, sFileName)
                Case rdoFolder.Checked
                    sFullFileName = Path.Combine(sTargetFolder, sFileName)
            End Select
            If File.Exists(sFullFileName) Then
                n += 1
            End If
        Next

        ' Without conflicts no prompt appears, and the -1 lets the install go ahead.
        If n = 0 Then Return -1

        Select Case True
            Case n = 1
                sOverwriteCaption = "Do you want to overwrite the existing file?"
                ' The folder shown is taken from the last path built in the loop; every path
                ' shares that folder, since all of them were combined with the same target folder.
                sOverwriteText = n & " font file already exists in " & Path.GetDirectoryName(sFullFileName) & "." & ControlChars.CrLf & ControlChars.CrLf
                sOverwriteText &= "Click Yes to overwrite the existing file."
            Case n > 1
                sOverwriteCaption = "Do you want to overwrite the existing files?"
                sOverwriteText = n & " font files already exist in " & Path.GetDirectoryName(sFullFileName) & "." & ControlChars.CrLf & ControlChars.CrLf
                sOverwriteText &= "Click Yes to overwrite the existing files."
        End Select

        ' Returns the user's Yes or No, and cmdOK_Click acts only on No.
        Return cTaskDialog.MessageBox(oGlobal.appName, sOverwriteCaption, sOverwriteText, "", "", "", eTaskDialogButtons.YesNo, eSysIcons.Question, eSysIcons.Information)
    End Function

    ''' <summary>
    ''' Installs each listed font in display order through one reused cFontManager. It writes a log,
    ''' sets each row's icon to a check or a red cross, updates the host form's lists, enumerates
    ''' the new font variations, then reports and optionally opens the log. Callers must have set
    ''' pHostForm and pEnumFonts.
    ''' </summary>
    Private Sub mInstallFonts()
        Dim oFontManager As New cFontManager
        Dim oResult As New FontManagerResult
        Dim oInstallLog As cLogger = Nothing
        Dim bCreateLog As Boolean = chkCreateLog.Checked
        Dim sLogFile As String = Nothing
        Dim bLogRegistryEntry As Boolean = False
        Dim oFontFamily As cFontFamily
        Dim nFonts As Integer = pFontsToInstall.Count
        Dim nCurrent As Integer = 0
        Dim nPercent As Integer = 0
        Dim nEnum As Integer = 0
        Dim nIndex As Integer = 0
        Dim nSuccess As Integer = 0
        Dim nFailure As Integer = 0
        Dim sMsgBoxTitle As String = ""
        Dim sResultText As String = ""
        Dim sTargetFolder As String = ""
        Dim sFullTargetPath As String = ""
        Dim sFontFileSource As String = ""
        ' The device context of the host window is passed to every EnumFontFamiliesEx call in the
        ' loop.
        Dim hDC As Object = GetHdc(pHostForm.Handle)
        ' A single LOGFONT is reused, and only its face name changes before each enumeration.
        Dim oLOGFONT As LOGFONT = GetEmptyLogFont()

        nScreenMode = ScreenMode.InstallingFonts

        _HostForm.ctlInstalledFonts.ctlFLV.pAddMode = ctlFontListview.eAddMode.Single
        ' The logger is created even when logging is off, with bCreateLog passed as a flag. Its
        ' path is captured so the file can be opened after closing.
        oInstallLog = New cLogger("log_install_fonts.txt", bCreateLog, True, "Install fonts log")
        oInstallLog.WriteLine("Installing " & nFonts & " font" & IIf(nFonts > 1, "s", ""), False)
        sLogFile = oInstallLog.FullFileName
        oInstallLog.WriteLine("------", False)
        oInstallLog.WriteLine("Is Administrator? " & IIf(cAdminCheck.IsRunningAsAdmin(), "True", "False"), False)
        oInstallLog.WriteLine("Can Elevate? " & IIf(cAdminCheck.CanElevateToAdmin(), "True", "False"), False)
        oInstallLog.WriteLine("Standard User, Can Elevate? " & IIf(cAdminCheck.RunningStandardButCanElevate(), "True", "False"), False)
        oInstallLog.WriteLine("------", False)
        oInstallLog.WriteLine(fontindex.modUI.GetOSVersionString, False)
        oInstallLog.WriteLine(My.Computer.Info.OSFullName & " " & Environment.OSVersion.ServicePack, False)
        oInstallLog.WriteLine("GetOSVersion() = " & fontindex.modUI.GetOSVersionString, False)
        oInstallLog.WriteLine("GetOsMajorMinorVersion()= " & GetOsMajorMinorVersion, False)
        oInstallLog.WriteLine("Is XP SP3 or better? " & IsXpSp3OrBetter(), False)
        oInstallLog.WriteLine("System folder: " & oGlobal.SystemFolder, False)
        oInstallLog.WriteLine("Windows folder: " & oGlobal.WindowsFolder, False)
        oInstallLog.WriteLine("Windows Fonts folder: " & oGlobal.SystemFontFolder, False)
        ' The same logger is shared with the font manager and the host's installed-fonts control.
        ' The host's reference is cleared after the loop.
        oFontManager.pLogger = oInstallLog
        _HostForm.ctlInstalledFonts.pLogger = oInstallLog

        ' The option is copied to the font manager. sTargetFolder is kept to decide later which
        ' host lists are showing the folder the files were copied into.
        Select Case True
            Case Me.rdoFontFolder.Checked
                oFontManager.pTargetOption = FontInstallTargetOption.nSystemFolder
                oFontManager.pTargetFolder = ""
                sTargetFolder = oGlobal.SystemFontFolder
                oInstallLog.WriteLine("InstallTargetOption=SystemFolder", False)
                oInstallLog.WriteLine("TargetFolder=" & oFontManager.pFontsFolder, False)

            Case Me.rdoFolder.Checked
                oFontManager.pTargetOption = FontInstallTargetOption.nOtherFolder
                oFontManager.pTargetFolder = Me.txtFontFolder.Text
                sTargetFolder = txtFontFolder.Text
                oInstallLog.WriteLine("InstallTargetOption=OtherFolder", False)
                oInstallLog.WriteLine("TargetFolder=" & oFontManager.pTargetFolder, False)

            Case Me.rdoLeave.Checked
                oFontManager.pTargetOption = FontInstallTargetOption.nLeaveInPlace
                oFontManager.pTargetFolder = ""
                sTargetFolder = ""
                oInstallLog.WriteLine("InstallTargetOption=LeaveInPlace", False)
                oInstallLog.WriteLine("TargetFolder=(nothing)", False)
        End Select

        oInstallLog.WriteLine("Start Install Loop", False)

        For Each oListViewItem As ListViewItem In lvFonts.Items
            oListViewItem.EnsureVisible()
            nIndex = CInt(oListViewItem.Tag)
            oFontFamily = CType(pFontsToInstall(nIndex), cFontFamily)

            ' Each font's data is loaded into the shared manager just before Install, replacing
            ' what the previous font left there.
            oFontManager.pFontFile = oFontFamily.pFontFile
            oFontManager.pMetricFile = oFontFamily.sMetricFile
            oFontManager.pFontName = oFontFamily.pFullName
            oFontManager.pIniEntry = oFontFamily.sIniEntry
            oFontManager.pFontType = oFontFamily.nFontType

            ' The source folder is taken before installing, so it can be compared with the folders
            ' the host lists are showing.
            sFontFileSource = Path.GetDirectoryName(oFontFamily.pFontFile)
            oResult = oFontManager.Install()

            Select Case oResult.ResultCode
                Case fmResultCode.Success
                    nSuccess += 1
                    oListViewItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("check")
                    ' mark the font as installed
                    nIndex = oFontFamily.nListViewIndex
                    ' The list the font came from is marked by row index. The other list is marked
                    ' by file name only if it shows the same source folder, compared
                    ' case-insensitively. FromSearch matches no case here, so nothing is marked.
                    Select Case Me.pFontFileSource
                        Case eFontFileSource.FromFolder
                            bLogRegistryEntry = _HostForm.ctlFontFiles.mMarkFontsAsInstalledByIndex(nIndex, oFontManager)
                            If bLogRegistryEntry Then
                                oInstallLog.WriteLine("Marked font in font files list as installed - " & oFontFamily.pFontFile, False)
                            Else
                                oInstallLog.WriteLine("Could not mark font in font files list as installed - " & oFontFamily.pFontFile, False)
                            End If
                            If _HostForm.ctlFontGroups.pCurrentPath.ToLower = sFontFileSource.ToLower Then
                                bLogRegistryEntry = _HostForm.ctlFontGroups.mMarkFontsAsInstalledByFilename(oFontFamily.pFontFile, oFontManager)
                                If bLogRegistryEntry Then
                                    oInstallLog.WriteLine("Marked font in font groups list as installed - " & oFontFamily.pFontFile, False)
                                End If
                            End If
                        Case eFontFileSource.FromGroups
                            bLogRegistryEntry = _HostForm.ctlFontGroups.mMarkFontsAsInstalledByIndex(nIndex, oFontManager)
                            If bLogRegistryEntry Then
                                oInstallLog.WriteLine("Marked font in font groups list as installed - " & oFontFamily.pFontFile, False)
                            End If
                            If _HostForm.ctlFontFiles.pCurrentPath.ToLower = sFontFileSource.ToLower Then
                                bLogRegistryEntry = _HostForm.ctlFontFiles.mMarkFontsAsInstalledByFilename(oFontFamily.pFontFile, oFontManager)
                                If bLogRegistryEntry Then
                                    oInstallLog.WriteLine("Marked font in font files list as installed - " & oFontFamily.pFontFile, False)
                                End If
                            End If
                    End Select

                    ' For both copy options, any host list already showing the target folder gets
                    ' the copied file added, so it appears without a reload.
                    If Me.rdoFontFolder.Checked Or Me.rdoFolder.Checked Then
                        sFullTargetPath = Path.Combine(sTargetFolder, Path.GetFileName(oFontFamily.pFontFile))
                        If _HostForm.ctlFontFiles.pCurrentPath.ToLower = sTargetFolder.ToLower Then
                            If _HostForm.ctlFontFiles.mAddFontByFileName(sFullTargetPath) Then
                                oInstallLog.WriteLine("Added font to ctlFontFiles listview", False)
                            End If
                        End If

                        If _HostForm.ctlFontGroups.pCurrentPath.ToLower = sTargetFolder.ToLower Then
                            If _HostForm.ctlFontGroups.mAddFontByFileName(sFullTargetPath) Then
                                oInstallLog.WriteLine("Added font to ctlFontGroups listview", False)
                            End If
                        End If

                    End If

                    ' Called with False for each installed font and with True once after the loop.
                    cEnumFonts.pFontRegistry.mRefresh(False)

                    ' enumerate the font variations
                    Dim EnumFunc As cEnumFonts.EnumFontFamiliesExCallbackDelegate

                    EnumFunc = AddressOf _EnumFonts.EnumFontVariations

                    oInstallLog.WriteLine("Enumerating - " & oFontFamily.pFullName, False)

                    ' TrueType fonts are enumerated by full name once. OpenType and Type1 fonts
                    ' try again with sFaceName when the first call returns 0 or the callback never
                    ' set pEnumerated. OpenType also changes the template for that retry. Other
                    ' font types are not enumerated.
                    Select Case oFontFamily.nFontType
                        Case eFontType.TrueType
                            cEnumFonts.pTemplateType = cEnumFonts.eTemplate.Postscript_or_TrueType
                            cEnumFonts.pEnumFonttype = oFontFamily.nFontType
                            ' pEnumerated is cleared before each call so that it reflects only
                            ' this enumeration.
                            cEnumFonts.pEnumerated = False
                            oLOGFONT.lfFaceName = oFontFamily.pFullName
                            nEnum = cEnumFonts.EnumFontFamiliesEx(hDC, oLOGFONT, EnumFunc, oFontFamily.nFontType, 0)

                        Case eFontType.OpenType
                            cEnumFonts.pTemplateType = cEnumFonts.eTemplate.PFM_or_MetricFile
                            cEnumFonts.pEnumFonttype = oFontFamily.nFontType
                            cEnumFonts.pEnumerated = False
                            oLOGFONT.lfFaceName = oFontFamily.pFullName
                            nEnum = cEnumFonts.EnumFontFamiliesEx(hDC, oLOGFONT, EnumFunc, oFontFamily.nFontType, 0)
                            If nEnum = 0 Or Not cEnumFonts.pEnumerated Then
                                cEnumFonts.pTemplateType = cEnumFonts.eTemplate.Postscript_or_TrueType
                                oLOGFONT.lfFaceName = oFontFamily.sFaceName
                                nEnum = cEnumFonts.EnumFontFamiliesEx(hDC, oLOGFONT, EnumFunc, oFontFamily.nFontType, 0)
                            End If

                        Case eFontType.Type1
                            cEnumFonts.pTemplateType = cEnumFonts.eTemplate.PFM_or_MetricFile
                            cEnumFonts.pEnumFonttype = oFontFamily.nFontType
                            cEnumFonts.pEnumerated = False
                            oLOGFONT.lfFaceName = oFontFamily.pFullName
                            nEnum = cEnumFonts.EnumFontFamiliesEx(hDC, oLOGFONT, EnumFunc, oFontFamily.nFontType, 0)
                            If nEnum = 0 Or Not cEnumFonts.pEnumerated Then
                                oLOGFONT.lfFaceName = oFontFamily.sFaceName
                                nEnum = cEnumFonts.EnumFontFamiliesEx(hDC, oLOGFONT, EnumFunc, oFontFamily.nFontType, 0)
                            End If

                    End Select
                    ' Only fonts that installed successfully are added to oRecentlyInstalled.
                    oRecentlyInstalled.Add(oFontFamily.pFontFile)
                    EnumFunc = Nothing

                Case Else
                    nFailure += 1
                    oListViewItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("redcross")
            End Select

            nCurrent += 1
            ' Percent of rows done: for example, 3 of 8 gives 37.5, and CInt rounds it to 38. With
            ' no fonts the loop never runs, so there is no division by zero.
            nPercent = CInt((nCurrent / nFonts) * 100)
            ProgressBar.Value = nPercent

        Next
        _HostForm.ctlInstalledFonts.pLogger = Nothing
        cEnumFonts.pFontRegistry.mRefresh(True)
        oInstallLog.WriteLine("End Uninstall Loop", False)

        ' The font-change broadcast is sent only when at least one font installed.
        If nSuccess > 0 Then
            oInstallLog.WriteLine("BroadcastFontChange()", False)
            oFontManager.BroadcastFontChange()
        End If

        sResultText = nSuccess & " " & IIf(nSuccess = 1, "font ", "fonts ") & "installed. "
        Me.lblInstallingFonts.Text = sResultText
        ' Done mode hides the progress bar but keeps the result label showing.
        nScreenMode = ScreenMode.DoneInstallingFonts

        oInstallLog.WriteLine(sResultText, False)
        oInstallLog.WriteLine("Finshed Install operation", False)
        ' The log is closed before it may be opened below.
        oInstallLog.CloseLog()

        Select Case Me.pFontFileSource
            Case eFontFileSource.FromFolder
                sMsgBoxTitle = "Install Fonts"
                sResultText = nSuccess & " " & IIf(nSuccess = 1, "font ", "fonts ") & "installed. "
            Case eFontFileSource.FromSearch
                sMsgBoxTitle = "Install Fonts"
                sResultText = nSuccess & " " & IIf(nSuccess = 1, "font ", "fonts ") & "installed. "
            Case eFontFileSource.FromGroups
                sMsgBoxTitle = "Install Font Group"
                ' Group installs name the group and switch between "was" and "were" by the success
                ' count.
                sResultText = nSuccess & " " & IIf(nSuccess = 1, "font ", "fonts ") & " from the Font Group """ & pFontFileSourceName & """ " & IIf(nSuccess = 1, "was", "were") & " installed. "
        End Select
        cTaskDialog.MessageBox(oGlobal.appName, sMsgBoxTitle, sResultText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)

        ' The log is opened only when it was both created and requested for display.
        If chkCreateLog.Checked And chkShowLog.Checked Then
            RunApplication(sLogFile, ProcessWindowStyle.Normal)
        End If

        oInstallLog = Nothing
        oFontManager = Nothing
        oResult = Nothing
        oLOGFONT = Nothing
    End Sub

    ''' <summary>
    ''' Fills each row's registry-entry column with the name=value text the chosen option would
    ''' produce. For a TrueType-family file with the entry "Sample Regular (TrueType)", the system
    ''' folder gives only the file name, another folder gives that folder joined with the file name,
    ''' and leave-in-place gives the original full path. Type1 fonts list the metric file, then a
    ''' space, then the font file, each resolved the same way.
    ''' </summary>
    Public Sub SetRegistryEntries()
        Dim nFolder As FontInstallTargetOption
        Dim nIndex As Integer
        Dim oFontFamily As cFontFamily

        Dim sIniEntry As String = ""
        Dim sRegistryvalue As String = ""
        Dim sFontName As String = ""
        Dim sFontFile As String = ""
        Dim sMetricFile As String = ""
        Dim sTargetFolder As String = ""

        Select Case True
            Case Me.rdoFontFolder.Checked
                nFolder = FontInstallTargetOption.nSystemFolder
            Case Me.rdoFolder.Checked
                nFolder = FontInstallTargetOption.nOtherFolder
                ' Only the custom-folder option needs a folder path. The other options build their
                ' values from the file name or the original path.
                sTargetFolder = Me.txtFontFolder.Text
            Case Me.rdoLeave.Checked
                nFolder = FontInstallTargetOption.nLeaveInPlace
        End Select

        For Each oListViewItem As ListViewItem In lvFonts.Items
            nIndex = CInt(oListViewItem.Tag)
            oFontFamily = CType(pFontsToInstall(nIndex), cFontFamily)
            sFontFile = oFontFamily.pFontFile
            sMetricFile = oFontFamily.sMetricFile

            Select Case oFontFamily.nFontType
                ' TrueType, OpenType and TrueType collections use a single font file.
                Case eFontType.TrueType To eFontType.TrueTypeCollection
                    sIniEntry = oFontFamily.sIniEntry
                    Select Case nFolder
                        Case FontInstallTargetOption.nSystemFolder
                            sRegistryvalue = System.IO.Path.GetFileName(sFontFile)
                        Case FontInstallTargetOption.nOtherFolder
                            sRegistryvalue = Path.Combine(sTargetFolder, System.IO.Path.GetFileName(sFontFile))
                        Case FontInstallTargetOption.nLeaveInPlace
                            sRegistryvalue = sFontFile
                    End Select
                    sRegistryvalue = sIniEntry & "=" & sRegistryvalue

                Case eFontType.Type1
                    sIniEntry = oFontFamily.sIniEntry
                    Select Case nFolder
                        Case FontInstallTargetOption.nSystemFolder
                            sFontFile = System.IO.Path.GetFileName(sFontFile)
                            sMetricFile = System.IO.Path.GetFileName(sMetricFile)
                        Case FontInstallTargetOption.nOtherFolder
                            sFontFile = Path.Combine(sTargetFolder, Path.GetFileName(sFontFile))
                            sMetricFile = Path.Combine(sTargetFolder, Path.GetFileName(sMetricFile))
                        Case FontInstallTargetOption.nLeaveInPlace
                            sFontFile = sFontFile
                            sMetricFile = sMetricFile
                    End Select
                    sRegistryvalue = sIniEntry & "=" & sMetricFile & " " & sFontFile
            End Select

            ' Rows are found by Tag, so each preview lands on the right font whatever order the
            ' rows are displayed in.
            oListViewItem.SubItems(ListviewColumns.RegistryEntry).Text = sRegistryvalue
        Next

    End Sub

End Class
End Namespace
