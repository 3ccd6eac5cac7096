' A modal dialog that copies or moves a list of font families into a folder or a font group
' folder, with one mode for each eCopyMoveMode value. The host sets pFonts, pHostForm and the
' other properties, and the constructor sets the action before Load fills lvFonts and restores the
' last target for that action. Each selection in the folder tree runs SetLinkLabel, which checks
' the target and turns the OK button on or off. OK checks for files that already exist, then runs
' AddFontsToGroup. That method passes each font to a cFontManager, updates the host form's panels,
' reports the result and can open a log.
Imports System.Runtime.InteropServices
Imports System.IO
Imports ExpTreeLib
Imports PSTaskDialog

Namespace WelteRia
Public Class frmAddtoFontGroup
    Inherits frmWizardTemplate


    ''' <summary>
    ''' UI states driven through the nScreenMode property; each value sets which status, progress
    ''' and options controls are visible.
    ''' </summary>
    Private Enum ScreenMode
        Idle = 1
        InProgress = 2
        Done = 3
    End Enum
    <DllImport("user32.dll")> _
    Private Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' Font families to process. The Tag of each lvFonts item holds its index in this list, so the
    ''' list must not be reordered after Load.
    ''' </summary>
    Dim _Fonts As New ArrayList
    Dim _StartScreenMode As ScreenMode = ScreenMode.Idle
    Dim _HostListView As ListView = Nothing
    Dim _HostFontFamilyCollection As cFontFamilyCollection = Nothing
    ''' <summary>
    ''' Owning main window. Load centres on it and AddFontsToGroup updates its tabs and uses its
    ''' handle, so the host must assign it before showing the dialog.
    ''' </summary>
    Dim _HostForm As frmMain = Nothing
    Dim _ScreenMode As ScreenMode = ScreenMode.Idle
    ''' <summary>
    ''' Folder the fonts come from. SetLinkLabel, ValidateFolder and the OK handler compare it with
    ''' the target without regard to case.
    ''' </summary>
    Dim _SourceFolder As String = ""
    ''' <summary>
    ''' Current copy or move mode. It chooses the texts, the settings keys, the log file and the
    ''' per-font action used across the form.
    ''' </summary>
    Dim _ScreenAction As eCopyMoveMode = eCopyMoveMode.CopyToFolder


