' Displays a shell folder tree beside a list of font files, with a property grid for the font
' picked in the list. Choosing a file-system folder in the tree stores the item in LastSelectedCSI
' and calls ReadFontFolder(path). The FontReadStart, FontRead and FontReadEnd handlers of
' _EnumFontFolder then drive the progress form and add one list row per font, whose Tag is that
' font's index in _EnumFontFolder.FontList. Every later lookup goes from a row's Tag back into
' FontList. Selecting a row removes the private font resource of the previous _SelectedFont before
' adding the new one, so at most one font is loaded this way at a time.
Imports PSTaskDialog

Namespace WelteRia

Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

#Region "Constructors"

    ''' <summary>
    ''' Runs once when the control loads: it wires the property grid, the image lists and the file
    ''' filters before any folder is read.
    ''' </summary>
    Private Sub ctlFontFiles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CType throws when the host form is not a frmMain; the error is swallowed and _ParentForm
        ' stays unset.
        Try
            _ParentForm = CType(FindForm(), frmMain)
        Catch ex As Exception
            'do nothing
        End Try

        ' The panel object must exist before it becomes the grid's SelectedObject; later
        ' selections only change its properties and refresh the grid.
        _FontInfoPanel = New cFontInfoPanel
        Select Case _Mode
            Case FontListSelection.FontGroups
                RaiseEvent eControlLoading("Loading Font Groups interface")
            Case FontListSelection.FontFolder
                RaiseEvent eControlLoading("Loading Font Files interface")
        End Select
        PropertyGrid.CommandsVisibleIfAvailable = True
        PropertyGrid.SelectedObject = _FontInfoPanel
        lvFonts.SmallImageList = modImageList.GetSmallImageList
        lvFonts.LargeImageList = modImageList.GetLargeImageList

        SetUpRoot()
        SetUpMenus()
        ' These patterns limit what aDir collects while walking directories to TrueType, OpenType
        ' and printer metric files.
        With aDir.Extensions
            .Add("*.ttf")
            .Add("*.otf")
            .Add("*.pfm")
        End With
    End Sub

    Private Sub ctlFontFiles_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' Saved layout is restored the first time the control becomes visible, because _SplittersSet
    ''' latches after one restore. The status bar is refreshed on every show.
    ''' </summary>
    Private Sub ctlFontFiles_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        ' The designer also raises VisibleChanged, and there neither the settings nor the host
        ' form are available.
        If IsDevEnv() = True Then
            Exit Sub
        End If

        If Me.Visible = True And _SplittersSet = False Then
            mRestoreSettings()
            _SplittersSet = True
        End If

        If Me.Visible = True Then
            UpdateStatusBar()
        End If
    End Sub

#End Region

#Region "Interface"

    ''' <summary>
    ''' Re-reads the folder of the tree item chosen last. This needs a prior tree selection to have
    ''' set LastSelectedCSI, and virtual shell items are ignored.
    ''' </summary>
    Public Sub ReadFontFolder()
        Dim sPath As String = LastSelectedCSI.Path

        If LastSelectedCSI.IsFileSystem = True Then ReadFontFolder(sPath)
    End Sub

    ''' <summary>
    ''' Only sets the flag. aDir_DirectoryChange passes it on to aDir at the next directory
    ''' callback.
    ''' </summary>
    Public Sub CancelRead()
        bCancelRead = True
    End Sub

