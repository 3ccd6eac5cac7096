' Shows a dialog that copies or moves a list of font files into a folder or a font group folder,
' and uninstalls installed fonts first when moving. The caller picks the action, source folder and
' validation flag through the constructor, and sets pFonts and pHostForm before showing the form.
' On load the form restores the last target and log options and fills lvFonts with one row per
' font. Each folder selection re-runs SetLinkLabel, which checks the target and enables or
' disables OK. OK checks the source against the target and asks before overwriting files.
' AddFontsToGroup then hands each font to cFontManager, refreshes the host form's views, writes a
' log and reports a summary.
#Region "Imports statements"
Imports lorsarex.TaskDialog
Imports lorsarex.cIcons
Imports System.IO
#End Region

Namespace lorsarex
''' <summary>
''' pFonts and pHostForm must be set before Load runs: Load centers on the host form and reads the
''' font list, and processing updates the host form's tabs.
''' </summary>
Public Class frmAddtoFontGroup
    ''' <summary>
    ''' Three display states, which the nScreenMode setter turns into cursor and control visibility.
    ''' </summary>
    Private Enum ScreenMode
        Idle = 1
        InProgress = 2
        Done = 3
    End Enum
    ''' <summary>
    ''' Releases the device context that AddFontsToGroup takes from the host form handle with
    ''' GetHdc.
    ''' </summary>
    Private Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
#Region "Property: pFonts"
    ''' <summary>
    ''' Holds cFontFamily objects. Each lvFonts row stores its index into this list in Tag, so the
    ''' list must not be reordered or shrunk once the form has loaded.
    ''' </summary>
    Private _Fonts As New ArrayList
    Public Property pFonts() As ArrayList
        Get
            Return Me._Fonts
        End Get
        Set(ByVal Value As ArrayList)
            Me._Fonts = Value
        End Set
    End Property
#End Region


    Private _StartScreenMode As ScreenMode = ScreenMode.Idle
    ''' <summary>
    ''' Stays -1 until lvFolder_Initialize registers the group icon; lvFolder_NodeAdd then gives
    ''' that index to nodes in the group modes.
    ''' </summary>
    Private _IconIndex As Integer = -1

#Region "Property: pHostListView"
    Private _HostListView As System.Windows.Forms.ListView = Nothing
    Public Property pHostListView() As System.Windows.Forms.ListView
        Get
            Return Me._HostListView
        End Get
        Set(ByVal Value As System.Windows.Forms.ListView)
            Me._HostListView = Value
        End Set
    End Property
#End Region

#Region "Property: pHostFontFamilyCollection"
    Private _HostFontFamilyCollection As cFontFamilyCollection = Nothing
    Public Property pHostFontFamilyCollection() As cFontFamilyCollection
        Get
            Return Me._HostFontFamilyCollection
        End Get
        Set(ByVal Value As cFontFamilyCollection)
            Me._HostFontFamilyCollection = Value
        End Set
    End Property
#End Region

#Region "Property: pHostForm"
    ''' <summary>
    ''' Main form whose tab controls are updated after each successful font; its handle is also used
    ''' for the device context in AddFontsToGroup.
    ''' </summary>
    Private _HostForm As frmMain = Nothing
    Public Property pHostForm() As frmMain
        Get
            Return Me._HostForm
        End Get
        Set(ByVal Value As frmMain)
            Me._HostForm = Value
        End Set
    End Property
#End Region


#Region "Screenmode property"
    Private _ScreenMode As ScreenMode = ScreenMode.Idle
    ''' <summary>
    ''' Setting a mode only changes cursor, labels and visibility. The InProgress text reads
    ''' _ScreenAction, so the action must be set before switching to that mode.
    ''' </summary>
    Private Property nScreenMode() As ScreenMode
        Get
            Return _ScreenMode
        End Get
        Set(ByVal Value As ScreenMode)
            Select Case Value
                Case ScreenMode.Idle
                    Me.Cursor = Cursors.Default
                    Me.lblStatus.Visible = False
                    Me.ProgressBar.Visible = False
                    Me.lnkOptions.Visible = True
                    Me.picTargetIcon.Visible = True
                    Me.cmdNewFolder.Visible = True

                Case ScreenMode.InProgress
                    Me.Cursor = Cursors.WaitCursor
                    ' Picks the status verb from the action; any other action leaves the earlier
                    ' label text.
                    Select Case _ScreenAction
                        Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                            Me.lblStatus.Text = "Copying fonts"
                        Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                            Me.lblStatus.Text = "Moving fonts"
                    End Select
                    Me.lblStatus.Visible = True

                    Me.ProgressBar.Visible = True
                    Me.lnkOptions.Visible = False
                    Me.picTargetIcon.Visible = True
                    Me.cmdNewFolder.Visible = False
                Case ScreenMode.Done
                    Me.Cursor = Cursors.Default
                    Me.lblStatus.Visible = True
                    Me.ProgressBar.Visible = False
                    Me.lnkOptions.Visible = False
                    Me.picTargetIcon.Visible = True
                    Me.cmdNewFolder.Visible = True
            End Select
            ' Forces an immediate repaint, because the processing loop runs on the UI thread and
            ' would otherwise show no change until it finishes.
            Me.lblStatus.Refresh()
            Me.Refresh()
        End Set
    End Property
#End Region

#Region "Property: pSourceFolder"
    ''' <summary>
    ''' Folder the fonts come from. Compared case-insensitively with the chosen target when
    ''' validation is on.
    ''' </summary>
    Private _SourceFolder As String = ""
    Public Property pSourceFolder() As String
        Get
            Return Me._SourceFolder
        End Get
        Set(ByVal Value As String)
            Me._SourceFolder = Value
        End Set
    End Property
#End Region

#Region "Property: pValidateSourceFolder"
    ''' <summary>
    ''' When False, ValidateFolder accepts any target and cmdOK skips the same-folder check.
    ''' </summary>
    Private _ValidateSourceFolder As Boolean = False
    Public Property pValidateSourceFolder() As Boolean
        Get
            Return Me._ValidateSourceFolder
        End Get
        Set(ByVal Value As Boolean)
            Me._ValidateSourceFolder = Value
        End Set
    End Property