#Region "Properties"
    Public Property pFonts() As ArrayList
        Get
            Return _Fonts
        End Get
        Set(ByVal value As ArrayList)
            _Fonts = value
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
    Public Property pSourceFolder() As String
        Get
            Return _SourceFolder
        End Get
        Set(ByVal Value As String)
            _SourceFolder = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this property also reconfigures the form for the new state and repaints at once. The
    ''' copy or move work runs on the UI thread, so without the explicit Refresh calls the change
    ''' would not show until the work had finished.
    ''' </summary>
    Private Property nScreenMode() As ScreenMode
        Get
            Return _ScreenMode
        End Get
        Set(ByVal Value As ScreenMode)
            ' Idle shows the options link. InProgress shows the progress bar with a copying or
            ' moving caption. Done hides the progress bar but leaves lblStatus visible, so the
            ' text AddFontsToGroup puts there just before switching stays on screen.
            Select Case Value
                Case ScreenMode.Idle
                    Me.Cursor = Cursors.Default
                    lblStatus.Visible = False
                    ProgressBar.Visible = False
                    lnkOptions.Visible = True
                    picTargetIcon.Visible = True
                Case ScreenMode.InProgress
                    Me.Cursor = Cursors.WaitCursor
                    Select Case _ScreenAction
                        Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                            lblStatus.Text = "Copying fonts"
                        Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                            lblStatus.Text = "Moving fonts"
                    End Select
                    lblStatus.Visible = True
                    ProgressBar.Visible = True
                    lnkOptions.Visible = False
                    picTargetIcon.Visible = True

                Case ScreenMode.Done
                    Me.Cursor = Cursors.Default
                    lblStatus.Visible = True
                    ProgressBar.Visible = False
                    lnkOptions.Visible = False
                    picTargetIcon.Visible = True
            End Select
            lblStatus.Refresh()
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Setting the action also relabels the window and, for the two group modes, makes the font
    ''' group folder the root of the folder tree, so only group folders can be picked.
    ''' </summary>
    Public Property pScreenaction() As eCopyMoveMode
        Get
            Return _ScreenAction
        End Get
        Set(ByVal value As eCopyMoveMode)
            Dim rootFolder As String
            Dim sfi As CShItem


            _ScreenAction = value
            ' Uses the non-short-circuit Or. Both comparisons are cheap enum tests, so the result
            ' is the same as OrElse.
            If _ScreenAction = eCopyMoveMode.CopyToGroup Or _ScreenAction = eCopyMoveMode.MoveToGroup Then
                rootFolder = oGlobal.FontGroupFolder
                sfi = CShItem.GetCShItem(rootFolder)
                lvFolder.RootItem = sfi
            End If
            ' SetCosmetics, called from Load, later assigns lblTitle, lblText, pnlTop.Image and
            ' cmdOK.Text again. Only the window caption and lblFolder keep the texts set here.
            Select Case _ScreenAction
                Case eCopyMoveMode.CopyToFolder
                    Me.Text = "Copy Fonts"
                    lblTitle.Text = "Copy Fonts"
                    lblText.Text = "Select a destination folder and click the ""Copy Fonts"" button."
                    pnlTop.Image = My.Resources.filecopy48
                    lblFolder.Text = "Copy to folder:"
                    cmdOK.Text = "Copy Fonts"
                Case eCopyMoveMode.MoveToFolder
                    Me.Text = "Move Fonts"
                    lblTitle.Text = "Move Fonts"
                    lblText.Text = "Select a destination folder and click the ""Move Fonts"" button."
                    pnlTop.Image = My.Resources.filecopy48
                    lblFolder.Text = "Move to folder:"
                    cmdOK.Text = "Move Fonts"
                Case eCopyMoveMode.CopyToGroup
                    Me.Text = "Copy to Font Group"
                    lblTitle.Text = "Copy to Font Group"
                    lblText.Text = "Select a destination font group and click the ""Copy Fonts"" button."
                    pnlTop.Image = My.Resources.filecopy48
                    lblFolder.Text = "Copy to Font Group:"
                    cmdOK.Text = "Copy Fonts"
                Case eCopyMoveMode.MoveToGroup
                    Me.Text = "Move to Font Group"
                    lblTitle.Text = "Move to Font Group"
                    lblText.Text = "Select a destination font group and click the ""Move Fonts"" button."
                    pnlTop.Image = My.Resources.filecopy48
                    lblFolder.Text = "Move to Font Group:"
                    cmdOK.Text = "Move Fonts"
            End Select
        End Set
    End Property
#End Region

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The action is applied through pScreenaction before Load runs, so SetCosmetics and
    ''' RestoreSettings already see the right mode and the group root folder is in place when the
    ''' saved target is expanded.
    ''' </summary>
    Public Sub New(ByVal pAction As eCopyMoveMode, ByVal pSourceFolder As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.pScreenaction = pAction
        Me.pSourceFolder = pSourceFolder
    End Sub

    ''' <summary>
    ''' The order matters here. SetCosmetics and RestoreSettings configure the form and select the
    ''' saved target node before the list is filled. SetLinkLabel comes last because it reads both
    ''' the selected node and lvFonts.
    ''' </summary>
    Private Sub frmAddToFontGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oFontFamily As cFontFamily
        Dim UB As Integer = 0
        Dim oListItem As ListViewItem
        Dim RowAr() As ListViewItem

        nScreenMode = ScreenMode.Idle

        SetCosmetics()
        RestoreSettings()
        CenterFormToParent(Me._HostForm, Me)
        With lvFonts
            .SmallImageList = GetSmallImageList()
        End With

        ' All rows are built into an array and added with one AddRange, which is cheaper than
        ' adding items one by one. With an empty pFonts, UB is -1, the array is empty and nothing
        ' is added.
        UB = pFonts.Count - 1
        ReDim RowAr(UB)
        For I As Integer = 0 To pFonts.Count - 1
            oFontFamily = pFonts(I)
            oListItem = New ListViewItem
            oListItem.Text = oFontFamily.sFullName
            ' The font file path is shown in lower case in the second column. Tag keeps the index
            ' I, so later loops can find the cFontFamily even if the ListView is re-sorted.
            oListItem.SubItems.Add(oFontFamily.sFontFile.ToLower())
            oListItem.ImageIndex = oFontFamily.nOriginalIcon
            oListItem.Tag = I
            RowAr(I) = oListItem
        Next
        lvFonts.Items.AddRange(RowAr)
        SetLinkLabel()
    End Sub
    ''' <summary>
    ''' Settings are saved whenever the form closes, including by Cancel or the window close box, so
    ''' the last chosen target is remembered.
    ''' </summary>
    Private Sub frmUninstallFonts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        SaveSettings()
    End Sub


#Region "Handlers"


    ''' <summary>
    ''' Picks the help topic for the current mode: one page for the folder modes and another for the
    ''' group modes.
    ''' </summary>
    Private Sub frmAddToFontGroup_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim helpFile As String = ""

        Select Case pScreenaction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                helpFile = "ref_managefonts_copymove.html"
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                helpFile = "ref_managefonts_addtofontgroup.html"
        End Select
        System.Windows.Forms.Help.ShowHelp(Nothing, oGlobal.appHelpFile, helpFile)
    End Sub
    ''' <summary>
    ''' The order of checks: same source and target is refused first; then an overwrite prompt can
    ''' cancel the run; only then are the fonts processed and the settings saved.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' This is done as lightly as possible so the dialog can be more
        ' responsive in single-threaded mode
        Dim msgResult As DialogResult
        ' Both paths are lower-cased, so a target that differs from the source only in letter case
        ' still counts as the same folder.
        Dim sourceFolder As String = pSourceFolder.ToLower
        Dim targetFolder As String = lvFolder.SelectedItem.Path.ToLower
        Dim sCaption As String = ""
        Dim sMsg As String = ""
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                sCaption = "Invalid folder selection!"
                sMsg = "The destination folder cannot be the same as the source folder." + vbNewLine + vbNewLine + _
                "Please select another folder."
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                sCaption = "Invalid Font Group selection!"
                sMsg = "The destination Font Groups cannot be the same as the source Font Groups." + vbNewLine + vbNewLine + _
                "Please select another Font Group."
        End Select
        ' The tab control goes back to its first page before the work starts.
        tab.SelectedIndex = 0
        ' check for same folder
        If sourceFolder = targetFolder Then
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            msgResult = cTaskDialog.MessageBox(oGlobal.appName, _
                sCaption, sMsg, "", "", "", eTaskDialogButtons.OK, _
                eSysIcons.Warning, eSysIcons.Information)
            Exit Sub
        End If
        ' CheckForExistingFiles returns -1 when nothing would be overwritten. That is not
        ' DialogResult.No, so the run continues; only an explicit No from the prompt stops it.
        If CheckForExistingFiles() = Windows.Forms.DialogResult.No Then Exit Sub
        ' Lets pending paint messages run before the long loop in AddFontsToGroup takes over the
        ' UI thread.
        Application.DoEvents()
        AddFontsToGroup()
        SaveSettings()
        _DialogResult = Windows.Forms.DialogResult.OK
        ' With fade-out on, the result is stored in _DialogResult and tmrFade is started instead
        ' of closing at once. Otherwise, setting DialogResult closes the modal dialog straight
        ' away.
        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) Then
            _FadeDirection = FadeDirection.FadeOut
            tmrFade.Enabled = True
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Uses the same close path as OK, either fading or closing at once, but with a Cancel result
    ''' and no processing.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        _DialogResult = Windows.Forms.DialogResult.Cancel
        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) Then
            _FadeDirection = FadeDirection.FadeOut
            tmrFade.Enabled = True
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub rdoDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The link text is compared without regard to case; only a link whose LinkData is "change
    ''' options" does anything, and it switches to the second tab page.
    ''' </summary>
    Private Sub lnkOptions_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOptions.LinkClicked
        Dim sData As String
        Dim lData As String

        sData = e.Link.LinkData
        lData = sData.ToLower
        Select Case lData
            Case "change options"
                tab.SelectedIndex = 1
        End Select

    End Sub
#End Region
    ''' <summary>
    ''' Each new tree selection checks the target again and updates the status link, icon and OK
    ''' button.
    ''' </summary>
    Private Sub lvFolder_ExpTreeNodeSelected(ByVal SelPath As String, ByVal Item As ExpTreeLib.CShItem) Handles lvFolder.ExpTreeNodeSelected
        SetLinkLabel()

    End Sub
    ''' <summary>
    ''' Returns False for an empty path, a folder that does not exist, or a folder equal to the
    ''' source, compared without regard to case. For example, with source "D:\Fonts", a pPath of
    ''' "d:\fonts" is rejected.
    ''' </summary>
    Private Function ValidateFolder(ByVal pPath As String) As Boolean
        Dim result As Boolean = True
        Dim sourceFolder As String = Me.pSourceFolder.ToLower
        If pPath.Length = 0 Then Return False
        result = Directory.Exists(pPath)
        If result Then
            If sourceFolder = pPath.ToLower Then result = False
        End If
        Return result
    End Function
    ''' <summary>
    ''' Builds the status sentence under the tree and enables OK only when the selected target
    ''' passes ValidateFolder. The move wording says "uninstalled and moved" as soon as at least one
    ''' listed font is installed, according to GetInstalledCount.
    ''' </summary>
    Private Sub SetLinkLabel()
        Dim hasSelectedTargetFolder As Boolean = False
        Dim linkText As String = ""
        Dim selectedFolder As String = ""
        Dim selectedFolderName As String = ""
        Dim fontCount As Integer = pFonts.Count
        Dim colorIcons As Boolean = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2
        Dim targetName As String = ""
        Dim sourceFolder As String = Me.pSourceFolder.ToLower
        Dim InstalledFontCount As Integer = GetInstalledCount()

        Dim IsSameFolder As Boolean

        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                targetName = "folder"
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                targetName = "Font Group"
        End Select

        ' Non-file-system shell items, such as virtual folders, have no usable path, so the user
        ' is asked to pick a real target and OK is disabled.
        If Not lvFolder.SelectedItem.IsFileSystem Then
            picTargetIcon.Image = IIf(colorIcons, My.Resources.yellowalert32, My.Resources.xpyellowalert32)
            linkText = "Please select a target " + targetName + "."
            lnkOptions.Text = linkText
            cmdOK.Enabled = False
        Else
            selectedFolder = lvFolder.SelectedItem.Path
            selectedFolderName = Path.GetFileName(selectedFolder)
            ' Path.GetFileName returns an empty string for a root such as "C:\", so the full path
            ' is shown instead.
            If selectedFolderName.Length = 0 Then selectedFolderName = selectedFolder
            ' The link areas are cleared before the sentence is replaced, so the status text is
            ' not clickable.
            lnkOptions.Links.Clear()
            lnkOptions.ForeColor = Color.Black
            Select Case _ScreenAction
                Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                    ' The copy sentence holds a {0} placeholder, filled below by String.Format.
                    ' For example, 3 fonts and target "E:\Fonts\Serif" give: 3 font files will be
                    ' copied to the "Serif" folder.
                    If ValidateFolder(selectedFolder) Then
                        linkText = fontCount.ToString + " font file" & _
                            IIf(fontCount > 1, "s", "") & _
                            " will be copied to the ""{0}"" " & _
                            targetName & "."
                        picTargetIcon.Image = IIf(colorIcons, My.Resources.foldercopy32, My.Resources.xpfoldercopy32)
                        hasSelectedTargetFolder = True
                    Else
                        ' When validation fails, the reason is found in this order: same as
                        ' source, then empty path, then a folder that does not exist.
                        IsSameFolder = True = (sourceFolder.ToLower = selectedFolder.ToLower)
                        If IsSameFolder Then
                            linkText = "Cannot copy fonts. The source and target folders are the same."
                        ElseIf selectedFolder.Length = 0 Then
                            linkText = "Cannot copy fonts. The target folder has not been specified."
                        Else
                            linkText = "Cannot copy fonts. The target folder does not exist."
                        End If
                        picTargetIcon.Image = IIf(colorIcons, My.Resources.yellowalert32, My.Resources.xpyellowalert32)
                    End If
                ' Move mode uses the same checks as copy. Only the wording differs, depending on
                ' whether any listed font is installed.
                Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                    If ValidateFolder(selectedFolder) Then
                        If InstalledFontCount > 0 Then
                            linkText = fontCount.ToString + " font file" & _
                                IIf(fontCount > 1, "s", "") & _
                                " will be uninstalled and moved to ""{0}"" " & _
                                targetName & "."
                        Else
                            linkText = fontCount.ToString + " font file" & _
                                IIf(fontCount > 1, "s", "") & _
                                " will be moved to ""{0}"" " & _
                                targetName & "."
                        End If
                        picTargetIcon.Image = IIf(colorIcons, My.Resources.foldercopy32, My.Resources.xpfoldercopy32)
                        hasSelectedTargetFolder = True
                    Else
                        IsSameFolder = True = (sourceFolder.ToLower = selectedFolder.ToLower)
                        If IsSameFolder Then
                            linkText = "Cannot move fonts. The source and target folders are the same."
                        ElseIf selectedFolder.Length = 0 Then
                            linkText = "Cannot move fonts. The target folder has not been specified."
                        Else
                            linkText = "Cannot move fonts. The target folder does not exist."
                        End If
                        picTargetIcon.Image = IIf(colorIcons, My.Resources.yellowalert32, My.Resources.xpyellowalert32)
                    End If
            End Select
            ' The error sentences have no placeholder, so Format leaves them unchanged. Braces
            ' inside the folder name are not parsed, because the name is only an argument.
            linkText = String.Format(linkText, selectedFolderName)
            lnkOptions.Text = linkText
            If Not hasSelectedTargetFolder Then
                lnkOptions.ForeColor = Color.Red
            Else
                lnkOptions.ForeColor = Color.Black
            End If
            ' OK follows the validation result, so a target that is invalid, or the same as the
            ' source, cannot start a run from the button.
            cmdOK.Enabled = hasSelectedTargetFolder

        End If
    End Sub
    ''' <summary>
    ''' The target is stored under a key for each mode, so copy and move, to a folder or to a group,
    ''' each remember their own last destination. The two log checkboxes are shared by all modes.
    ''' </summary>
    Private Sub SaveSettings()
        Dim oSettings As Settings = oGlobal.Settings
        Dim selectedFolder As String = ""
        SettingsUtility.SaveWindowLocation(Me, SettingKey.AddToFontGroupWindowPlacement)
        selectedFolder = lvFolder.SelectedItem.Path
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder
                oSettings.SetValue(SettingKey.CopyToFolderTargetFolder, selectedFolder)
            Case eCopyMoveMode.MoveToFolder
                oSettings.SetValue(SettingKey.MoveToFolderTargetFolder, selectedFolder)
            Case eCopyMoveMode.CopyToGroup
                oSettings.SetValue(SettingKey.CopyToGroupTargetFolder, selectedFolder)
            Case eCopyMoveMode.MoveToGroup
                oSettings.SetValue(SettingKey.MoveToGroupTargetFolder, selectedFolder)
        End Select

        oSettings.SetValue(SettingKey.AddToFontGroupCreateLog, chkCreateLog.Checked)
        oSettings.SetValue(SettingKey.AddToFontGroupShowLog, chkShowLog.Checked)
    End Sub

    Private Sub RestoreSettings()
        Dim oSettings As Settings = oGlobal.Settings
        ' The defaults apply on first use: a log is created but not opened.
        Dim createLog As Boolean = oSettings.GetBool(SettingKey.AddToFontGroupCreateLog, True)
        Dim showLog As Boolean = oSettings.GetBool(SettingKey.AddToFontGroupShowLog, False)
        Dim selectedFolder As String = ""

        SettingsUtility.RestoreWindowLocation(Me, SettingKey.AddToFontGroupWindowPlacement)

        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder
                selectedFolder = oSettings.GetString(SettingKey.CopyToFolderTargetFolder)
            Case eCopyMoveMode.MoveToFolder
                selectedFolder = oSettings.GetString(SettingKey.MoveToFolderTargetFolder)
            Case eCopyMoveMode.CopyToGroup
                selectedFolder = oSettings.GetString(SettingKey.CopyToGroupTargetFolder)
            Case eCopyMoveMode.MoveToGroup
                selectedFolder = oSettings.GetString(SettingKey.MoveToGroupTargetFolder)
        End Select
        ' The saved path may be empty or no longer exist. Any exception from expanding it is
        ' ignored so the dialog still opens.
        Try
            lvFolder.ExpandANode(selectedFolder)
        Catch ex As Exception
        End Try

        chkCreateLog.Checked = createLog
        chkShowLog.Checked = showLog

    End Sub
    ''' <summary>
    ''' Does the work for the chosen mode. It sets up a logger and a cFontManager, then for each
    ''' listed font sets the per-font action and calls Uninstall. On success it updates the host
    ''' form's panels to match the new file locations. It then broadcasts a font change if any
    ''' installed font was moved, reports the count, and can open the log.
    ''' </summary>
    Private Sub AddFontsToGroup()
        Dim msiManager As New cFontManager
        Dim fmResult As New FontManagerResult
        Dim fFiles As cEnumFontFolder = Nothing
        Dim oFontFamily As cFontFamily
        Dim oLogger As cLogger = Nothing
        Dim logFileCreated As Boolean = chkCreateLog.Checked
        Dim sFontCount As String
        Dim logFileName As String = Nothing
        Dim logDescription As String = Nothing
        Dim sVerb As String = ""
        Dim sConjunction As String = ""
        Dim redrawRequired As Boolean = False
        Dim itemCount As Integer = pFonts.Count
        Dim actionFeedback As String = ""
        Dim c As Integer = 0
        Dim p As Integer = 0
        Dim successCount As Integer = 0
        Dim failCount As Integer = 0
        Dim index As Integer = -1
        Dim subIndex As Integer = -1
        Dim runningCount As Integer = 0
        Dim redrawSourceFolder As Boolean
        Dim sCopiedMovedFolder As String = ""
        Dim logTitle As String = ""
        Dim sIndexFilePath As String = ""
        Dim fileName As String = ""
        Dim targetFolder As String = ""
        Dim targetFile As String = ""
        Dim targetFontGroup As String = ""
        Dim action As FontUninstallTargetOption = FontUninstallTargetOption.nCopyOnly
        Dim sourceFolder As String

        ' Gets a device context for the host window, which is handed to ReleaseDC at the end of
        ' this method.
        Dim hDC As Object = GetHdc(Me._HostForm.Handle)
        Dim lSelectedIndex As Integer
        Dim returnValue As Integer
        Dim msg As String = ""
        Dim uiLogTitle As String = ""
        ' Switches the form into its progress layout before any file work begins.
        nScreenMode = ScreenMode.InProgress

        targetFolder = lvFolder.SelectedItem.Path
        ' The display text of the selected node names the target in messages. The full path goes
        ' to the font manager.
        targetFontGroup = lvFolder.SelectedItem.Text
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToGroup
                logFileName = "log_copytogroup.txt"
                logDescription = "Copy fonts to group log"
                sVerb = "Copying"
                sConjunction = "copied to the " & targetFontGroup & " font group."
                uiLogTitle = "Copy Fonts to Font Group"
            Case eCopyMoveMode.CopyToFolder
                logFileName = "log_copytofolder.txt"
                logDescription = "Copy fonts to folder log"
                sVerb = "Copying"
                sConjunction = "copied to the " & targetFontGroup & " folder."
                uiLogTitle = "Copy Fonts to Folder"
            Case eCopyMoveMode.MoveToGroup
                logFileName = "log_movetogroup.txt"
                logDescription = "Move fonts to group log"
                sVerb = "Moving"
                sConjunction = "moved to the " & targetFontGroup & " font group."
                uiLogTitle = "Move Fonts to Font Group"
            Case eCopyMoveMode.MoveToFolder
                logFileName = "log_movetofolder.txt"
                logDescription = "Move fonts to folder log"
                sVerb = "Moving"
                sConjunction = "moved to the " & targetFontGroup & " folder."
                uiLogTitle = "Move Fonts to Folder"
        End Select

        ' logFileCreated comes from the Create log checkbox. The logger's FullFileName is read
        ' back so the finished log can be opened at the end.
        oLogger = New cLogger(logFileName, logFileCreated, True, logDescription)
        oLogger.WriteLine(sVerb + " " + itemCount.ToString + " font" & IIf(itemCount > 1, "s", ""), False)

        logFileName = oLogger.FullFileName

        msiManager.oLogger = oLogger
        ' The manager is given a first action and the target folder here. The per-font loop sets
        ' the action again for each font.
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                action = FontUninstallTargetOption.nCopyOnly
                msiManager.UninstallTargetOption = action
                msiManager.TargetFolder = targetFolder
                oLogger.WriteLine("CopyToGroup option = CopyFonts", False)
                oLogger.WriteLine("TargetFolder=" & targetFolder, False)
                oLogger.WriteLine("Start Copy loop", False)
            Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                action = FontUninstallTargetOption.nMoveFonts
                msiManager.UninstallTargetOption = action
                msiManager.TargetFolder = targetFolder
                oLogger.WriteLine("CopyToGroup option = MoveFonts", False)
                oLogger.WriteLine("TargetFolder=" & targetFolder, False)
                oLogger.WriteLine("Start Move loop", False)
        End Select

        ' Each item is scrolled into view and redrawn before it is processed, so the user can
        ' follow the run even though it blocks the UI thread.
        For Each oListItem As ListViewItem In lvFonts.Items
            oListItem.EnsureVisible()
            lvFonts.RedrawItems(oListItem.Index, oListItem.Index, False)
            index = oListItem.Tag
            oFontFamily = pFonts.Item(index)


            ' Copy modes always use nCopyOnly. Move modes use nMoveFonts for installed fonts and
            ' nMoveOnly for the others. redrawRequired is never reset in move modes, so it stays
            ' True once any installed font has been seen, whether or not that font's move
            ' succeeded.
            Select Case _ScreenAction
                Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                    action = FontUninstallTargetOption.nCopyOnly
                    redrawRequired = False
                Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                    If oFontFamily.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed Then
                        action = FontUninstallTargetOption.nMoveFonts
                        redrawRequired = True
                    Else
                        action = FontUninstallTargetOption.nMoveOnly
                    End If
            End Select

            ' The manager instance is reused, so every font field it reads is assigned again for
            ' each font to avoid carrying over values from the previous one.
            msiManager.sFontFile = oFontFamily.sFontFile
            msiManager.sMetricFile = oFontFamily.sMetricFile
            msiManager.sFontName = oFontFamily.sFullName
            msiManager.sIniEntry = oFontFamily.sIniEntry
            msiManager.nFontType = oFontFamily.nFontType
            msiManager.UninstallTargetOption = action
            ' The folder the font file currently sits in. Host panels showing this folder lose the
            ' item after a move.
            sourceFolder = Path.GetDirectoryName(oFontFamily.sFontFile)

            fmResult = msiManager.Uninstall
            ' The check icon or red cross is looked up by key in lvFonts' image list, which
            ' GetSmallImageList must provide under those names.
            If fmResult.ResultCode = fmResultCode.Success Then
                successCount += 1
                oListItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("check")
                ' After a move the old file path no longer exists. The font is removed from both
                ' compare tabs and from the installed list, and is marked uninstalled on the Font
                ' Files tab.
                If action = FontUninstallTargetOption.nMoveFonts Or action = FontUninstallTargetOption.nMoveOnly Then
                    redrawSourceFolder = _HostForm.ctlTabCompareFonts.RemoveEntryByFileName(oFontFamily.sFontFile)
                    If redrawSourceFolder Then oLogger.WriteLine("Removed font entry from Compare Fonts tab", False)
                    redrawSourceFolder = _HostForm.ctlTabCompareSelected.RemoveEntryByFileName(oFontFamily.sFontFile)
                    If redrawSourceFolder Then oLogger.WriteLine("Removed font entry from Compare Selected Fonts tab", False)
                    redrawSourceFolder = _HostForm.ctlFontFiles.MarkFontsAsUninstalled(oFontFamily.sFullName, oFontFamily.sFontFile)
                    If redrawSourceFolder Then oLogger.WriteLine("Marked font list item on Font Files as uninstalled", False)

                    If action = FontUninstallTargetOption.nMoveFonts Then
                        ' The second argument differs between moving an installed font and moving
                        ' a file that was not installed.
                        redrawSourceFolder = _HostForm.ctlInstalledFonts.RemoveListItemFromListView(oFontFamily.sFontFile, False)
                    Else
                        redrawSourceFolder = _HostForm.ctlInstalledFonts.RemoveListItemFromListView(oFontFamily.sFontFile, True)
                    End If
                    If redrawSourceFolder Then oLogger.WriteLine("Removed font listitem from Installed Fonts list", False)


                    ' The Font Files and Font Groups panels only lose the item when they are
                    ' showing the source folder, compared without regard to case.
                    If _HostForm.ctlFontFiles.pCurrentPath.ToLower = sourceFolder.ToLower Then
                        redrawSourceFolder = _HostForm.ctlFontFiles.RemoveListItemFromListView(oFontFamily.sFontFile)
                        If redrawSourceFolder Then oLogger.WriteLine("Removed font listitem from Font Files list", False)
                    End If
                    If _HostForm.ctlFontGroups.pCurrentPath.ToLower = sourceFolder.ToLower Then
                        redrawSourceFolder = _HostForm.ctlFontGroups.RemoveListItemFromListView(oFontFamily.sFontFile)
                        If redrawSourceFolder Then oLogger.WriteLine("Removed font listitem from Font Groups list", False)
                    End If

                End If

                ' This condition covers all four actions the loop can set, so every successful
                ' font is added to a panel that is currently showing the target folder. The new
                ' path is the target folder plus the original file name.
                If action = FontUninstallTargetOption.nCopyFonts Or action = FontUninstallTargetOption.nCopyOnly Or _
                    action = FontUninstallTargetOption.nMoveFonts Or action = FontUninstallTargetOption.nMoveOnly Then
                    sIndexFilePath = Path.Combine(targetFolder, Path.GetFileName(oFontFamily.sFontFile))
                    If _HostForm.ctlFontFiles.pCurrentPath.ToLower = targetFolder.ToLower Then
                        ' redrawSourceFolder is reused for every panel update; each result only
                        ' decides whether a log line is written.
                        redrawSourceFolder = _HostForm.ctlFontFiles.mAddFontByFileName(sIndexFilePath)
                        If redrawSourceFolder Then oLogger.WriteLine("Added font to ctlFontFiles listview", False)
                    End If
                    If _HostForm.ctlFontGroups.pCurrentPath.ToLower = targetFolder.ToLower Then
                        redrawSourceFolder = _HostForm.ctlFontGroups.mAddFontByFileName(sIndexFilePath)
                        If redrawSourceFolder Then oLogger.WriteLine("Added font to ctlFontGroups listview", False)
                    End If
                End If

            Else
                failCount += 1
                oListItem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("redcross")
            End If
            runningCount += 1
            ' Division gives a Double, which is rounded when stored in the Integer. For example,
            ' with 3 fonts the bar reads 33, then 67, then 100.
            p = (runningCount / itemCount) * 100
            ProgressBar.Value = p

        Next
        oLogger.WriteLine("End Loop", False)
        ' One system-wide font change notice is sent after the whole loop, rather than one for
        ' each font.
        If redrawRequired Then
            oLogger.WriteLine("BroadcastFontChange()", False)
            msiManager.BroadcastFontChange()
        End If

        ' Only successes are counted in the message. For example, 2 successes moving to group
        ' "Serif" give "2 fonts moved to the Serif font group.".
        actionFeedback = successCount.ToString + " " & IIf(successCount = 1, "font ", "fonts ") & sConjunction
        lblStatus.Text = actionFeedback
        ' lblStatus is given the summary before switching to Done, and Done keeps the label
        ' visible.
        nScreenMode = ScreenMode.Done
        oLogger.WriteLine(actionFeedback, False)
        oLogger.WriteLine("Finshed operation", False)
        ' The log is closed before the result dialog and before it may be opened, so the opened
        ' file is complete.
        oLogger.CloseLog()
        cTaskDialog.ForceEmulationMode = True
        cTaskDialog.UseToolWindowOnXP = False


        returnValue = cTaskDialog.MessageBox(oGlobal.appName, uiLogTitle, _
            actionFeedback, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)

        ' The log is opened only when it was both created and requested.
        If (chkCreateLog.Checked And chkShowLog.Checked) Then
            RunApplication(logFileName, ProcessWindowStyle.Normal)
        End If
        oLogger = Nothing
        msiManager = Nothing
        fmResult = Nothing
        ReleaseDC(Me._HostForm.Handle, hDC)
    End Sub
    ''' <summary>
    ''' Counts the listed fonts whose file name already exists in the target folder. It returns -1
    ''' when there are none; otherwise it returns the Yes or No answer to an overwrite prompt. For
    ''' example, 2 clashes give "2 font files already exist in D:\Fonts." with a Yes/No choice.
    ''' </summary>
    Private Function CheckForExistingFiles() As DialogResult
        Dim newFile As String = ""
        Dim fileCount As Integer = 0
        Dim oFontFamily As cFontFamily
        Dim index As Integer
        Dim rv As DialogResult
        Dim fileName As String = ""
        Dim msg As String = ""
        Dim sCaption As String = ""
        Dim targetFolder As String = ""

        targetFolder = lvFolder.SelectedItem.Path
        For Each oListItem As ListViewItem In lvFonts.Items
            index = oListItem.Tag
            oFontFamily = pFonts.Item(index)
            fileName = Path.GetFileName(oFontFamily.sFontFile)
            newFile = Path.Combine(targetFolder, fileName)
            ' Only file names are compared. A font from a different source folder with the same
            ' file name also counts as a clash.
            If File.Exists(newFile) Then fileCount += 1
        Next
        If fileCount = 0 Then Return -1

        Select Case fileCount
            Case 1
                msg = "Do you want to overwrite the existing file?"
                sCaption = fileCount.ToString & " font file already exists in " & targetFolder & "." & vbNewLine & vbNewLine
                sCaption &= "Click Yes to overwrite the existing file."
            Case Is > 1
                msg = "Do you want to overwrite the existing files?"
                sCaption = fileCount.ToString & " font files already exist in " & targetFolder & "." & vbNewLine & vbNewLine
                sCaption &= "Click Yes to overwrite the existing files."
        End Select
        cTaskDialog.ForceEmulationMode = True
        cTaskDialog.UseToolWindowOnXP = False
        rv = cTaskDialog.MessageBox(oGlobal.appName, msg, sCaption, "", "", "", _
            eTaskDialogButtons.YesNo, eSysIcons.Question, eSysIcons.Information)
        Return rv
    End Function

    ''' <summary>
    ''' Chooses colour or plain icons according to the UserInterfaceIcons setting (2 means colour).
    ''' It sets the header image, texts and button caption for the mode, and puts the font count in
    ''' the first tab's caption, for example "Fonts to Move (5)".
    ''' </summary>
    Private Sub SetCosmetics()
        Dim sTabName As String = ""
        Dim colorIcons As Boolean = False

        colorIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2

        If colorIcons Then
            picTargetIcon.Image = My.Resources.foldercopy32
        Else
            picTargetIcon.Image = My.Resources.xpfoldercopy32
        End If
        picTargetIcon.BorderStyle = BorderStyle.None
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                If colorIcons Then
                    pnlTop.Image = My.Resources.folder48
                Else
                    pnlTop.Image = My.Resources.xpfolder48
                End If
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                pnlTop.Image = My.Resources.folder_lightbrown48
        End Select

        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToGroup
                sTabName = "Fonts to Copy ({0})"
                cmdOK.Text = "Copy Fonts"
                lblTitle.Text = "Copy To Font Group"
                lblText.Text = "The fonts listed below will be copied to the selected font group."
            Case eCopyMoveMode.CopyToFolder
                sTabName = "Fonts to Copy ({0})"
                cmdOK.Text = "Copy Fonts"
                lblTitle.Text = "Copy To Folder"
                lblText.Text = "The fonts listed below will be copied to the selected folder."
            Case eCopyMoveMode.MoveToGroup
                sTabName = "Fonts to Move ({0})"
                cmdOK.Text = "Move Fonts"
                lblTitle.Text = "Move To Font Group"
                lblText.Text = "The fonts listed below will be moved to the selected font group."
            Case eCopyMoveMode.MoveToFolder
                sTabName = "Fonts to Move ({0})"
                cmdOK.Text = "Move Fonts"
                lblTitle.Text = "Move To Folder"
                lblText.Text = "The fonts listed below will be moved to the selected folder."
        End Select
        ' pFonts must already be assigned when Load runs, or the count shown here will not match
        ' the list.
        TabPage1.Text = String.Format(sTabName, pFonts.Count)
    End Sub

    ''' <summary>
    ''' Counts the listed fonts whose install status is Installed. SetLinkLabel uses the count to
    ''' choose the move wording. EnsureVisible scrolls the list, so after this call the last item is
    ''' in view.
    ''' </summary>
    Private Function GetInstalledCount() As Integer
        Dim Counter As Integer = 0
        Dim oFontFamily As cFontFamily = Nothing
        Dim index As Integer = -1
        For Each oListItem As ListViewItem In lvFonts.Items
            oListItem.EnsureVisible()
            index = oListItem.Tag
            oFontFamily = pFonts.Item(index)
            If oFontFamily.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed Then Counter += 1
        Next
        Return Counter
    End Function


End Class
End Namespace