#Region "lvFonts Controls"
    ''' <summary>
    ''' Renames a font's file, and its metric file if it has one, to the label typed by the user.
    ''' Validation messages are checked in a fixed order: the blank checks always run, the character
    ''' and extension checks only apply if no message is set yet, and the exists check overrides any
    ''' earlier message. For example, typing "abc.otf" on a .ttf font fails the extension check. The
    ''' row text is always restored at the end, because it shows the font's full name, not its file
    ''' name.
    ''' </summary>
    Private Sub lvFonts_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvFonts.AfterLabelEdit

        Dim bShowFullPath As Boolean = CBool(oGlobal.Settings.GetBool(SettingKey.ShowFullPath))
        Dim nIndex As Integer
        Dim oRet As DialogResult
        Dim oFF As cFontFamily
        Dim oException As frmException

        Dim LI As ListViewItem = lvFonts.Items(e.Item)
        nIndex = CInt(LI.Tag)  'grab this before readfontfolder is called and silently changes the tags

        Dim sNewFile As String = e.Label
        Dim sExt As String = System.IO.Path.GetExtension(sNewFile)
        Dim sFile As String = System.IO.Path.GetFileNameWithoutExtension(sNewFile)
        Dim sErrorTitle As String = ""
        Dim sErrorMessage As String = ""
        Dim sOldMetricFile As String = ""
        Dim sOldMetricExt As String = ""
        Dim sOldFontFile As String = ""
        Dim sOldFontFileName As String = ""
        Dim sOldFontFileExt As String = ""
        Dim sNewFullName As String = ""
        Dim sNewMetricName As String = ""
        Dim bHasErrors As Boolean = False
        Dim sErrMsg As String = ""
        Dim sStackTrace As String = ""
        Dim strFullName As String

        oFF = _EnumFontFolder.FontList(nIndex)
        strFullName = oFF.sFullName

        ' e.Label is Nothing when the user cancels the edit or leaves the text unchanged.
        If e.Label = Nothing Then
            e.CancelEdit = True
            LI.Text = strFullName
            oFF = Nothing
            Exit Sub
        End If

        With oFF
            sOldFontFile = .sFontFile
            sNewFullName = .sFullName
            sOldMetricFile = .sMetricFile
            sOldMetricExt = System.IO.Path.GetExtension(sOldMetricFile)
            sOldFontFileName = .sFontFile
            sOldFontFileExt = System.IO.Path.GetExtension(sOldFontFileName)
        End With

        If sNewFile.Length = 0 Then
            sErrorTitle = "Please provide a proper filename for this font."
            sErrorMessage = "A filename cannot be blank."
        End If

        If sFile.Length = 0 Then
            sErrorTitle = "Please provide a proper filename for this font."
            sErrorMessage = "The filename, without the extension, cannot be blank."
        End If


        If IsValidFileName(sNewFile) = False And sErrorMessage.Length = 0 Then
            sErrorTitle = "Please provide a proper filename for this font."
            sErrorMessage = "A filename cannot include the following characters: \/:*?""<>|."
        End If

        If sExt.ToLower <> sOldFontFileExt.ToLower And sErrorMessage.Length = 0 Then
            sErrorTitle = "Please provide a proper filename for this font."
            sErrorMessage = "The new file name needs to have a " & sOldFontFileExt & " extension."
        End If

        'find out if the file already exists
        Dim sNewFont As String = System.IO.Path.Combine(_CurrentPath, sNewFile)
        ' The target folder is that of the existing font file. _CurrentPath is only used when the
        ' entry has no font file path.
        If sOldFontFile.Length > 0 Then sNewFont = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sOldFontFile), sNewFile)
        If IO.File.Exists(sNewFont) = True Then
            sErrorTitle = "File already exists."
            sErrorMessage = "The file " & sNewFile & " already exists." & ControlChars.CrLf & ControlChars.CrLf & "Please provide a different filename."
        End If

        If sErrorMessage.Length = 0 Then
            ' Releases the privately added resource of the selected font before any file on disk
            ' is renamed.
            UninstallCurrentFont()

            'first change the font name
            If sOldFontFile.Length > 0 Then
                sNewFont = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sOldFontFile), sNewFile)
                Try
                    My.Computer.FileSystem.RenameFile(sOldFontFile, IO.Path.GetFileName(sNewFont))
                Catch ex As Exception
                    sErrorTitle = "Error renaming the font file!"
                    sErrorMessage = "There was an error renaming the font file." & ControlChars.CrLf & ControlChars.CrLf & "from " & sOldFontFile & ControlChars.CrLf & "to " & sNewFont
                    bHasErrors = True
                    sStackTrace = ex.StackTrace
                    sErrMsg = ex.Message
                End Try

            End If

            'Metric file now
            If sOldMetricFile.Length > 0 And bHasErrors = False Then
                ' The metric file keeps its own extension but takes the font's new base name. For
                ' example, "C:\F\abc.pfm" with the new font "C:\F\xyz.pfb" becomes "C:\F\xyz.pfm".
                ' When there is no metric file, sNewMetricName stays "" and is stored as such
                ' below.
                sNewMetricName = System.IO.Path.ChangeExtension(sNewFont, sOldMetricExt)
                Try
                    My.Computer.FileSystem.RenameFile(sOldMetricFile, IO.Path.GetFileName(sNewMetricName))
                Catch ex As Exception
                    sErrorTitle = "Error renaming the font metric file!"
                    sErrorMessage = "There was an error renaming the metric file." & ControlChars.CrLf & ControlChars.CrLf & "from " & sOldMetricFile & ControlChars.CrLf & "to " & sNewMetricName
                    bHasErrors = True
                    sStackTrace = ex.StackTrace
                    sErrMsg = ex.Message
                End Try
            End If

        End If

        ' Validation failures get a simple information box. Exceptions from the rename get the
        ' modal exception form with the message and stack trace.
        Select Case True
            Case Is = (sErrorMessage.Length > 0 And bHasErrors = False)
                cTaskDialog.ForceEmulationMode = True
                cTaskDialog.UseToolWindowOnXP = False
                oRet = cTaskDialog.MessageBox(oGlobal.appName, sErrorTitle, sErrorMessage, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)

            Case Is = (sErrorMessage.Length > 0 And bHasErrors = True) 'modal error form
                oException = New frmException(sErrorTitle, sErrorMessage, "lvFonts.AfterLabelEdit()", sErrMsg, sStackTrace)
                oException.ShowDialog()
                oException = Nothing

        End Select

        ' On success, the FontList entry, the row's file and metric columns (subitems 2 and 4),
        ' the property panel and any FontSelectionChanged listeners are all brought in line with
        ' the new paths.
        If bHasErrors = False And sErrorMessage.Length = 0 Then

            _EnumFontFolder.FontList(nIndex).sFontFile = sNewFont
            _EnumFontFolder.FontList(nIndex).sMetricFile = sNewMetricName
            If bShowFullPath = True Then
                LI.SubItems(2).Text = sNewFont
                LI.SubItems(4).Text = sNewMetricName
            Else
                LI.SubItems(2).Text = System.IO.Path.GetFileName(sNewFont)
                LI.SubItems(4).Text = System.IO.Path.GetFileName(sNewMetricName)
            End If

            _FontInfoPanel.FontFile = sNewFont
            _FontInfoPanel.FontMetricFile = sNewMetricName
            RaiseEvent FontSelectionChanged(sNewFullName, _SelectedFont)

        End If


        oFF = Nothing
        ' The edit is always cancelled so the ListView never takes the typed file name as the
        ' row's text.
        e.CancelEdit = True
        LI.Text = strFullName

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so e.NewValue is the state the item is
    ''' moving to. The running count moves by one in that direction. For example, checking a third
    ''' item takes _SelectionCount from 2 to 3.
    ''' </summary>
    Private Sub lvFonts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvFonts.ItemCheck

        Dim LI As ListViewItem = lvFonts.Items(e.Index)
        Dim bIsChecked As Boolean = CBool(e.NewValue)

        _ParentForm = CType(FindForm(), frmMain)

        RaiseEvent FontCheckChanged(LI, bIsChecked, _IsMassSelecting)

        _SelectionCount += CInt(IIf(bIsChecked = True, 1, -1))

        ' While the main form checks many items in a batch, the status bar is left alone. The
        ' callers recount from CheckedItems afterwards.
        If _ParentForm.pBatchSelectingFonts = False Then
            UpdateStatusBar()
        End If


    End Sub


    ''' <summary>
    ''' A right-click on a row opens the context menu and remembers that row for the menu commands.
    ''' Right-clicks on empty space do nothing.
    ''' </summary>
    Private Sub lvFonts_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvFonts.MouseDown

        Dim sText As String = ""
        Dim LI As ListViewItem = lvFonts.GetItemAt(e.X, e.Y)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If IsNothing(LI) = False Then
                mnuContext.Show(CType(sender, ListView), New Point(e.X, e.Y))
                _RightClickItem = LI
            End If
        End If

    End Sub

    ''' <summary>
    ''' With several rows selected, only the first one is used. The previous font is removed before
    ''' _SelectedFont is replaced, so UninstallCurrentFont still sees the old entry, and then the
    ''' new one is installed.
    ''' </summary>
    Private Sub lvFonts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFonts.SelectedIndexChanged

        Dim nTag As Integer
        Dim oFF As cFontFamily
        Dim sFullName As String

        If lvFonts.SelectedItems.Count = 0 Then Return

        Dim LI As ListViewItem = lvFonts.SelectedItems(0)
        nTag = CInt(LI.Tag)
        sFullName = LI.Text

        oFF = _EnumFontFolder.FontList(nTag)

        UninstallCurrentFont()
        _SelectedFont = oFF

        If oFF.bRefreshInfo = True Then
            oFF.bRefreshInfo = False
        End If
        InstallCurrentFont()

        RaiseEvent FontSelectionChanged(sFullName, _SelectedFont)

        mnuSelectFontName.Text = "Select '" & _SelectedFont.sFaceName & "' Fonts"

        _FontInfoPanel.FullName = oFF.sFullName
        _FontInfoPanel.FontType = oFF.nFontType
        _FontInfoPanel.FaceName = oFF.sFaceName
        _FontInfoPanel.FontFile = oFF.sFontFile

        ' Shows the stored size text, then the exact byte count. For example, 46080 appears as
        ' "(46,080 bytes)" under a US locale.
        _FontInfoPanel.FontFileSize = oFF.sFontFileSize & " (" & FormatNumber(oFF.lFontFileSize, 0) & " bytes)"

        _FontInfoPanel.FontMetricFile = oFF.sMetricFile
        ' A zero metric size means the font has no metric file, so the field is left blank instead
        ' of showing "(0 bytes)".
        If oFF.lMetricFileSize > 0 Then
            _FontInfoPanel.FontMetricFileSize = oFF.sMetricFileSize & " (" & FormatNumber(oFF.lMetricFileSize, 0) & " bytes)"
        Else
            _FontInfoPanel.FontMetricFileSize = ""
        End If

        ' The registry line is only shown for fonts whose status is Installed. It is built as
        ' entry=value.
        If oFF.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed Then
            _FontInfoPanel.RegistryEntry = oFF.sIniEntry & "=" & oFF.sIniValue
        Else
            _FontInfoPanel.RegistryEntry = ""
        End If

        _FontInfoPanel.Installed = oFF.nInstallStatus.StringValue

        PropertyGrid.Refresh()

    End Sub