#End Region

#Region "constructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call SetFormFont(Me)

    End Sub
    ''' <summary>
    ''' InitializeComponent must run before the action is set, because the pScreenaction setter
    ''' writes to controls and may change the tree's root folder.
    ''' </summary>
    Sub New(pAction As eCopyMoveMode, pSourceFolder As String, pValidateSourceFolder As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'add any default constructor stuff here
        Me.pScreenaction() = pAction
        ' Stored after the action; SetLinkLabel reads both values during Load.
        Me.pSourceFolder = pSourceFolder
        Me.pValidateSourceFolder = pValidateSourceFolder
    End Sub

#End Region

#Region "event procedures"
    ''' <summary>
    ''' Order matters: cosmetics need the action and the font count, settings pick the saved target
    ''' node, and the list is filled before the final SetLinkLabel so its installed-font count sees
    ''' every row.
    ''' </summary>
    Private Sub frmAddToFontGroup_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Dim oFont As cFontFamily
        Dim nLastIndex As Integer = 0

        Me.nScreenMode = ScreenMode.Idle


        Call SetCosmetics()
        Call RestoreSettings()


        CenterFormToParent(_HostForm, Me)
        Call mPositionPanels()

        'get small imagelist and assign it the listview in the selection dialog
        Me.lvFonts.SmallImageList = GetSmallImageList

        'populate the listview at the left of the screen with the fonts
        'and add the fonts collection index as a tag to the listviewitems
        Dim oItem As ListViewItem

        ' Upper bound of the item array. For 3 fonts it is 2, which gives a three-slot array.
        nLastIndex = pFonts.Count - 1
        ' With zero fonts, nLastIndex is -1 and VB creates an empty array, so AddRange adds nothing.
        Dim arLVitems(nLastIndex) As ListViewItem
        ' Builds every row first and adds them in one AddRange call. Tag holds the pFonts index so
        ' later loops can map a row back to its font.
        For i = 0 To pFonts.Count - 1
            oFont = pFonts(i)
            oItem = New ListViewItem
            oItem.Text = oFont.pFullName
            ' The second column shows the font file path in lower case.
            oItem.SubItems.Add(oFont.pFontFile.ToLower)

            ' Starting icon; processing later replaces it with the "check" or "redcross" image.
            oItem.ImageIndex = oFont.nOriginalIcon
            oItem.Tag = i
            arLVitems(i) = oItem
        Next
        Me.lvFonts.Items.AddRange(arLVitems)
        ' Run after the rows exist, because GetInstalledCount walks lvFonts.Items.
        Call SetLinkLabel()

        'activate the new explorer style
        SetWindowTheme(Me.lvFonts.Handle, "explorer", Nothing)


    End Sub

    ''' <summary>
    ''' Fits the layout to TabPage1, with a 3-pixel margin on each side. Example: tab 400 high,
    ''' bottom panel 40 high, split container top at 10 gives panel top 360 and split height 350.
    ''' The anchors are set afterwards so later resizing keeps the layout.
    ''' </summary>
    Private Sub mPositionPanels()
        Dim tabHeight As Integer = 0
        Dim tabWidth As Integer = 0
        Dim bottomPanelHeight As Integer = 0
        Dim horizontalMargin As Integer = 3

        'position buttonpanel
        tabHeight = Me.TabPage1.Height
        tabWidth = Me.TabPage1.Width
        bottomPanelHeight = Me.pnlBottom.Height

        Me.pnlBottom.Top = tabHeight - bottomPanelHeight
        Me.pnlBottom.Width = tabWidth - (horizontalMargin * 2)
        Me.pnlBottom.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        Me.SplitContainer1.Height = tabHeight - bottomPanelHeight - Me.SplitContainer1.Top
        Me.SplitContainer1.Width = tabWidth - (horizontalMargin * 2)
        Me.SplitContainer1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

    End Sub

    ''' <summary>
    ''' Draws the dialog's button strip background, using cmdOK as the reference control.
    ''' </summary>
    Private Sub frmAddToFontGroup_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintDialogButtonArea(e, Me, Me.cmdOK)

    End Sub

    ''' <summary>
    ''' Runs on every close, including Cancel. After OK, settings are therefore written a second
    ''' time.
    ''' </summary>
    Private Sub frmAddToFontGroup_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveSettings()

    End Sub

    ''' <summary>
    ''' Both folder actions share one help topic and both group actions share another.
    ''' </summary>
    Private Sub frmAddToFontGroup_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim sTopic As String = ""

        Select Case Me.pScreenaction()
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                sTopic = "ref_managefonts_copymove.html"
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                sTopic = "ref_managefonts_addtofontgroup.html"
        End Select
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, sTopic)
    End Sub

    ''' <summary>
    ''' Lower-casing both paths makes the same-folder check case-insensitive. The checks run in
    ''' order: same folder, then overwrite prompt, then processing. Each check can end the click
    ''' without closing the form.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim sTargetFolder As String = Me.pSourceFolder.ToLower
        Dim sSelectedFolder As String = Me.lvFolder.SelectedNode.Path.ToLower
        Dim response As DialogResult
        Dim sTitleText As String = ""
        Dim sContentText As String = ""

        'check that new folder is not the same as the source folder
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                sTitleText = "Invalid folder selection!"
                sContentText = "The destination folder cannot be the same as the source folder." & vbNewLine & vbNewLine & _
                        "Please select another folder."
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                sTitleText = "Invalid Font Group selection!"
                sContentText = "The destination Font Groups cannot be the same as the source Font Groups." & vbNewLine & vbNewLine & _
                        "Please select another Font Group."
        End Select


        ' Brings the font list tab to the front, so the per-row check and cross icons can be seen
        ' during processing.
        Me.tab.SelectedIndex = 0

        ' Repeats the ValidateFolder rule as a last guard, and only when validation is on.
        If Me.pValidateSourceFolder AndAlso (sTargetFolder = sSelectedFolder) Then
            response = cTaskDialog.MessageBox(oGlobal.appName, _
                    sTitleText, sContentText, _
                        "", "", "", _
                     eTaskDialogButtons.OK, eSysIcons.Error, eSysIcons.Information)
            Exit Sub
        End If

        'check if any of the target files already exist at the target location
        If Me.CheckForExistingFiles = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        'call DoEvents to update the form before the longrunning bit (copying the files) starts.
        System.Windows.Forms.Application.DoEvents()

        'copy the fonts 
        Call AddFontsToGroup()

        'end the copy process and save the form settings.
        Call SaveSettings()
        ' Setting DialogResult closes the modal dialog after the summary box has been dismissed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK


    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub rdoDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Only a link whose LinkData is "change options" (compared case-insensitively) does anything:
    ''' it opens the second tab. Links without data are ignored.
    ''' </summary>
    Private Sub lnkOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOptions.LinkClicked
        Dim cmdText As String = CType(e.Link.LinkData, String)

        If IsNothing(cmdText) = True Then
            Exit Sub
        End If

        Select Case cmdText.ToLower
            Case "change options"
                Me.tab.SelectedIndex = 1
        End Select

    End Sub

    ''' <summary>
    ''' Restores Enter as the OK shortcut once an in-place rename ends.
    ''' </summary>
    Private Sub lvFolder_AfterLabelEdit(ByVal sender As Object, ByVal e As LogicNP.FolderViewControl.FolderViewNodeLabelEditEventArgs) Handles lvFolder.AfterLabelEdit
        'reset the form acceptButton
        Me.AcceptButton = Me.cmdOK
    End Sub

    Private Sub lvFolder_AfterSelect(ByVal sender As Object, ByVal e As LogicNP.FolderViewControl.FolderViewEventArgs) Handles lvFolder.AfterSelect
        Call SetLinkLabel()

    End Sub

    ''' <summary>
    ''' Removes the accept button while a node is renamed, so Enter commits the new name instead of
    ''' clicking OK.
    ''' </summary>
    Private Sub lvFolder_BeforeLabelEdit(ByVal sender As Object, ByVal e As LogicNP.FolderViewControl.FolderViewNodeLabelEditEventArgs) Handles lvFolder.BeforeLabelEdit
        'suspend the form acceptButton
        Me.AcceptButton = Nothing
    End Sub

    ''' <summary>
    ''' XP uses one group icon resource; Vista, Undefined and Windows 7/8/10 share another. Any
    ''' other style leaves _IconIndex at -1.
    ''' </summary>
    Private Sub lvFolder_Initialize(ByVal sender As System.Object, ByVal e As LogicNP.FolderViewControl.InitializeEventArgs) Handles lvFolder.Initialize
        'When the rooted foldertree is initialised, also add a new imageindex for the group folder icon.
        Select Case GetIconStyle()
            Case eIconStyle.XP
                Me._IconIndex = lvFolder.AddCustomIcon(My.Resources.ico_group16)
            Case eIconStyle.Vista, eIconStyle.Undefined
                Me._IconIndex = lvFolder.AddCustomIcon(My.Resources.ico_group16_7)
            Case eIconStyle.Windows78, eIconStyle.Windows10
                Me._IconIndex = lvFolder.AddCustomIcon(My.Resources.ico_group16_7)

        End Select

    End Sub

    ''' <summary>
    ''' Only the group actions replace the folder icon, so normal folder browsing keeps the shell
    ''' icons.
    ''' </summary>
    Private Sub lvFolder_NodeAdd(ByVal sender As System.Object, ByVal e As LogicNP.FolderViewControl.FolderViewEventArgs) Handles lvFolder.NodeAdd

        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                e.Node.IconIndex = _IconIndex
        End Select


    End Sub
#End Region

#Region "special  commands/procedures"

    ''' <summary>
    ''' With validation off, returns True without any checks, even for an empty or missing path.
    ''' With validation on, an empty path, a path that doesn't exist, or a path equal to the source
    ''' fails. Example: source "C:\Fonts" and path "c:\fonts" returns False.
    ''' </summary>
    Private Function ValidateFolder(pPath As String) As Boolean
        Dim IsValid As Boolean = True
        Dim sourceFolder As String = Me.pSourceFolder.ToLower

        If Not Me.pValidateSourceFolder Then
            Return True
        End If

        'check that new folder is not the same as the source folder
        If pPath.Length = 0 Then
            Return False
        End If

        IsValid = System.IO.Directory.Exists(pPath)

        If IsValid Then
            If sourceFolder = pPath.ToLower Then
                IsValid = False
            End If
        End If

        Return IsValid

    End Function
    ''' <summary>
    ''' Builds the status text, the target icon, the text color and the enabled state of OK for the
    ''' current tree selection. Message templates carry {0}, which is filled with the folder's
    ''' display name at the end.
    ''' </summary>
    Private Sub SetLinkLabel()
        Dim sText As String = ""
        Dim sPath As String = ""
        Dim sFolder As String = ""
        Dim bContinue As Boolean = False 'flag indicates whether acceptbutton needs to be disabled
        Dim iFontCount As Integer = Me.pFonts.Count
        Dim sTargetText As String = ""
        Dim sourceFolder As String = Me.pSourceFolder.ToLower
        ' GetInstalledCount also scrolls each list row into view as a side effect.
        Dim installedCount As Integer = Me.GetInstalledCount()


        'instruct user to select a target folder if nothing has been selected yet.
        Dim iconStyle As eIconStyle = GetIconStyle()
        Dim isFileSystemFolder As Boolean = NodeIsFileSystem(Me.lvFolder.SelectedNode)


        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.MoveToFolder
                sTargetText = "folder"
            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                sTargetText = "Font Group"
        End Select

        ' When the selected node is not a file-system folder, the method shows a prompt and
        ' disables OK, then returns before the color and links are reset.
        If Not isFileSystemFolder Then
            Me.picTargetIcon.Image = GetIcon(eIcon.AlertYellow, iconStyle, eSize.s32)
            sText = "Please select a target " & sTargetText & "."

            Me.lnkOptions.Text = sText
            Me.cmdOK.Enabled = False
            Exit Sub
        End If

        'get the selected folder from the folder tree
        sPath = Me.lvFolder.SelectedNode.Path
        ' Uses the last path segment as the display name. For a drive root such as "C:\" that
        ' segment is empty, so the full path is used instead.
        sFolder = Path.GetFileName(sPath)
        If sFolder.Length = 0 Then
            sFolder = sPath
        End If


        Me.lnkOptions.Links.Clear()
        Me.lnkOptions.ForeColor = Color.Black

        Select Case Me._ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                If ValidateFolder(sPath) Then
                    ' N0 adds thousands separators, and "s" is added only above one. Example: 1500
                    ' gives "1,500 font files will be copied to the "Serif" folder."
                    sText = iFontCount.ToString("N0") & " font file" & IIf(iFontCount > 1, "s", "") & " will be copied to the ""{0}"" " & _
                            sTargetText & "."
                    Me.picTargetIcon.Image = GetIcon(eIcon.FileCopy, iconStyle, eSize.s32)
                    bContinue = True
                Else
                    ' Select Case True takes the first match, so the same-folder message wins over
                    ' the empty-path message, and anything else is treated as a missing folder.
                    Select Case True
                        Case Me.pValidateSourceFolder AndAlso (sourceFolder.ToLower = sPath.ToLower)
                            sText = "Cannot copy fonts. The source and target folders are the same."
                        Case sPath.Length = 0
                            sText = "Cannot copy fonts. The target folder has not been specified."
                        Case Else
                            sText = "Cannot copy fonts. The target folder does not exist."
                    End Select
                    Me.picTargetIcon.Image = GetIcon(eIcon.AlertYellow, iconStyle, eSize.s32)

                End If

            Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                If ValidateFolder(sPath) Then

                    If installedCount > 0 Then
                        ' Counts here are not N0-formatted. Example: 3 fonts with 1 installed
                        ' gives "3 font files will be moved to "Serif" folder. 1 installed font
                        ' file will be uninstalled first."
                        sText = iFontCount & " font file" & IIf(iFontCount > 1, "s", "") & " will be moved to ""{0}"" " & _
                                sTargetText & ". " & installedCount & " installed font file" & IIf(installedCount > 1, "s", "") & " will be uninstalled first."
                    Else
                        sText = iFontCount & " font file" & IIf(iFontCount > 1, "s", "") & " will be moved to ""{0}"" " & _
                                sTargetText & "."
                    End If

                    Me.picTargetIcon.Image = GetIcon(eIcon.FileCopy, iconStyle, eSize.s32)
                    bContinue = True
                Else
                    Select Case True
                        ' No validation-flag test is needed here, because ValidateFolder can only
                        ' fail while validation is on.
                        Case (sourceFolder.ToLower = sPath.ToLower)
                            sText = "Cannot move fonts. The source and target folders are the same."
                        Case sPath.Length = 0
                            sText = "Cannot move fonts. The target folder has not been specified."
                        Case Else
                            sText = "Cannot move fonts. The target folder does not exist."
                    End Select
                    Me.picTargetIcon.Image = GetIcon(eIcon.AlertYellow, iconStyle, eSize.s32)

                End If
        End Select

        ' The error texts contain no {0}, so formatting leaves them unchanged. The folder name is
        ' passed as an argument, so braces in it are not parsed.
        sText = String.Format(sText, sFolder)

        'disable acceptbutton if invalid selection (indicated by flag)
        Me.lnkOptions.Text = sText
        If Not bContinue Then
            Me.lnkOptions.ForeColor = Color.Red
        Else
            Me.lnkOptions.ForeColor = Color.Black

        End If
        ' OK is enabled only when the selection passed ValidateFolder.
        Me.cmdOK.Enabled = bContinue

    End Sub

    ''' <summary>
    ''' The chosen node path is stored under a key for each of the four actions, so each action
    ''' remembers its own last target. SelectedNode must be set when this runs.
    ''' </summary>
    Private Sub SaveSettings()
        Dim Settings As Settings = oGlobal.Settings
        Dim sPath As String = ""

        'Saves the form placement
        SettingsUtility.SaveWindowLocation(Me, SettingKey.AddToFontGroupWindowPlacement, Nothing)



        'save options
        sPath = lvFolder.SelectedNode.Path
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder
                Settings.SetValue(SettingKey.CopyToFolderTargetFolder, sPath) 'save the most recent folder
            Case eCopyMoveMode.MoveToFolder
                Settings.SetValue(SettingKey.MoveToFolderTargetFolder, sPath) 'save the most recent folder
            Case eCopyMoveMode.CopyToGroup
                Settings.SetValue(SettingKey.CopyToGroupTargetFolder, sPath) 'save the most recent group
            Case eCopyMoveMode.MoveToGroup
                Settings.SetValue(SettingKey.MoveToGroupTargetFolder, sPath) 'save the most recent group
        End Select

        Settings.SetValue(SettingKey.AddToFontGroupCreateLog, chkCreateLog.Checked)
        Settings.SetValue(SettingKey.AddToFontGroupShowLog, chkShowLog.Checked)

    End Sub

    ''' <summary>
    ''' The log options default to create on, show off when nothing is saved. An empty or stale
    ''' saved path makes SelectNode throw; the error is swallowed and the tree keeps its own
    ''' selection.
    ''' </summary>
    Private Sub RestoreSettings()
        Dim Settings As Settings = oGlobal.Settings
        Dim sPath As String = ""

        Dim bCreate As Boolean = Settings.GetBool(SettingKey.AddToFontGroupCreateLog, True)
        Dim bShowLog As Boolean = Settings.GetBool(SettingKey.AddToFontGroupShowLog, False)


        SettingsUtility.RestoreWindowLocation(Me, SettingKey.AddToFontGroupWindowPlacement, Nothing)

        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder
                sPath = Settings.GetString(SettingKey.CopyToFolderTargetFolder)
            Case eCopyMoveMode.MoveToFolder
                sPath = Settings.GetString(SettingKey.MoveToFolderTargetFolder)
            Case eCopyMoveMode.CopyToGroup
                sPath = Settings.GetString(SettingKey.CopyToGroupTargetFolder)
            Case eCopyMoveMode.MoveToGroup
                sPath = Settings.GetString(SettingKey.MoveToGroupTargetFolder)
        End Select

        Try
            Me.lvFolder.SelectNode(sPath, True)

        Catch ex As Exception

        End Try
        chkCreateLog.Checked = bCreate
        chkShowLog.Checked = bShowLog

    End Sub

    ''' <summary>
    ''' Processes every row of lvFonts in list order through one cFontManager. Successful fonts are
    ''' mirrored into the host form's views, and one summary is reported at the end. The target
    ''' folder is read once, so the tree selection must not change during the loop.
    ''' </summary>
    Private Sub AddFontsToGroup()
        Dim _FontManager As New cFontManager
        Dim Result As New FontManagerResult
        Dim bDeleted As Boolean

        Dim EnumFontFolder As cEnumFontFolder = Nothing
        Dim Logger As cLogger = Nothing
        Dim writelog As Boolean = Me.chkCreateLog.Checked

        'screen 1 progress values
        Dim sLogFileName As String = Nothing
        Dim sLogFileTitle As String = Nothing
        Dim sProgressVerb As String = ""
        Dim sStatusVerb As String = ""

        Dim oFont As cFontFamily

        'post process screen values
        Dim response As Integer = 0
        'working variables
        Dim iListItemIndex As Integer = -1
        Dim sBroadcast As Boolean = False
        Dim ItemCount As Integer = Me.pFonts.Count
        Dim iCounter As Integer = 0
        Dim progressValue As Integer = 0
        Dim successCount As Integer = 0
        Dim failCount As Integer = 0
        Dim firstSuccessItemIndex As Integer = -1
        Dim summaryMessage As String = ""
        Dim targetFolder As String = ""
        Dim targetFolderName As String = ""
        Dim targetFontFilePath As String = ""
        Dim fontSourceFolder As String = ""
        Dim uninstallTargetOption As FontUninstallTargetOption = FontUninstallTargetOption.nCopyOnly
        Dim resultTitle As String = ""
        Dim hdc As Object = Nothing
        Dim sourceFolderChanged As Boolean

        ' The device context is released with ReleaseDC at the end of this method.
        hdc = GetHdc(Me.pHostForm.Handle)

        Me.nScreenMode = ScreenMode.InProgress

        ' Path drives the file operations and view matching; DisplayName is used only in the
        ' messages.
        targetFolder = Me.lvFolder.SelectedNode.Path
        targetFolderName = Me.lvFolder.SelectedNode.DisplayName

        'SetDefaultValues
        Select Case _ScreenAction
            ' Each action gets its own log file name, log title, progress verb, summary phrase and
            ' result dialog title.
            Case eCopyMoveMode.CopyToGroup
                sLogFileName = "log_copytogroup.txt"
                sLogFileTitle = "Copy fonts to group log"
                sProgressVerb = "Copying"
                sStatusVerb = "copied to the " & targetFolderName & " font group."
                resultTitle = "Copy Fonts to Font Group"
            Case eCopyMoveMode.CopyToFolder
                sLogFileName = "log_copytofolder.txt"
                sLogFileTitle = "Copy fonts to folder log"
                sProgressVerb = "Copying"
                sStatusVerb = "copied to the " & targetFolderName & " folder."
                resultTitle = "Copy Fonts to Folder"
            Case eCopyMoveMode.MoveToGroup
                sLogFileName = "log_movetogroup.txt"
                sLogFileTitle = "Move fonts to group log"
                sProgressVerb = "Moving"
                sStatusVerb = "moved to the " & targetFolderName & " font group."
                resultTitle = "Move Fonts to Font Group"
            Case eCopyMoveMode.MoveToFolder
                sLogFileName = "log_movetofolder.txt"
                sLogFileTitle = "Move fonts to folder log"
                sProgressVerb = "Moving"
                sStatusVerb = "moved to the " & targetFolderName & " folder."
                resultTitle = "Move Fonts to Folder"
        End Select

        'Create and initialise the textfile logger
        Logger = New cLogger(sLogFileName, writelog, True, sLogFileTitle)
        ' Pluralized only above one; zero fonts logs "Copying 0 font".
        Logger.WriteLine(sProgressVerb & " " & ItemCount & " font" & IIf(ItemCount > 1, "s", ""), False)
        ' The resolved log path is kept so the log can be opened after it is closed.
        sLogFileName = Logger.FullFileName
        _FontManager.pLogger = Logger

        ' Sets the shared target folder and a default option. The option is reassigned for each
        ' font inside the loop.
        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                uninstallTargetOption = FontUninstallTargetOption.nCopyOnly
                _FontManager.pUninstallTargetOption = uninstallTargetOption
                _FontManager.pTargetFolder = targetFolder
                Logger.WriteLine("CopyToGroup option = CopyFonts", False)
                Logger.WriteLine("TargetFolder=" & targetFolder, False)

                Logger.WriteLine("Start Copy loop", False)
            Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                uninstallTargetOption = FontUninstallTargetOption.nMoveFonts
                _FontManager.pUninstallTargetOption = uninstallTargetOption
                _FontManager.pTargetFolder = targetFolder
                Logger.WriteLine("CopyToGroup option = MoveFonts", False)
                Logger.WriteLine("TargetFolder=" & targetFolder, False)

                Logger.WriteLine("Start Move loop", False)
        End Select

        'Loop thru selected fonts and copy or move them.
        'Update progress when done for each item.
        For Each lvitem As ListViewItem In Me.lvFonts.Items
            'update UI
            lvitem.EnsureVisible()
            ' Scrolls to the current row and repaints it so progress is visible without message
            ' pumping.
            lvFonts.RedrawItems(lvitem.Index, lvitem.Index, False)

            ' Uses the Tag index rather than the row position to find the font.
            iListItemIndex = CType(lvitem.Tag, Integer)
            oFont = pFonts(iListItemIndex)

            ' Copy actions always use nCopyOnly. Move actions use nMoveFonts for installed fonts
            ' and nMoveOnly for the rest. Once an installed font is moved, sourceFolderChanged
            ' stays True for the rest of the loop, because nothing in the move branch clears it.
            Select Case _ScreenAction
                Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                    uninstallTargetOption = FontUninstallTargetOption.nCopyOnly
                    sourceFolderChanged = False
                Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                    If oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed Then
                        uninstallTargetOption = FontUninstallTargetOption.nMoveFonts
                        sourceFolderChanged = True
                    Else
                        uninstallTargetOption = FontUninstallTargetOption.nMoveOnly
                    End If
            End Select

            'set the font manager's local properties to those for the font to be processed
            _FontManager.pFontFile = oFont.pFontFile
            _FontManager.pMetricFile = oFont.sMetricFile
            _FontManager.pFontName = oFont.pFullName
            _FontManager.pIniEntry = oFont.sIniEntry
            _FontManager.pFontType = oFont.nFontType
            ' Reapplied for every font, because the option can differ between fonts in the move
            ' actions.
            _FontManager.pUninstallTargetOption = uninstallTargetOption

            ' Used below to check whether the host Font Files or Font Groups view is currently
            ' showing the folder the font left.
            fontSourceFolder = Path.GetDirectoryName(oFont.pFontFile)

            'perform the uninstall
            Result = _FontManager.Uninstall()

            'check the result
            Select Case Result.ResultCode
                ' Only successful fonts touch the host form. Any other result code just counts as
                ' a failure and gets the red cross icon.
                Case fmResultCode.Success
                    successCount += 1
                    lvitem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("check")

                    ' A moved font no longer exists at its source, so its entries are removed from
                    ' both compare tabs and it is marked uninstalled and removed from the
                    ' installed list.
                    If uninstallTargetOption = FontUninstallTargetOption.nMoveFonts Or uninstallTargetOption = FontUninstallTargetOption.nMoveOnly Then
                        'remove font from the Compare/compare selected options
                        bDeleted = _HostForm.ctlTabCompareFonts.RemoveEntryByFileName(oFont.pFontFile)
                        If bDeleted Then
                            Logger.WriteLine("Removed font entry from Compare Fonts tab", False)
                        End If
                        bDeleted = _HostForm.ctlTabCompareSelected.RemoveEntryByFileName(oFont.pFontFile)
                        If bDeleted Then
                            Logger.WriteLine("Removed font entry from Compare Selected Fonts tab", False)
                        End If
                        'mark the file as uninstalled in the Fontfiles screen
                        bDeleted = _HostForm.ctlFontFiles.mMarkFontsAsUninstalledByFilename(oFont.pFullName, oFont.pFontFile)
                        If bDeleted Then
                            Logger.WriteLine("Marked font list item on Font Files as uninstalled", False)
                        End If

                        'remove listiem from installed Fonts view
                        If uninstallTargetOption = FontUninstallTargetOption.nMoveFonts Then
                            ' Passes False for an installed font that was moved and True for a
                            ' font moved without uninstalling.
                            bDeleted = _HostForm.ctlInstalledFonts.RemoveListViewItemByFileName(oFont.pFontFile, False)
                        Else
                            bDeleted = _HostForm.ctlInstalledFonts.RemoveListViewItemByFileName(oFont.pFontFile, True)
                        End If
                        If bDeleted Then
                            Logger.WriteLine("Removed font listitem from Installed Fonts list", False)
                        End If

                        ' A view is updated only if it currently displays the source folder; the
                        ' comparison is case-insensitive.
                        If _HostForm.ctlFontFiles.pCurrentPath.ToLower = fontSourceFolder.ToLower Then
                            bDeleted = _HostForm.ctlFontFiles.RemoveListItemFromListView(oFont.pFontFile)
                            If bDeleted Then
                                Logger.WriteLine("Removed font listitem from Font Files list", False)
                            End If

                        End If
                        If _HostForm.ctlFontGroups.pCurrentPath.ToLower = fontSourceFolder.ToLower Then
                            bDeleted = _HostForm.ctlFontGroups.RemoveListItemFromListView(oFont.pFontFile)
                            If bDeleted Then
                                Logger.WriteLine("Removed font listitem from Font Groups list", False)
                            End If
                        End If

                    End If

                    ' The condition includes every option this method sets, so any success adds
                    ' the new file to host views that currently show the target folder.
                    If uninstallTargetOption = FontUninstallTargetOption.nCopyFonts Or uninstallTargetOption = FontUninstallTargetOption.nCopyOnly Or _
                       uninstallTargetOption = FontUninstallTargetOption.nMoveFonts Or uninstallTargetOption = FontUninstallTargetOption.nMoveOnly Then
                        ' Example: target "D:\Groups\Serif" and font "c:\fonts\arial.ttf" give
                        ' "D:\Groups\Serif\arial.ttf".
                        targetFontFilePath = Path.Combine(targetFolder, Path.GetFileName(oFont.pFontFile))

                        If _HostForm.ctlFontFiles.pCurrentPath.ToLower = targetFolder.ToLower Then
                            If _HostForm.ctlFontFiles.mAddFontByFileName(targetFontFilePath) Then
                                Logger.WriteLine("Added font to ctlFontFiles listview", False)
                            End If

                        End If

                        If _HostForm.ctlFontGroups.pCurrentPath().ToLower = targetFolder.ToLower Then
                            If _HostForm.ctlFontGroups.mAddFontByFileName(targetFontFilePath) Then
                                Logger.WriteLine("Added font to ctlFontGroups listview", False)
                            End If

                        End If
                    End If

                Case Else
                    failCount += 1
                    lvitem.ImageIndex = lvFonts.SmallImageList.Images.IndexOfKey("redcross")
            End Select
            'setup counters and display progress
            iCounter += 1
            ' The division is floating point, and CType rounds the result. Example: for 3 fonts
            ' the bar reads 33, then 67, then 100. With no fonts the loop never runs, so there is
            ' no division by zero.
            progressValue = CType(iCounter / ItemCount * 100, Integer)

            Me.ProgressBar.Value = progressValue

        Next

        Logger.WriteLine("End Loop", False)

        'broadcast the font change notice to the system if installed fonts were moved
        If sourceFolderChanged Then
            ' The system is notified once after the loop, and only if at least one installed font
            ' was moved.
            Logger.WriteLine("BroadcastFontChange()", False)
            _FontManager.BroadcastFontChange()
        End If


        ' Counts successes only, and uses singular only for exactly one. Example: 0 successes
        ' gives "0 fonts copied to the Serif folder."
        summaryMessage = successCount.ToString("N0") & " " & IIf(successCount = 1, "font ", "fonts ") & sStatusVerb
        Me.lblStatus.Text = summaryMessage
        ' Done mode shows the status label, which now holds the summary.
        Me.nScreenMode = ScreenMode.Done

        Logger.WriteLine(summaryMessage, False)
        Logger.WriteLine("Finshed operation", False)
        ' The log is closed before it can be opened in an external viewer below.
        Logger.CloseLog()

        response = cTaskDialog.MessageBox(oGlobal.appName, _
            resultTitle, summaryMessage, _
                 "", "", "", _
                 eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)

        ' Opens the log only when both creating and showing it are checked.
        If Me.chkCreateLog.Checked And Me.chkShowLog.Checked Then
            'open the log file.
            RunApplication(sLogFileName, ProcessWindowStyle.Normal)
        End If

        Logger = Nothing
        _FontManager = Nothing
        Result = Nothing
        ReleaseDC(Me.pHostForm.Handle, hdc)

    End Sub

    ''' <summary>
    ''' Counts fonts whose file name already exists in the target folder. Returns -1 when there are
    ''' none; otherwise it asks once and returns Yes or No. Example: 2 clashes give "2 font files
    ''' already exist in D:\Groups\Serif."
    ''' </summary>
    Private Function CheckForExistingFiles() As DialogResult
        Dim iListItemIndex As Integer
        Dim oFont As cFontFamily
        Dim sFontFileName As String
        Dim FileCount As Integer = 0
        Dim targetFolder As String = ""
        Dim targetFile As String = ""
        Dim response As DialogResult
        Dim sTitle As String = ""
        Dim sContentText As String = ""

        targetFolder = Me.lvFolder.SelectedNode.Path

        'check the fileexistence for all the selected files.

        'Loop thru selected fonts
        For Each lvitem As ListViewItem In Me.lvFonts.Items
            iListItemIndex = CType(lvitem.Tag, Integer)
            oFont = pFonts(iListItemIndex)

            sFontFileName = Path.GetFileName(oFont.pFontFile)
            targetFile = Path.Combine(targetFolder, sFontFileName)
            'check for the existence of the file at the target location
            If File.Exists(targetFile) Then
                FileCount += 1
            End If
        Next

        If FileCount = 0 Then
            ' -1 matches no button result, and cmdOK compares only with No, so processing goes
            ' ahead.
            Return -1
        Else
            Select Case True
                Case FileCount = 1
                    sTitle = "Do you want to overwrite the existing file?"
                    sContentText = FileCount.ToString("N0") & " font file already exists in " & targetFolder & "." & vbNewLine & vbNewLine
                    sContentText &= "Click Yes to overwrite the existing file."

                Case FileCount > 1
                    sTitle = "Do you want to overwrite the existing files?"
                    sContentText = FileCount.ToString("N0") & " font files already exist in " & targetFolder & "." & vbNewLine & vbNewLine
                    sContentText &= "Click Yes to overwrite the existing files."
            End Select
            response = cTaskDialog.MessageBox(oGlobal.appName, _
                    sTitle, sContentText, _
                         "", "", "", _
                         eTaskDialogButtons.YesNo, eSysIcons.Warning, eSysIcons.Information)
            Return response
        End If


    End Function
