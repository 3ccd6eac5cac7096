' A wizard dialog lists the fonts queued for installation and lets the user pick where their files
' go: copied to the Windows Fonts folder, copied to another folder, or left in place. The caller
' fills pFontsToInstall and sets pHostForm, pFontFileSourceName and pFontFileSource before showing
' the form. Load then builds one list row per font, with the row's Tag holding its index in that
' list. Every change of target runs SetRadioUI, SetLinkLabel and SetRegistryEntries, which refresh
' the folder button, the summary link and the per-font registry preview. OK checks the target for
' files that would be overwritten, installs, saves the options and closes, fading out if the user
' has fade-out turned on.
Imports System.IO
Imports PSTaskDialog

Namespace WelteRia
''' <summary>
''' Dialog for installing a set of cFontFamily entries, built on the shared wizard template that
''' supplies the fade timer, _FadeDirection and _DialogResult.
''' </summary>
Public Class frmInstallFonts
    Inherits frmWizardTemplate

    ''' <summary>
    ''' Form the dialog is centred over when it loads.
    ''' </summary>
    Private _HostForm As frmMain
    Private _HostListView As ListView
    Private _HostFontFamilyCollection As cFontFamilyCollection
    ''' <summary>
    ''' Fonts to install, each a cFontFamily. The Tag of each list row indexes into this list, so it
    ''' must not be reordered while the dialog is open.
    ''' </summary>
    Private _FontsToInstall As ArrayList
    Private WithEvents _EnumFonts As cEnumFonts
    ''' <summary>
    ''' Backing field for nScreenMode, which also switches the progress and summary controls when
    ''' set.
    ''' </summary>
    Private _ScreenMode As ScreenMode
    Private _FontFileSource As FontFileSource
    ''' <summary>
    ''' Group name shown in titles and the summary link when the source is a font group.
    ''' </summary>
    Private _FontFileSourceName As String
    Private _SourceFolderName As String
    Private _SourceIsRemovableDrive As Boolean

    ''' <summary>
    ''' Values are SubItems indexes. Index 0 is the item text (the font name), so RegistryEntry = 3
    ''' is the fourth column, matching the three subitems Load adds.
    ''' </summary>
    Private Enum ListviewColumns
        Fontfile = 1
        Filesize = 2
        RegistryEntry = 3
    End Enum
    Private Enum ScreenMode
        Idle = 1
        InstallingFonts = 2
        DoneInstallingFonts = 3
    End Enum
    ''' <summary>
    ''' Fields are set before InitializeComponent so property setters and handlers fired during
    ''' designer setup find an empty list rather than Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Initialize to Nothing in classic VBScript manner
        _HostFontFamilyCollection = Nothing
        _FontsToInstall = New ArrayList
        _FontFileSourceName = ""
        _SourceFolderName = ""
        _SourceIsRemovableDrive = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' F1 or the help button opens this dialog's topic in the application help file.
    ''' </summary>
    Private Sub frmInstallFonts_HelpRequested(ByVal sender As Object, _
    ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
    Handles Me.HelpRequested
        Const FormHelpTopic As String = "ref_managefonts_install.html"

        Help.ShowHelp(Nothing, oGlobal.appHelpFile, FormHelpTopic)
    End Sub
    ''' <summary>
    ''' Restoring settings can check a radio button, which fires its CheckedChanged handler. Those
    ''' handlers read pFontsToInstall, so the caller must assign it before the form loads.
    ''' </summary>
    Private Sub frmInstallFonts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sItemText As String
        Dim nItemCount As Integer
        Dim uFontFamily As cFontFamily
        Dim ItemColl() As ListViewItem
        Dim nIndex As Integer
        Dim li As ListViewItem
        Dim sFontsToInstallHeaderFormat As String = "Fonts to Install ({0})"

        nItemCount = 0

        SetFontInstallDialogIcons(Me)

        ' A selected font or fonts (like from the CA) must have the screenmode set prior to this operation
        ' in order for the right hand form info to be properly laid out
        Me.nScreenMode = ScreenMode.Idle

        ' RestoreSettings runs before the rows exist, so the registry preview it triggers through
        ' the radio handlers has nothing to fill. SetRegistryEntries is called again at the end of
        ' Load for that reason.
        RestoreSettings()
        CenterFormToParent(_HostForm, Me)
        ' The array is sized to the list count. With three fonts this is ReDim ItemColl(2), giving
        ' slots 0 to 2; with none it is ReDim ItemColl(-1), an empty array.
        nItemCount = Me.pFontsToInstall.Count - 1
        ReDim ItemColl(nItemCount)

        lvFonts.SmallImageList = GetSmallImageList()

        For nIndex = 0 To Me.pFontsToInstall.Count - 1
            uFontFamily = CType(Me.pFontsToInstall(nIndex), cFontFamily)
            li = New ListViewItem
            li.Text = uFontFamily.sFullName
            li.SubItems.Add(uFontFamily.sFontFile.ToLower)
            li.SubItems.Add(uFontFamily.sFontFileSize)
            li.SubItems.Add("")
            li.ImageIndex = uFontFamily.nIcon
            ' The list index stored here is how SetRegistryEntries and CheckForExistingFiles map a
            ' row back to its cFontFamily, even if the list view is re-sorted.
            li.Tag = nIndex

            ' Rows are gathered first and added with one AddRange call, rather than one Add per
            ' font.
            ItemColl(nIndex) = li
        Next nIndex

        lvFonts.Items.AddRange(ItemColl)

        'Show the number of Fonts in the fonts to be installed collection
        Me.TabPage1.Text = String.Format(sFontsToInstallHeaderFormat, Me.pFontsToInstall.Count)

        ' Assigning the property to itself reruns its setter now that pFontFileSourceName is
        ' known. That rebuilds the window title, the heading text and the group-mode layout with
        ' the group name filled in.
        Me.pFontFileSource = Me.pFontFileSource

        SetLinkLabel()
        SetRegistryEntries()

    End Sub

    Private Sub frmInstallFonts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveSettings()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim nResult As Integer

        ' Switches to the first tab so the font list is visible behind the overwrite prompt.
        Me.tab.SelectedIndex = 0

        ' Returns No only if the user declines to overwrite. When there is nothing to ask, it
        ' returns -1, which is not No, so the install goes ahead.
        nResult = CheckForExistingFiles()

        If nResult = DialogResult.No Then Exit Sub

        InstallFonts()

        SaveSettings()

        ' With fade-out on, the result is stored and the timer closes the form when opacity
        ' reaches 0. Otherwise assigning DialogResult closes the modal dialog at once.
        _DialogResult = DialogResult.OK
        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) Then
            _FadeDirection = FadeDirection.FadeOut
            tmrFade.Enabled = True
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        _DialogResult = DialogResult.Cancel
        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) Then
            _FadeDirection = FadeDirection.FadeOut
            tmrFade.Enabled = True
        Else
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Each tick moves opacity by 0.1, so a full fade takes about ten ticks. At 0 during a
    ''' fade-out, the stored _DialogResult is assigned, which closes the form.
    ''' </summary>
    Private Sub tmrFade_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrFade.Tick
        Select Case _FadeDirection
            Case FadeDirection.FadeIn
                Opacity = Opacity + 0.1
                If Opacity = 1 Then tmrFade.Enabled = False
            Case FadeDirection.FadeOut
                Opacity = Opacity - 0.1
                If Opacity = 0 Then DialogResult = _DialogResult
        End Select
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both the radio being cleared and the one being set, so one switch
    ''' of target runs this refresh sequence twice. All three radio handlers run the same sequence.
    ''' </summary>
    Private Sub rdoFontFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoFontFolder.CheckedChanged
        Dim bChecked As Boolean
        bChecked = Me.rdoFontFolder.Checked

        SetRadioUI()
        SetLinkLabel()
        SetRegistryEntries()

    End Sub

    Private Sub rdoFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoFolder.CheckedChanged
        Dim bChecked As Boolean
        bChecked = rdoFolder.Checked

        SetRadioUI()
        SetLinkLabel()
        SetRegistryEntries()


    End Sub

    Private Sub rdoLeave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoLeave.CheckedChanged
        Dim bChecked As Boolean
        bChecked = rdoLeave.Checked

        SetRadioUI()
        SetLinkLabel()
        SetRegistryEntries()

    End Sub

    Private Sub lnkOptions_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOptions.LinkClicked
        Dim sText As String
        Dim sTextLower As String

        ' LinkData is the "Change Options" phrase that SetLinkLabel attaches to the link. It is
        ' compared in lower case, and selecting tab 1 opens the Options tab.
        sText = CStr(e.Link.LinkData)
        sTextLower = sText.ToLower
        Select Case sTextLower
            Case "change options"
                Me.tab.SelectedIndex = 1
        End Select
    End Sub
    Private Sub cmdPickFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPickFolder.Click

        Dim sInitialPath As String
        Dim DialogResult As DialogResult
        Dim FolderDialog As New FolderBrowserDialog


        sInitialPath = Me.txtFontFolder.Text
        ' The browser opens at the folder already typed. Only an OK result replaces the text, so
        ' cancelling keeps the old path.
        FolderDialog.SelectedPath = sInitialPath
        FolderDialog.ShowNewFolderButton = True
        FolderDialog.Description = "Select a folder"
        DialogResult = FolderDialog.ShowDialog

        If DialogResult = DialogResult.OK Then
            Me.txtFontFolder.Text = FolderDialog.SelectedPath
        End If

        ' Revalidates the chosen folder, so OK is enabled or disabled and the summary text changes
        ' to match.
        SetLinkLabel()
        FolderDialog.Dispose()

    End Sub
    Private Sub SaveSettings()

        ' Options are saved on OK and again on close, so the choices are kept even when the dialog
        ' is cancelled.
        Dim oS As Settings = oGlobal.Settings

        SettingsUtility.SaveWindowLocation(Me, SettingKey.FontInstallWindowPlacement)

        oS.SetValue(SettingKey.FontInstallTargetFolderPath, Me.txtFontFolder.Text)

        ' Select Case True idiom: the first Case whose Checked value equals True is taken, so the
        ' checked radio decides which option number is stored.
        Const [nothing] As Boolean = True
        Select Case [nothing]
            Case Me.rdoFontFolder.Checked
                ' Val turns the enum into its numeric value, and RestoreSettings reads it back
                ' with GetInt.
                oS.SetValue(SettingKey.FontInstallTargetFolder, Val(FontInstallTargetOption.nSystemFolder))
            Case Me.rdoFolder.Checked
                oS.SetValue(SettingKey.FontInstallTargetFolder, Val(FontInstallTargetOption.nOtherFolder))
            Case Me.rdoLeave.Checked
                oS.SetValue(SettingKey.FontInstallTargetFolder, Val(FontInstallTargetOption.nLeaveInPlace))
        End Select

        oS.SetValue(SettingKey.FontInstallCreateLog, Me.chkCreateLog.Checked)
        oS.SetValue(SettingKey.FontInstallShowLog, Me.chkShowLog.Checked)

    End Sub
    Private Sub RestoreSettings()

        Dim oS As Settings = oGlobal.Settings
        ' A stored number that matches none of the three options leaves the radio buttons as the
        ' designer set them.
        Dim nFolder As FontInstallTargetOption = CType(oS.GetInt(SettingKey.FontInstallTargetFolder), FontInstallTargetOption)
        Dim sFolder As String = oS.GetString(SettingKey.FontInstallTargetFolderPath)
        ' Defaults when nothing is stored yet: create the log, but don't show it.
        Dim bCreateLog As Boolean = oS.GetBool(SettingKey.FontInstallCreateLog, True)
        Dim bShowLog As Boolean = oS.GetBool(SettingKey.FontInstallShowLog, False)

        SettingsUtility.RestoreWindowLocation(Me, SettingKey.FontInstallWindowPlacement)

        Me.txtWindowsFontFolder.Text = oGlobal.SystemFontFolder
        Me.txtFontFolder.Text = sFolder

        Select Case nFolder
            Case FontInstallTargetOption.nSystemFolder
                ' Setting Checked fires the radio's CheckedChanged handler, which refreshes the
                ' folder button, the summary link and the registry preview.
                Me.rdoFontFolder.Checked = True
            Case FontInstallTargetOption.nOtherFolder
                Me.rdoFolder.Checked = True
            Case FontInstallTargetOption.nLeaveInPlace
                Me.rdoLeave.Checked = True
        End Select

        Me.chkCreateLog.Checked = bCreateLog
        Me.chkShowLog.Checked = bShowLog

    End Sub
    ''' <summary>
    ''' Builds the summary sentence for the chosen target, makes its "Change Options" phrase a link,
    ''' picks the target icon, and enables OK only when the target can be used.
    ''' </summary>
    Private Sub SetLinkLabel()

        Const [nothing] As Boolean = True

        Dim nLength As Integer
        Dim sFolder As String = ""
        Dim sWhere As String = ""
        Dim bEnableOK As Boolean = False
        Dim uLA As LinkArea
        Dim nCount As Integer
        Dim bSmallIcon As Boolean


        Dim sFolderName As String
        Dim sText As String = ""
        Dim bValid As Boolean = True

        nCount = Me.pFontsToInstall.Count

        ' Icon style setting 2 selects the yellowalert32 warning image. Any other value selects
        ' xpyellowalert32.
        If oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2 Then
            bSmallIcon = True
        Else
            bSmallIcon = False
        End If

        Me.lnkOptions.Links.Clear()
        Me.lnkOptions.ForeColor = Color.Black

        Select Case [nothing]
            Case Me.rdoFontFolder.Checked
                Select Case Me.pFontFileSource
                    Case FontFileSource.NotSpecified
                        ' The plural "s" is added only when there is more than one file. For 3
                        ' fonts this gives "3 font files will be copied…"; for 1 or 0 fonts it
                        ' gives "font file".
                        sFolder = CStr(nCount) & " font file" & IIf(nCount > 1, "s", "") & " will be copied to the Windows Fonts folder and installed. Change Options."
                    Case FontFileSource.FontGroup
                        sFolder = CStr(nCount) & " font file" & IIf(nCount > 1, "s", "") & " from the Font Group """ & Me.pFontFileSourceName & """ will be copied to the Windows Fonts folder and installed. Change Options."
                End Select
                Me.picTargetIcon.Image = Me.picFontsFolder.Image
                bEnableOK = True


            Case Me.rdoFolder.Checked
                sFolder = Me.txtFontFolder.Text
                ' Another folder is usable only if its path is non-empty and exists. Otherwise the
                ' text explains which case applies, the icon shows a warning, and OK stays
                ' disabled.
                bValid = ValidateFolder(sFolder)
                If bValid = True Then
                    sFolder = CStr(nCount) & " font file" & IIf(nCount > 1, "s", "") & " will be copied to the folder selected on the Options tab and installed. Change Options."
                    Me.picTargetIcon.Image = Me.picFolder.Image
                    bEnableOK = True
                Else
                    Const yes As Boolean = True
                    Select Case yes
                        Case sFolder.Length = 0
                            sFolder = "Cannot install fonts. The target folder has not been specified. Change Options."
                        Case Else
                            sFolder = "Cannot install fonts. The target folder does not exist. Change Options."
                    End Select
                    ' Exclamation symbol for Folder
                    Me.picTargetIcon.Image = CType(IIf(bSmallIcon, My.Resources.yellowalert32, My.Resources.xpyellowalert32), System.Drawing.Image)
                End If

            Case Me.rdoLeave.Checked
                ' Leave in place words the singular case by hand ("its current folder") instead of
                ' using the IIf plural pattern.
                If nCount = 1 Then
                    sFolder = "1 font file will be left in its current folder and installed. Change Options."
                Else
                    sFolder = CStr(nCount) & " font files will be left in their current folder and installed. Change Options."
                End If

                Me.picTargetIcon.Image = Me.picLeave.Image
                bEnableOK = True


        End Select

        Me.lnkOptions.Text = sFolder
        Me.lnkOptions.Links.Clear()
        ' Every summary ends with "Change Options". The link covers that phrase, found by IndexOf,
        ' and carries it as LinkData for lnkOptions_LinkClicked.
        Me.lnkOptions.Links.Add(sFolder.IndexOf("Change Options"), "Change Options".Length, "Change Options")
        uLA = New LinkArea(sFolder.IndexOf("Change Options"), "Change Options".Length)

        ' Red text marks a target that can't be used, the same case that leaves OK disabled.
        If bEnableOK = False Then
            Me.lnkOptions.ForeColor = Color.Red
        Else
            Me.lnkOptions.ForeColor = Color.Black
        End If

        Me.cmdOK.Enabled = bEnableOK

    End Sub
    ''' <summary>
    ''' An empty path is rejected without touching the file system. Any other path is valid only if
    ''' Directory.Exists finds it.
    ''' </summary>
    Private Function ValidateFolder(ByVal pPath As String) As Boolean

        Dim bIsValid As Boolean = True

        If pPath.Length = 0 Then
            bIsValid = False
        Else
            bIsValid = System.IO.Directory.Exists(pPath)
        End If

        Return bIsValid

    End Function

    ''' <summary>
    ''' The folder picker button is enabled only for the "other folder" option, the only target that
    ''' uses txtFontFolder.
    ''' </summary>
    Private Sub SetRadioUI()

        Const IsChecked As Boolean = True

        Select Case IsChecked
            Case Me.rdoFontFolder.Checked
                Me.cmdPickFolder.Enabled = False
            Case Me.rdoFolder.Checked
                Me.cmdPickFolder.Enabled = True
            Case Me.rdoLeave.Checked
                Me.cmdPickFolder.Enabled = False
        End Select

    End Sub
    ''' <summary>
    ''' Counts how many font file names already exist in the destination folder and asks once before
    ''' overwriting them all. It returns -1 when no prompt is needed, otherwise the Yes or No the
    ''' user picked.
    ''' </summary>
    Private Function CheckForExistingFiles() As DialogResult

        Dim sMessageText As String
        Dim uFontFamily As cFontFamily
        Dim nNumExisting As Integer = 0
        Dim nIndex As Integer
        Dim sFolder As String
        Dim sSystem As String
        Dim sCommon As String = ""
        Dim sClickYes As String = ""
        Dim sDestination As String = ""
        Dim sFontFilename As String = ""
        Dim uLI As ListViewItem

        sFolder = Me.txtFontFolder.Text
        sSystem = oGlobal.SystemFontFolder
        sMessageText = ""

        With Me.lvFonts
            Const None As Boolean = True

            ' Leave the font files where they are - users isn't copying files - just registering them.
            ' Therefore we don't need to check for existing files and copy them!
            Select Case None
                ' Leave in place copies nothing, so no collision is possible and -1 is returned
                ' without prompting.
                Case Me.rdoLeave.Checked

                    Return CType(-1, DialogResult)

            End Select

            For Each uLI In .Items
                nIndex = CInt(uLI.Tag)
                uFontFamily = CType(Me.pFontsToInstall(nIndex), cFontFamily)
                ' Only the file name is kept; the destination is the target folder joined with
                ' that name. For example, C:\src\a.ttf going to D:\fonts is checked as
                ' D:\fonts\a.ttf.
                sFontFilename = Path.GetFileName(uFontFamily.sFontFile)

                Select Case True
                    Case Me.rdoFontFolder.Checked
                        sDestination = Path.Combine(sSystem, sFontFilename)

                    Case Me.rdoFolder.Checked
                        sDestination = Path.Combine(sFolder, sFontFilename)
                End Select

                ' sDestination keeps the last row's path after the loop. The message below takes
                ' its folder from it, which is the same for every row.
                If File.Exists(sDestination) Then nNumExisting = nNumExisting + 1

            Next uLI

            Select Case nNumExisting
                Case 0
                    ' There were no collisions in the target folder

                    Return CType(-1, DialogResult)

                Case 1
                    sClickYes = "Do you want to overwrite the existing file?"
                    sMessageText = CStr(nNumExisting) & " font file already exists in " & Path.GetDirectoryName(sDestination) & "." & vbCrLf & vbCrLf
                    sMessageText &= "Click Yes to overwrite the existing file."

                Case Is > 1
                    sClickYes = "Do you want to overwrite the existing files?"
                    sMessageText = CStr(nNumExisting) & " font files already exist in " & Path.GetDirectoryName(sDestination) & "." & vbCrLf & vbCrLf
                    sMessageText &= "Click Yes to overwrite the existing files."
            End Select

        End With

        Dim nResult As DialogResult

        ' Emulation mode makes the PSTaskDialog library draw its own task dialog, and no
        ' tool-window style is used on XP. The Yes/No result is returned unchanged.
        PSTaskDialog.cTaskDialog.ForceEmulationMode = True
        PSTaskDialog.cTaskDialog.UseToolWindowOnXP = False

        nResult = PSTaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sClickYes, sMessageText, "", _
                                     "", "", eTaskDialogButtons.YesNo, _
                                     eSysIcons.Question, eSysIcons.Information)

        Return nResult

    End Function

    ''' <summary>
    ''' Write or update font names in 'Registry Entry' column of the Font listview
    ''' GUI -- presentation layer -- using information from data layer (collection).
    ''' </summary>
    ''' <remarks>This UI code runs whenever the radio option buttons to what to do
    ''' with fonts being installed is changed.</remarks>
    Public Sub SetRegistryEntries()

        Const thing As Boolean = True

        Dim nFont As Integer
        Dim uFontFamily As cFontFamily
        Dim sFullIniEntry As String = ""
        Dim sTrueTypeFilename As String = ""
        Dim sKey As String = ""
        Dim sFontFile As String = ""
        Dim sMetricFile As String = ""
        Dim sFontFolder As String = ""
        Dim nInstallLocation As FontInstallTargetOption
        Dim lvif As ListViewItem

        Select Case thing
            Case Me.rdoFontFolder.Checked
                nInstallLocation = FontInstallTargetOption.nSystemFolder
            Case Me.rdoFolder.Checked
                nInstallLocation = FontInstallTargetOption.nOtherFolder
                sFontFolder = Me.txtFontFolder.Text
            Case Me.rdoLeave.Checked
                nInstallLocation = FontInstallTargetOption.nLeaveInPlace
        End Select

        For Each lvif In Me.lvFonts.Items
            With Me.lvFonts

                'Get the font info from the data layer.
                nFont = CInt(lvif.Tag)
                uFontFamily = CType(Me.pFontsToInstall(nFont), cFontFamily)

                sFontFile = uFontFamily.sFontFile
                sMetricFile = uFontFamily.sMetricFile

                'Get the INI (registry) entry for this font type.
                'Set the Font Filename or Metricfilename field
                Select Case uFontFamily.nFontType
                    Case FontType.TrueType, FontType.Type1, FontType.OpenType
                        sKey = uFontFamily.sIniEntry
                        ' Fonts Folder target: file name only. Other folder: a full path in that
                        ' folder. Leave in place: the font's original path. For example,
                        ' C:\src\a.ttf with target D:\fonts becomes "key=D:\fonts\a.ttf".
                        Select Case nInstallLocation
                            Case FontInstallTargetOption.nSystemFolder
                                sTrueTypeFilename = Path.GetFileName(sFontFile)
                            Case FontInstallTargetOption.nOtherFolder
                                sTrueTypeFilename = Path.Combine(sFontFolder, Path.GetFileName(sFontFile))
                            Case FontInstallTargetOption.nLeaveInPlace
                                sTrueTypeFilename = sFontFile
                        End Select

                        sFullIniEntry = sKey & "=" & sTrueTypeFilename

                    Case FontType.Composite
                        'Composite fonts also have a "Metric Filename" to supply as well
                        sKey = uFontFamily.sIniEntry
                        Select Case nInstallLocation
                            Case FontInstallTargetOption.nSystemFolder
                                sFontFile = Path.GetFileName(sFontFile)
                                sMetricFile = Path.GetFileName(sMetricFile)
                            Case FontInstallTargetOption.nOtherFolder
                                sFontFile = Path.Combine(sFontFolder, Path.GetFileName(sFontFile))
                                sMetricFile = Path.Combine(sFontFolder, Path.GetFileName(sMetricFile))
                            Case FontInstallTargetOption.nLeaveInPlace
                                sFontFile = sFontFile
                                sMetricFile = sMetricFile
                        End Select

                        ' Metric file first, then font file, separated by a single space. For
                        ' example, with the Fonts Folder target, C:\src\b.pfm and C:\src\b.pfb
                        ' give "key=b.pfm b.pfb".
                        sFullIniEntry = sKey & "=" & sMetricFile & " " & sFontFile
                End Select

                ' Write the INI entry into the RegistryEntry column on the UI.
                lvif.SubItems(ListviewColumns.RegistryEntry).Text = sFullIniEntry
            End With

        Next

    End Sub

    Public Property pFontFileSourceName() As String
        Get
            Return Me._FontFileSourceName

        End Get
        Set(ByVal Value As String)
            Me._FontFileSourceName = Value

        End Set
    End Property
    ''' <summary>
    ''' Setting True forces the Fonts Folder target, refreshes the dependent controls and disables
    ''' the leave-in-place option. Setting False changes only the stored flag and does not re-enable
    ''' that option.
    ''' </summary>
    Public Property pSourceIsRemovableDrive() As Boolean
        Get
            Return Me._SourceIsRemovableDrive

        End Get
        Set(ByVal Value As Boolean)
            Me._SourceIsRemovableDrive = Value
            If Value = True Then
                'Force Installing folder to be Fonts Folder
                'And disable the leave in place option
                Me.rdoFontFolder.Checked = True
                Me.SetRadioUI()
                Me.SetLinkLabel()
                Me.SetRegistryEntries()

                Me.rdoLeave.Enabled = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' The setter also rewrites the window title and heading. For a font group it reads
    ''' pFontFileSourceName, so the name must be set first or the text shows an empty name. Load
    ''' reassigns this property to cover that case.
    ''' </summary>
    Public Property pFontFileSource() As FontFileSource
        Get
            Return Me._FontFileSource

        End Get
        Set(ByVal Value As FontFileSource)
            Me._FontFileSource = Value

            Select Case Value
                Case FontFileSource.NotSpecified
                    Me.Text = "Install Fonts"
                    Me.lblTitle.Text = "Install Fonts"
                    Me.lblText.Text = "The fonts listed below will be installed. " & _
                                            "Use the Options tab to change advanced settings."


                Case FontFileSource.FontGroup

                    'Force Installing option to be Fonts Folder
                    Me.rdoFontFolder.Checked = True
                    Me.grpFontFiles.Visible = False
                    'Move log file group to top left of tab
                    Me.grpLog.Anchor = AnchorStyles.None
                    Me.grpLog.Top = 6
                    Me.grpLog.Left = 6
                    Me.grpLog.Anchor = (AnchorStyles.Top Or AnchorStyles.Left)

                    Me.Text = "Install Font Group"
                    Me.lblTitle.Text = "Install Font Group"
                    Me.lblText.Text = _
                    "The fonts listed below, from the """ & Me.pFontFileSourceName & """ Font Group, will be installed. " & _
                            "Use the Options tab to change advanced settings."
            End Select
        End Set
    End Property

    Public Property pHostForm() As frmMain
        Get
            Return Me._HostForm

        End Get
        Set(ByVal Value As frmMain)
            Me._HostForm = Value

        End Set
    End Property

    Public Property pEnumFonts() As cEnumFonts
        Get
            Return Me._EnumFonts

        End Get
        Set(ByVal Value As cEnumFonts)
            Me._EnumFonts = Value

        End Set
    End Property
    Public Property pFontsToInstall() As ArrayList
        Get
            Return _FontsToInstall

        End Get
        Set(ByVal Value As ArrayList)
            _FontsToInstall = Value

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
    Public Property pHostFontFamilyCollection() As cFontFamilyCollection
        Get
            Return _HostFontFamilyCollection

        End Get
        Set(ByVal Value As cFontFamilyCollection)
            _HostFontFamilyCollection = Value

        End Set
    End Property
    ''' <summary>
    ''' Switches the right-hand area between the summary link (Idle), a wait cursor with label and
    ''' progress bar (InstallingFonts), and the label alone (DoneInstallingFonts).
    ''' </summary>
    Private Property nScreenMode() As ScreenMode
        Get
            Return Me._ScreenMode

        End Get
        Set(ByVal Value As ScreenMode)
            Me._ScreenMode = Value
            Select Case Value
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

            ' Forces an immediate repaint, so the new state shows even if the UI thread stays busy
            ' right after the mode changes.
            Me.lblInstallingFonts.Refresh()
            Me.Refresh()

        End Set
    End Property


End Class
End Namespace