#End Region

#End Region

#Region "Properties"

#Region "Chkbox Controls"
    ''' <summary>
    ''' Toggling subfolder inclusion re-reads the folder of the last tree selection.
    ''' </summary>
    Private Sub chkIncludeSub_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncludeSub.CheckedChanged
        ReadFontFolder()
    End Sub
#End Region

#Region "Properties Panel"
    ''' <summary>
    ''' Hides the properties pane through the property setter, which collapses the splitter panel,
    ''' then notifies the host.
    ''' </summary>
    Private Sub pcProperties_CloseClicked() Handles pcProperties.CloseClicked
        FontPropertiesVisible = False
        RaiseEvent PropertyPanelClosed()
    End Sub
#End Region

#End Region

#Region "lvTree Controls"
    ''' <summary>
    ''' Handles selection of a node in the folder tree. LastSelectedCSI is updated before the guard
    ''' checks, so ReadFontFolder() sees this item even when the event is otherwise ignored. Only
    ''' file-system folders are read. When the folder gives no rows, FontSelectionChanged with an
    ''' empty name and Nothing tells listeners to clear their view.
    ''' </summary>
    Private Sub lvTree_ExpTreeNodeSelected(ByVal pPath As String, ByVal Item As ExpTreeLib.CShItem) Handles lvTree.ExpTreeNodeSelected


        Dim aFiles As New ArrayList
        Dim aDirs As New ArrayList
        Dim nCount As Integer
        Dim oForm As Form

        oForm = FindForm()

        LastSelectedCSI = Item

        'The tree is sending null events
        If IsNothing(FindForm) Then Exit Sub

        If Item.IsFileSystem = False Then
            Exit Sub
        End If


        nCount = Item.GetItems.Count

        If Item.IsFolder = True Then
            ReadFontFolder(pPath)
            RaiseEvent FolderPathChanged(pPath)
        End If

        If lvFonts.Items.Count > 0 Then
            lvFonts.Focus()
        Else
            RaiseEvent FontSelectionChanged("", Nothing)
        End If

        Select Case _Mode
            Case FontListSelection.FontGroups
                'change the panel to just font groups
                pcFontFiles.Text = "Font Groups"
            ' In folder mode the panel caption becomes the selected path, replacing the "Font
            ' Files" text set by the Mode property.
            Case FontListSelection.FontFolder
                pcFontFiles.Text = pPath
        End Select
    End Sub


    ''' <summary>
    ''' Records the node selected before the right-click and the node under the cursor, then shows
    ''' only the folder commands that fit that node. For example, a drive has IsDisk set, so Delete
    ''' and Rename are hidden, but New Folder stays if the drive is writable. My Computer hides
    ''' every folder command. In FontGroups mode the root can be neither deleted nor renamed.
    ''' </summary>
    Private Sub lvTree_ShowContextMenu(ByVal pTn As System.Windows.Forms.TreeNode, ByVal pCShItem As ExpTreeLib.CShItem, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvTree.ShowContextMenu

        Dim pt As Point = New Point(e.X, e.Y)
        Dim tn As TreeNode = lvTree.tv1.GetNodeAt(pt)
        Dim bIsRoot As Boolean

        _BeforeRightClicklNode = lvTree.tv1.SelectedNode
        _RightClickNode = tn


        Dim oCSI As ExpTreeLib.CShItem = CType(tn.Tag, ExpTreeLib.CShItem)

        bIsRoot = CBool(oCSI.Path = lvTree.RootItem.Path)

        Dim bIsFileSystem As Boolean = oCSI.IsFileSystem
        Dim bIsFolder As Boolean = oCSI.IsFolder
        Dim bIsDisk As Boolean = oCSI.IsDisk
        Dim bIsReadonly As Boolean = oCSI.IsReadOnly
        Dim bIsMyComputer As Boolean = CBool(tn.Text = ExpTreeLib.CShItem.strMyComputer)

        mnuFolderDeleteFolder.Visible = bIsFolder = True And bIsDisk = False And bIsReadonly = False And bIsMyComputer = False
        mnuFolderRename.Visible = bIsFolder = True And bIsDisk = False And bIsReadonly = False And bIsMyComputer = False
        mnuFolderNewFolder.Visible = bIsFileSystem = True And bIsReadonly = False And bIsMyComputer = False
        mnuFolderSep2.Visible = (bIsFileSystem = True Or bIsFolder = True) And bIsReadonly = False And bIsMyComputer = False
        mnuFolderContextExplore.Visible = (bIsFileSystem = True Or bIsFolder = True) And bIsMyComputer = False

        'Set this based upon the mode of the control
        If Mode = FontListSelection.FontGroups And bIsRoot = True Then
            mnuFolderDeleteFolder.Visible = False
            mnuFolderRename.Visible = False
        End If


        mnuFolderContext.Show(lvTree, pt)

    End Sub

    ''' <summary>
    ''' After a folder is renamed in the tree, the font list is re-read. If the renamed node is not
    ''' the one selected before the right-click (compared by Index), that node is selected first.
    ''' </summary>
    Private Sub lvTree_AfterLabelEdit(ByVal pNewNode As System.Windows.Forms.TreeNode, ByVal pItem As ExpTreeLib.CShItem) Handles lvTree.AfterLabelEdit

        If IsNothing(_BeforeRightClicklNode) = True Then
            ReadFontFolder()
            Exit Sub
        End If

        If _BeforeRightClicklNode.Index <> pNewNode.Index Then
            lvTree.tv1.SelectedNode = pNewNode
            ReadFontFolder()
        End If

    End Sub

    ''' <summary>
    ''' Releases the loaded font before a folder can be renamed, since the font file may sit in that
    ''' folder.
    ''' </summary>
    Private Sub lvTree_BeforeLabelEdit(ByVal pNewNode As System.Windows.Forms.TreeNode, ByVal pItem As ExpTreeLib.CShItem) Handles lvTree.BeforeLabelEdit
        UninstallCurrentFont()

    End Sub
#End Region


#Region "Singletons"
    ''' <summary>
    ''' Opens the main form's options dialog at page index 1.
    ''' </summary>
    Private Sub lnkBadpath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBadpath.LinkClicked

        Dim ParentForm As frmMain = CType(FindForm(), frmMain)
        ParentForm.ShowOptionsDialog(1)

    End Sub