#End Region

#Region "Cosmetic stuff"

#Region "Action property"
    ''' <summary>
    ''' Defaults to CopyToFolder, so the parameterless constructor opens in copy-to-folder mode.
    ''' </summary>
    Private _ScreenAction As eCopyMoveMode = eCopyMoveMode.CopyToFolder
    Public Property pScreenaction() As eCopyMoveMode
        Get
            Return _ScreenAction
        End Get
        Set(ByVal value As eCopyMoveMode)
            ' Group actions root the folder tree at the font group folder and relabel the
            ' new-folder button. Folder actions leave the tree root unchanged.
            Dim iconStyle As eIconStyle = GetIconStyle()
            Dim pic As Image = Nothing
            Dim title As String = ""
            Dim contentText As String = ""
            Dim labelText As String = ""

            _ScreenAction = value

            If _ScreenAction = eCopyMoveMode.CopyToGroup Or _ScreenAction = eCopyMoveMode.MoveToGroup Then
                labelText = oGlobal.FontGroupFolder
                Me.lvFolder.RootFolder = labelText
                Me.cmdNewFolder.Text = "Make New Group"
                Me.cmdNewFolder.Image = GetIcon(eIcon.FolderGroup, iconStyle, eSize.s16)
            End If

            Select Case _ScreenAction
                Case eCopyMoveMode.CopyToFolder
                    Me.Text = "Copy Fonts"
                    title = "Copy Fonts"
                    contentText = "Select a destination folder and click the ""Copy Fonts"" button."
                    pic = GetIcon(eIcon.FileCopy, iconStyle, eSize.s48)
                    Me.lblFolder.Text = "Copy to folder:"
                    Me.cmdOK.Text = "Copy Fonts"
                Case eCopyMoveMode.MoveToFolder
                    Me.Text = "Move Fonts"
                    title = "Move Fonts"
                    contentText = "Select a destination folder and click the ""Move Fonts"" button."
                    pic = GetIcon(eIcon.FileMove, iconStyle, eSize.s48)
                    Me.lblFolder.Text = "Move to folder:"
                    Me.cmdOK.Text = "Move Fonts"
                Case eCopyMoveMode.CopyToGroup
                    Me.Text = "Copy to Font Group"
                    title = "Copy to Font Group"
                    contentText = "Select a destination font group and click the ""Copy Fonts"" button."
                    pic = GetIcon(eIcon.FileCopy, iconStyle, eSize.s48)
                    Me.lblFolder.Text = "Copy to Font Group:"
                    Me.cmdOK.Text = "Copy Fonts"
                Case eCopyMoveMode.MoveToGroup
                    Me.Text = "Move to Font Group"
                    title = "Move to Font Group"
                    contentText = "Select a destination font group and click the ""Move Fonts"" button."
                    pic = GetIcon(eIcon.FileMove, iconStyle, eSize.s48)
                    Me.lblFolder.Text = "Move to Font Group:"
                    Me.cmdOK.Text = "Move Fonts"
            End Select
            ' SetCosmetics later replaces this header text during Load.
            Me.ctlDialogHeader.mSetPictureAndText(pic, title, contentText)

        End Set
    End Property
#End Region


    ''' <summary>
    ''' Sets the header icon: XP uses the 48-pixel image directly, other styles draw a scaled icon
    ''' from the 48 and 256 pixel bitmaps. It also sets the header and button texts and the tab
    ''' caption for the current action.
    ''' </summary>
    Private Sub SetCosmetics()
        Dim sTblItemCount As String = ""
        Dim iconStyle As eIconStyle = GetIconStyle()
        Dim bmp256 As Bitmap = Nothing
        Dim bmp48 As Bitmap = Nothing
        Dim sHeaderText As String = ""
        Dim sContentText As String = ""

        ' Starting target icon; SetLinkLabel replaces it once a folder is evaluated.
        Me.picTargetIcon.Image = GetIcon(eIcon.FileCopy, iconStyle, eSize.s32)
        Me.picTargetIcon.BorderStyle = BorderStyle.None

        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToFolder
                Select Case iconStyle
                    Case eIconStyle.XP
                        Me.ctlDialogHeader.picIcon.Image = GetIcon(eIcon.FileCopy, iconStyle, eSize.s48)

                    Case Else
                        bmp256 = CType(GetIcon(eIcon.FileCopy, iconStyle, eSize.s256), Bitmap)
                        bmp48 = CType(GetIcon(eIcon.FileCopy, iconStyle, eSize.s48), Bitmap)

                        DrawScaledIcon(bmp48, bmp256, Me.ctlDialogHeader.picIcon, 48)
                End Select
            Case eCopyMoveMode.MoveToFolder
                Select Case iconStyle
                    Case eIconStyle.XP
                        Me.ctlDialogHeader.picIcon.Image = GetIcon(eIcon.FileMove, iconStyle, eSize.s48)
                    Case Else
                        bmp256 = CType(GetIcon(eIcon.FileMove, iconStyle, eSize.s256), Bitmap)
                        bmp48 = CType(GetIcon(eIcon.FileMove, iconStyle, eSize.s48), Bitmap)
                        DrawScaledIcon(bmp48, bmp256, Me.ctlDialogHeader.picIcon, 48)
                End Select

            Case eCopyMoveMode.CopyToGroup, eCopyMoveMode.MoveToGroup
                Select Case iconStyle
                    Case eIconStyle.XP
                        Me.ctlDialogHeader.picIcon.Image = My.Resources.foldergroup48_7
                    Case Else
                        bmp256 = CType(GetIcon(eIcon.FolderGroup, iconStyle, eSize.s256), Bitmap)
                        bmp48 = CType(GetIcon(eIcon.FolderGroup, iconStyle, eSize.s48), Bitmap)
                        DrawScaledIcon(bmp48, bmp256, Me.ctlDialogHeader.picIcon, 48)

                End Select

        End Select


        Select Case _ScreenAction
            Case eCopyMoveMode.CopyToGroup
                sTblItemCount = "Fonts to Copy ({0:N0})"
                Me.cmdOK.Text = "Copy Fonts"
                sHeaderText = "Copy to Font Group"
                sContentText = "The fonts listed below will be copied to the selected font group."
            Case eCopyMoveMode.CopyToFolder
                sTblItemCount = "Fonts to Copy ({0:N0})"
                Me.cmdOK.Text = "Copy Fonts"
                sHeaderText = "Copy to Folder"
                sContentText = "The fonts listed below will be copied to the selected folder."
            Case eCopyMoveMode.MoveToGroup
                sTblItemCount = "Fonts to Move ({0:N0})"
                Me.cmdOK.Text = "Move Fonts"
                sHeaderText = "Move To Font Group"
                sContentText = "The fonts listed below will be moved to the selected font group."
            Case eCopyMoveMode.MoveToFolder
                sTblItemCount = "Fonts to Move ({0:N0})"
                Me.cmdOK.Text = "Move Fonts"
                sHeaderText = "Move To Folder"
                sContentText = "The fonts listed below will be moved to the selected folder."
        End Select
        Call Me.ctlDialogHeader.mSetText(sHeaderText, sContentText)
        ' Example: 1234 fonts in a copy action give the caption "Fonts to Copy (1,234)".
        Me.TabPage1.Text = String.Format(sTblItemCount, Me.pFonts.Count)

    End Sub

    ''' <summary>
    ''' Counts fonts whose install status is Installed, resolving each row through its Tag.
    ''' EnsureVisible on every row leaves the list scrolled to its last row.
    ''' </summary>
    Private Function GetInstalledCount() As Integer
        Dim iFontCount As Integer = 0
        Dim oFont As cFontFamily = Nothing
        Dim iListItemIndex As Integer = -1

        'find out the number of fonts that need to be uninstalled
        For Each lvitem As ListViewItem In Me.lvFonts.Items
            lvitem.EnsureVisible()
            iListItemIndex = CType(lvitem.Tag, Integer)
            oFont = pFonts(iListItemIndex)

            If oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed Then
                iFontCount += 1
            End If
        Next
        Return iFontCount
    End Function

    ''' <summary>
    ''' The accept button is removed so that Enter during the new folder's in-place rename commits
    ''' the name. AfterLabelEdit restores it, and on failure it is restored here before the error is
    ''' shown.
    ''' </summary>
    Private Sub cmdNewFolder_Click(sender As Object, e As EventArgs) Handles cmdNewFolder.Click
        Try
            Me.AcceptButton = Nothing

            Me.lvFolder.CreateNewFolder(True)
        Catch ex As Exception
            Me.AcceptButton = Me.cmdOK
            cTaskDialog.MessageBox(oGlobal.appName, _
                    "Unable to create the new folder.", ex.Message, _
                        "", "", "", _
                     eTaskDialogButtons.OK, eSysIcons.Error, eSysIcons.Information)
        End Try

    End Sub

#End Region

End Class
End Namespace