#End Region

    ''' <summary>
    ''' Setting the mode only changes the panel caption. In FontFolder mode, the next tree selection
    ''' replaces that caption with the selected path.
    ''' </summary>
    Public Property Mode() As FontListSelection
        Get
            Return _Mode
        End Get
        Set(ByVal Value As FontListSelection)
            _Mode = Value

            Select Case Value
                Case FontListSelection.FontGroups
                    'change the panel to just font groups
                    pcFontFiles.Text = "Font Groups"

                Case FontListSelection.FontFolder
                    pcFontFiles.Text = "Font Files"

            End Select

        End Set
    End Property

    Public Property oLogger() As cLogger
        Get
            Return _Logger
        End Get
        Set(ByVal Value As cLogger)
            _Logger = Value
        End Set
    End Property

    Public ReadOnly Property aFiles() As ArrayList
        Get
            Return _aFiles
        End Get
    End Property

    Public Property EnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
        Set(ByVal Value As cEnumFontFolder)
            _EnumFontFolder = Value
        End Set
    End Property

    Public ReadOnly Property SelectedFont() As cFontFamily
        Get
            Return _SelectedFont
        End Get
    End Property

    ''' <summary>
    ''' The properties pane is splitter Panel2, so hiding it collapses that panel rather than hiding
    ''' a control.
    ''' </summary>
    Public Property FontPropertiesVisible() As Boolean
        Get
            Return _FontPropertiesVisible
        End Get
        Set(ByVal Value As Boolean)
            spcBottom.Panel2Collapsed = Not Value
            _FontPropertiesVisible = Value
        End Set
    End Property

    Public ReadOnly Property SelectionCounts() As cSelectionCounts
        Get
            Return _SelectionCounts
        End Get
    End Property

    Public ReadOnly Property pCurrentPath() As String
        Get
            Return _CurrentPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the last path segment. For example, "C:\Fonts\Sans" gives "Sans".
    ''' </summary>
    Public ReadOnly Property pCurrentShortPath() As String
        Get
            Return IO.Path.GetFileName(_CurrentPath)
        End Get
    End Property


    Public Property IsMassSelecting() As Boolean
        Get
            Return _IsMassSelecting
        End Get
        Set(ByVal Value As Boolean)
            _IsMassSelecting = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when the path is already in FontList or when ReadSingleFont reports -1.
    ''' Otherwise the new entry's index is used to add its row.
    ''' </summary>
    Public Function mAddFontByFileName(ByVal pFontPath As String) As Boolean

        Dim bSuccess As Boolean = False
        Dim nFontIndex As Integer = -1
        Dim bExists As Boolean = _EnumFontFolder.FontList.FontExists(pFontPath)

        If bExists = True Then Return False

        nFontIndex = _EnumFontFolder.ReadSingleFont(pFontPath)
        If nFontIndex > -1 Then
            LoadFontToListView(nFontIndex)
            bSuccess = True
        End If

        Return bSuccess
    End Function


    ''' <summary>
    ''' Rebuilds _SelectionCounts from the list itself instead of relying on the running counter.
    ''' </summary>
    Public Sub mRefreshSelectionCounts()

        Dim oFF As cFontFamily
        Dim nCount As Integer = 0
        Dim bEnabled As Boolean = False
        Dim nTotal As Integer = lvFonts.CheckedItems.Count
        Dim nIndex As Integer

        _SelectionCounts.ResetToZero()
        _SelectionCount = lvFonts.CheckedItems.Count

        For Each LI As ListViewItem In lvFonts.Items
            ' And binds tighter than Or, so a row counts when it is checked, or when it is
            ' selected and nothing at all is checked. For example, with no checks and two rows
            ' highlighted, both highlighted rows are counted.
            If LI.Checked = True Or LI.Selected = True And nTotal = 0 Then
                'this is our font family
                nIndex = CInt(LI.Tag)
                oFF = _EnumFontFolder.FontList(nIndex)

                _SelectionCounts.nTotalSelected += 1

                'both of these cannot happen at the same time.
                Select Case oFF.nInstallStatus.NumericValue
                    Case FontInstallStatus.StatusValue.Installed
                        With _SelectionCounts
                            .nInstalled += 1
                        End With

                    Case FontInstallStatus.StatusValue.SameNameInstalled
                        With _SelectionCounts
                            .nSameNameInstalled += 1
                        End With

                    Case FontInstallStatus.StatusValue.Uninstalled
                        With _SelectionCounts
                            .nUninstalled += 1
                        End With

                End Select

                ' OpenType is split by outline kind. Type1, Unknown and PrinterDevice fonts are
                ' all counted as PostScript outlines. A font whose install status matches none of
                ' the three statuses above is still included in nTotalSelected.
                Select Case oFF.nFontType
                    Case FontType.OpenType
                        If oFF.nOutlineType = FontOutlineType.TrueType Then
                            With _SelectionCounts
                                .nTrueTypeOutline += 1
                            End With
                        Else
                            With _SelectionCounts
                                .nPostScriptOutline += 1
                            End With
                        End If

                    Case FontType.TrueType
                        With _SelectionCounts
                            .nTrueTypeOutline += 1
                        End With

                    Case FontType.Type1, FontType.Unknown, FontType.PrinterDevice
                        With _SelectionCounts
                            .nPostScriptOutline += 1
                        End With
                End Select

            End If
        Next
    End Sub

#Region "Private Methods"
    ''' <summary>
    ''' Called for each directory aDir visits. DoEvents lets a cancel click run, and the flag it
    ''' sets is copied into aDir here so the walk stops.
    ''' </summary>
    Private Sub aDir_DirectoryChange(ByVal pDirectoryName As String) Handles aDir.DirectoryChange
        _Progress.lblStatus.Text = "Reading directory structure"
        _Progress.lblCurrentFont.Text = pDirectoryName
        Application.DoEvents()
        If bCancelRead = True Then aDir.CancelRead = bCancelRead
    End Sub

#Region " EnumerateFontFolder Events "

    ''' <summary>
    ''' Shows the font name being read. The cursor is saved and restored because DoEvents can let
    ''' other handlers change it.
    ''' </summary>
    Private Sub _EnumFontFolder_FontRead(ByVal pFilename As String, ByVal pFontName As String, ByVal pCount As Integer, ByVal pTotal As Integer) Handles _EnumFontFolder.FontRead
        Dim hMousePtr As Cursor = Cursor
        _EnumFontFolder.pProgressForm.lblCurrentFont.Text = pFontName
        _EnumFontFolder.pProgressForm.lblCurrentFont.Refresh()
        Application.DoEvents()
        Cursor = hMousePtr
    End Sub

    ''' <summary>
    ''' Updates the progress text and bar. For example, pCount 1200 and pTotal 3400 give "Reading
    ''' file 1,200 of 3,400". Setting ProgressBar.Value throws if pCount is outside the bar's
    ''' Minimum..Maximum, so the bar's range must already cover pTotal.
    ''' </summary>
    Private Sub _EnumFontFolder_FontReadStart(ByVal pFilename As String, ByVal pCount As Integer, ByVal pTotal As Integer) Handles _EnumFontFolder.FontReadStart
        Dim hMousePtr As Cursor = Cursor
        Dim sLoadStatus As String

        sLoadStatus = "Reading file {0} of {1}"
        _EnumFontFolder.pProgressForm.lblStatus.Text = String.Format(sLoadStatus, FormatNumber(pCount, 0), FormatNumber(pTotal, 0))
        _EnumFontFolder.pProgressForm.lblCurrentFile.Text = pFilename
        _EnumFontFolder.pProgressForm.ProgressBar.Value = pCount
        _EnumFontFolder.pProgressForm.lblCurrentFile.Refresh()
        _EnumFontFolder.pProgressForm.ProgressBar.Refresh()
        Application.DoEvents()
        Cursor = hMousePtr
    End Sub

    ''' <summary>
    ''' Builds one row per font read, with these columns: full name (the item text), pitch and
    ''' family, font file, size, metric file and metric size. RefreshFontPaths and the label edit
    ''' write to subitems 2 and 4, and mToggleResourceColumns hides columns 4 and 5, so changing
    ''' this order breaks them. The Tag holds the index into FontList.
    ''' </summary>
    Private Sub _EnumFontFolder_FontReadEnd(ByVal pFF As cFontFamily, ByVal pItemIndex As Integer) Handles _EnumFontFolder.FontReadEnd
        Dim bShowFullPath As Boolean = CBool(oGlobal.Settings.GetBool(SettingKey.ShowFullPath))
        Dim LI As New ListViewItem
        Dim sFontPath As String

        sFontPath = System.IO.Path.GetDirectoryName(pFF.sFontFile)
        LI.Text = pFF.sFullName
        LI.SubItems.Add(pFF.sPitchAndFamily)
        If bShowFullPath = True Then
            LI.SubItems.Add(pFF.sFontFile.ToLower)
        Else
            LI.SubItems.Add(IO.Path.GetFileName(pFF.sFontFile).ToLower)
        End If
        LI.SubItems.Add(pFF.sFontFileSize)
        If bShowFullPath = True Then
            LI.SubItems.Add(pFF.sMetricFile.ToLower)
        Else
            LI.SubItems.Add(IO.Path.GetFileName(pFF.sMetricFile).ToLower)
        End If
        LI.SubItems.Add(pFF.sMetricFileSize)
        LI.ImageIndex = CInt(pFF.nIcon)
        LI.Tag = pItemIndex
        lvFonts.Items.Add(LI)
    End Sub

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Adds the selected font with flag 16 (FR_PRIVATE), so only this process can use it and the
    ''' system does not keep it. Printer fonts are passed as "metric|font" in one string. Other
    ''' types, including Type1, leave ret False, so nothing is added and the entry is not re-read.
    ''' </summary>
    Public Sub InstallCurrentFont()
        Dim sFont As String
        Dim sOldFont As String
        Dim sOldMetric As String
        Dim ret As Boolean
        Dim nFontReturn As Integer
        Dim nFontReadReturn As Integer

        If _SelectedFont Is Nothing Then Exit Sub

        sFont = _SelectedFont.sFontFile
        sOldMetric = _SelectedFont.sMetricFile
        sOldFont = _SelectedFont.sFullName
        nFontReturn = 0
        nFontReadReturn = 0

        If IsNothing(_SelectedFont) = True Then
            Debug.Print("ctlFontFiles_InstallFont - Nothing")
            Exit Sub
        End If

        Select Case _SelectedFont.nFontType
            Case FontType.TrueType, FontType.OpenType
                sOldFont = _SelectedFont.sFullName
                nFontReturn = AddFontResourceEx(sFont, 16, IntPtr.Zero)
                ret = nFontReturn > 0

            Case FontType.PrinterDevice
                Dim sFontNameParameter As String

                sFontNameParameter = sOldMetric & "|" & sFont
                nFontReturn = AddFontResourceEx(sFontNameParameter, 16, IntPtr.Zero)
                ret = nFontReturn > 0
        End Select

        If ret = True Then
            ' Once the font is loaded, the entry is enumerated again so its details can be filled
            ' from the live font.
            nFontReadReturn = _EnumFontFolder.EnumSingleFont(_SelectedFont)
            Debug.Print("ctlFontFiles_InstallFont - " & sFont)

        End If

    End Sub


    ''' <summary>
    ''' Undoes InstallCurrentFont for _SelectedFont, using the same private flag and the same
    ''' "metric|font" form for printer fonts. It is called before selection changes and before
    ''' renames.
    ''' </summary>
    Public Sub UninstallCurrentFont()
        Dim sFont As String = ""
        Dim ret As Integer = 0

        If IsNothing(_SelectedFont) = True Then
            Debug.Print("ctlFontFiles_UninstallCurrentFont - Nothing")
            Exit Sub
        End If
        Select Case _SelectedFont.nFontType
            Case FontType.TrueType, FontType.OpenType, FontType.Type1
                sFont = _SelectedFont.sFontFile
            Case FontType.PrinterDevice
                sFont = _SelectedFont.sMetricFile & "|" & _SelectedFont.sFontFile
        End Select

        ret = RemoveFontResourceEx(sFont, 16, IntPtr.Zero)
        Debug.Print("ctlFontFiles_UninstallCurrentFont - " & sFont)
    End Sub

    ''' <summary>
    ''' Rewrites the file and metric columns from FontList after the full-path setting changes. Each
    ''' row's Tag must still match its entry.
    ''' </summary>
    Public Sub RefreshFontPaths()
        Dim bShowFullPath As Boolean = CBool(oGlobal.Settings.GetBool(SettingKey.ShowFullPath))
        Dim oFF As cFontFamily
        Dim nIndex As Integer

        For Each LI As ListViewItem In lvFonts.Items
            nIndex = CInt(LI.Tag)
            oFF = _EnumFontFolder.FontList(nIndex)
            If bShowFullPath = True Then
                LI.SubItems(2).Text = oFF.sFontFile
                LI.SubItems(4).Text = oFF.sMetricFile
            Else
                LI.SubItems(2).Text = IO.Path.GetFileName(oFF.sFontFile)
                LI.SubItems(4).Text = IO.Path.GetFileName(oFF.sMetricFile)
            End If
        Next
    End Sub


    Public Sub SelectFontsByAttribute(ByVal pAttribute As String)
        Dim oFontList As cFontFamilyCollection
        Dim lv As ListView = lvFonts
        oFontList = _EnumFontFolder.FontList

        ' Named attributes are passed in upper case. Any other value, and the style names, are
        ' passed exactly as given. For example, "truetype" becomes "TRUETYPE" while "bold" stays
        ' "bold".
        Select Case pAttribute.ToUpper
            Case "ALL", "NONE", "REGULAR", "BOLD", "BOLDITALIC", "ITALIC"
                SelectFontsInListbox(lv, oFontList, pAttribute)
            Case "TRUETYPE"
                SelectFontsInListbox(lv, oFontList, "TRUETYPE")
            Case "OPENTYPE"
                SelectFontsInListbox(lv, oFontList, "OPENTYPE")
            Case "TYPE1"
                SelectFontsInListbox(lv, oFontList, "TYPE1")
            Case Else
                SelectFontsInListbox(lv, oFontList, pAttribute)
        End Select

        ' The selection count is taken from CheckedItems because the bulk selection may bypass or
        ' batch the ItemCheck counting.
        _SelectionCount = lvFonts.CheckedItems.Count
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' lvSelectByFileName returns the matching row index or -1. Scrolling only happens for a match
    ''' when asked.
    ''' </summary>
    Public Sub SelectFontsByFileName(ByVal pFileName As String, ByVal pScrollIntoView As Boolean)
        Dim nIndex As Integer = -1

        nIndex = lvSelectByFileName(lvFonts, _EnumFontFolder.FontList, pFileName)
        If nIndex > -1 And pScrollIntoView = True Then
            lvFonts.Items(nIndex).EnsureVisible()
        End If

        _SelectionCount = lvFonts.CheckedItems.Count
        UpdateStatusBar()

    End Sub


    ''' <summary>
    ''' Returns early when the control has no form. Examples: 1 font gives "1 font", 1500 gives
    ''' "1,500 fonts", and the second panel reads "3 selected" only when _SelectionCount is above
    ''' zero.
    ''' </summary>
    Public Sub UpdateStatusBar()
        Dim parentForm As frmMain = CType(FindForm(), frmMain)
        Dim s1 As String
        Dim s2 As String

        If IsNothing(parentForm) = True Then Exit Sub

        s1 = FormatNumber(_FontCount, 0) & " font" & CStr(IIf(_FontCount = 1, "", "s"))
        s2 = ""

        If _SelectionCount > 0 Then
            s2 = FormatNumber(_SelectionCount, 0) & " selected"
        End If

        parentForm.oStatus.SetValues(s1, s2)

    End Sub

    ''' <summary>
    ''' A width of 0 hides the metric file and metric size columns. Showing them restores a fixed
    ''' width of 60 rather than any earlier width.
    ''' </summary>
    Public Sub mToggleResourceColumns(ByVal pVisible As Boolean)
        If pVisible = True Then
            lvFonts.Columns(4).Width = 60
            lvFonts.Columns(5).Width = 60
        Else
            lvFonts.Columns(4).Width = 0
            lvFonts.Columns(5).Width = 0
        End If
    End Sub

    ''' <summary>
    ''' Hides or shows the pitch-and-family column (index 1) the same way, through its width.
    ''' </summary>
    Public Sub mToggleFontFamilyColumn(ByVal pVisible As Boolean)
        If pVisible = True Then
            lvFonts.Columns(1).Width = 60
        Else
            lvFonts.Columns(1).Width = 0
        End If
    End Sub

#End Region


End Class
End Namespace
