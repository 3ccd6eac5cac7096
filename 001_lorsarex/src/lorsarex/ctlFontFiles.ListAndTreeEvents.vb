' Connects a folder tree (lvTree) to a font list view (ctlFLV) through a shared cEnumFontFolder.
' Choosing a readable file-system node stores the path and calls ReadFontFolder. That method
' configures the enumerator, calls ReadFontsBW, and may show a modal progress form.
' FontEnumerationFinished then loads the list, closes the progress form, updates _FontCount and
' _SelectionCount, and raises the folder and reading events. Selection changes in the list are
' gathered through Application.Idle into a single SetFont call, which swaps the installed font and
' refreshes the info panel. Editing a list label renames the font file and its metric file on
' disk.
Imports System.IO

Imports BrightIdeasSoftware
Imports LogicNP.FolderViewControl

Namespace lorsarex
Partial Public Class ctlFontFiles
   Inherits System.Windows.Forms.UserControl

   ''' <summary>
   ''' The enumerator that every read, rename and single-font add in this control uses. The handlers
   ''' below bind to _EnumFontFolder with Handles, so assigning a new instance here moves those
   ''' event subscriptions to it. It must be set before ReadFontFolder or the rename handler runs,
   ''' because both dereference it directly.
   ''' </summary>
   Public Property EnumFontFolder As cEnumFontFolder
      Get
         Return _EnumFontFolder
      End Get
      Set(value As cEnumFontFolder)
         _EnumFontFolder = value
      End Set
   End Property

   ''' <summary>
   ''' FontEnumerationFinished reads this flag to decide whether to select a font automatically once
   ''' the list is loaded. lvTree_AfterSelect clears it after ReadFontFolder returns.
   ''' </summary>
   Dim _RestoringSelectedFolder As Boolean = False

#Region "public properties"

   ''' <summary>
   ''' The family most recently chosen by SetFont. It stays Nothing until a list item has been
   ''' selected.
   ''' </summary>
   Public ReadOnly Property pSelectedFont As cFontFamily
      Get
         Return _SelectedFont
      End Get
   End Property

   ''' <summary>
   ''' Setting False collapses the second panel of the bottom splitter. The property panel's close
   ''' button sets it this way.
   ''' </summary>
   Public Property pFontPropertiesVisible As Boolean
      Get
         Return _FontPropertiesVisible
      End Get
      Set(value As Boolean)
         spcBottom.Panel2Collapsed = Not value
         _FontPropertiesVisible = value
      End Set
   End Property

   Public ReadOnly Property pSelectionCounts As cSelectionCounts
      Get
         Return ctlFLV.pSelectionCounts
      End Get
   End Property

   Public ReadOnly Property pCurrentPath As String
      Get
         Return _CurrentPath
      End Get
   End Property

   ''' <summary>
   ''' Returns the last path segment, so "C:\Fonts\Sans" gives "Sans". A drive root such as "C:\"
   ''' gives an empty string.
   ''' </summary>
   Public ReadOnly Property pCurrentShortPath As String
      Get
         Return Path.GetFileName(_CurrentPath)
      End Get
   End Property

   ''' <summary>
   ''' Decides the progress form mode, the tree node icons, the path caption text, and whether the
   ''' last folder is restored when the control becomes visible.
   ''' </summary>
   Private _Mode As eFontListSelection = eFontListSelection.UninstalledFonts
   ''' <summary>
   ''' Passed along with FontCheckChanged so listeners can tell a bulk change from a single click.
   ''' In eItemSelectionChanged it is treated like a Shift selection, so _LastSelectedIndex is not
   ''' moved.
   ''' </summary>
   Private _IsMassSelecting As Boolean = False

   Public Property pIsMassSelecting As Boolean
      Get
         Return _IsMassSelecting
      End Get
      Set(value As Boolean)
         _IsMassSelecting = value
      End Set
   End Property

   ''' <summary>
   ''' Switching mode resets _SelectionCount to 0. List checkboxes are turned on only for Checkbox
   ''' mode. In Classic mode, selection changes are reported as FontCheckChanged instead of check
   ''' events.
   ''' </summary>
   Public Property pSelectionMode As eLvSelectionMode
      Get
         Return _LvSelectionMode
      End Get
      Set(value As eLvSelectionMode)
         _LvSelectionMode = value
         _SelectionCount = 0
         ctlFLV.pUseCheckboxes = (_LvSelectionMode = eLvSelectionMode.Checkbox)
      End Set
   End Property

   Public Property pIncludeSubfoldersChecked As Boolean
      Get
         Return chkIncludeSub.Checked
      End Get
      Set(value As Boolean)
         chkIncludeSub.Checked = value
      End Set
   End Property

   Public ReadOnly Property pProgressFormCancelClicked As Boolean
      Get
         Return _EnumFontFolder.pProgressFormCancelClicked
      End Get
   End Property

#End Region

   Private _VisualStylesEnabled As Boolean = False
   Private _FontPropertiesVisible As Boolean = True
   Private _CurrentPath As String = ""
   ''' <summary>
   ''' Path of the read in progress. The missing Type 1 warning quotes it, and
   ''' FontEnumerationFinished clears it.
   ''' </summary>
   Private _ReadingPath As String = ""
   ''' <summary>
   ''' Stays -1 until lvTree_Initialize registers the group icon, and also stays -1 if the icon
   ''' style matches none of its cases.
   ''' </summary>
   Private _IconIndex As Int32 = -1

   Private _FontCount As Int32 = 0
   ''' <summary>
   ''' Kept in step by check events, selection events and the end of each read. The status bar shows
   ''' it.
   ''' </summary>
   Private _SelectionCount As Int32 = 0
   Private _LvSelectionMode As eLvSelectionMode = eLvSelectionMode.Classic
   ''' <summary>
   ''' The anchor row of the last plain (non-Shift) selection; -1 means none. SetFont uses it when
   ''' several rows are selected.
   ''' </summary>
   Private _LastSelectedIndex As Int32 = -1
   Private _ToolstripPrevText As String = ""
   Private _ListItems As New ArrayList
   ''' <summary>
   ''' Makes mRestoreSettings run only the first time the control becomes visible.
   ''' </summary>
   Private _SplittersSet As Boolean = False

   Private _SelectedPathRestored As Boolean = False
   ''' <summary>
   ''' Set by CancelRead and reset at the start of each ReadFontFolder. When it is True at the end
   ''' of a read, the list is not loaded.
   ''' </summary>
   Private _CancelRead As Boolean = False

   ' When a folder is added or renamed, this variable holds the new path
   ' it is used by AfterLabelEdit event handler to know what the new folder is 
   ' or to set up the address control after a rename operation

   Private _FolderAction As eFolderAction = eFolderAction.NewFolder

   Public sCurrentPath As String = ""

   Public Sub New()
      InitializeComponent()
   End Sub

   ''' <summary>
   ''' The CType throws when the host form is not a frmMain. The empty Catch then leaves _ParentForm
   ''' as it was, and later handlers that use _ParentForm depend on it being set.
   ''' </summary>
   Private Sub ctlFontFiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load

      Try
         _ParentForm = CType(Me.FindForm, frmMain)
      Catch ex As Exception
      End Try

      Select Case _Mode
         Case eFontListSelection.FontGroups
            RaiseEvent eControlLoading("Loading Font Groups interface")
         Case eFontListSelection.UninstalledFonts
            RaiseEvent eControlLoading("Loading Font Files interface")
      End Select

      ' The property grid displays _FontInfoPanel. SetFont later assigns the chosen family to it
      ' and refreshes the grid.
      _FontInfoPanel = New cFontInfoPanel
      PropertyGrid.CommandsVisibleIfAvailable = True
      PropertyGrid.SelectedObject = _FontInfoPanel
      PropertyGrid.ViewForeColor = Color.FromArgb(&H1, &H1, &H1)
      PropertyGrid.PropertySort = PropertySort.Categorized

      SetUpRoot()

      If True Then

         SetUpMenus()
         SetupPathTextbox()

         ' explicitly initialize the listview control because we need to get
         ' an initialize event, and that is signaled in the listview's constructor,
         ' which occurs before we are constructed ourselves. Covers the case where
         ' this is run in the devenv (yuck).
         ctlFLV.mInitObjectListview()
         ' Passed only after mInitObjectListview, so the list view is initialized before it learns
         ' the mode.
         ctlFLV.pFontListSelection = _Mode

      End If

   End Sub

   Private Sub ctlFontFiles_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
      mUpdateStatusBar()
   End Sub

   Private Sub ctlFontFiles_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
      ' In the designer nothing here runs, so no settings or folder are restored.
      If IsDevEnv() Then Exit Sub

      If Me.Visible And Not _SplittersSet Then
         mRestoreSettings()
         _SplittersSet = True
      End If

      ' restore last selected path
      If _Mode = eFontListSelection.UninstalledFonts Then
         ' Only the uninstalled-fonts mode restores the last selected folder.
         If Me.Visible And Not _SelectedPathRestored Then
            mRestoreSelectedFolder()
         End If
      End If

      ' update status bar
      If Me.Visible Then
         mUpdateStatusBar()
      End If

   End Sub

   ''' <summary>
   ''' Rereads LastSelectedNode, the last readable file-system node chosen in the tree. If the node
   ''' is missing, its path is Nothing, or it is not a file-system node, the method returns without
   ''' doing anything. The include-subfolders checkbox and the tree rename handler call it.
   ''' </summary>
   Public Sub ReadFontFolder()
      Dim sPath As String = Nothing
      Dim bIsFileSystem As Boolean = False

      Try
         sPath = LastSelectedNode.Path
      Catch ex As Exception
         Exit Sub
      End Try

      If sPath Is Nothing Then Exit Sub
      bIsFileSystem = NodeIsFileSystem(LastSelectedNode)
      If bIsFileSystem Then ReadFontFolder(sPath)

   End Sub
   ''' <summary>
   ''' Starts reading one folder. It clears the compare lists and, when possible, the list and
   ''' status early. It then creates a logger and a progress form, hands the settings to
   ''' _EnumFontFolder and calls ReadFontsBW. Loading the list, counting and cleanup happen later in
   ''' FontEnumerationFinished.
   ''' </summary>
   Public Sub ReadFontFolder(pPath As String)
      Dim oForm1 As frmMain = CType(Me.FindForm, frmMain)
      Dim sPath As String = ""
      Dim bDirectoryHasSubFolders As Boolean = False
      Dim bIncludeSubs As Boolean = False
      Dim bCheckInProgress As Boolean = False
      Dim bShowProgress As Boolean = False
      Dim iFileCount As Int32 = 0

      If pPath Is Nothing Then Exit Sub

      ' Builds the progress caption. "C:" or "C:\" becomes "Drive C:\" style text, any other 2- or
      ' 3-character path leaves the caption empty, and longer paths are shown unchanged.
      Select Case pPath.Length
         Case 2, 3
            If pPath.IndexOf(":") = 1 Then sPath = "Drive " & pPath
         Case Else
            sPath = pPath
      End Select

      ' Used only to decide whether the progress dialog is shown.
      bDirectoryHasSubFolders = cDirectory.HasSubFolders(pPath)
      bIncludeSubs = chkIncludeSub.Checked

      _ReadingPath = pPath

      oForm1.ctlTabCompareFonts.mClearFontCompareList()
      oForm1.ctlTabCompareSelected.mClearFontCompareList()

      ' if we do not use sub folders, then try counting the number
      ' of font files. Saves a little time if none are present
      ' especially true for my big network share
      If Not chkIncludeSub.Checked Then
         iFileCount = CInt(cDirectory.QuickCountOfFontFiles(pPath))
         If iFileCount = 0 Then
            ctlFLV.pAddMode = ctlFontListview.eAddMode.Batch
            ctlFLV.mClearItems()
            _CurrentPath = pPath
            _FontCount = 0
            _SelectionCount = 0
            mUpdateStatusBar()
         End If
      End If

      ' A new log is opened for every read. FontEnumerationFinished closes it.
      _Logger = New cLogger("log_readfolder.txt", True, True, "Reading -" & pPath)

      Dim dtStart As DateTime = DateTime.Now
      Dim ts As TimeSpan = Nothing

      oForm1.oStatus.SetValues("Reading font files from " & pPath)

      _Logger.WriteLine("Reading font files from " & pPath, False)
      oForm1.oStatus.State = StatusBarState.ReadingFontFiles

      _CancelRead = False

      _Progress = New frmRefreshFonts(_Mode)
      _Progress.lblFolder.Text = sPath
      _Progress.lblCurrentFile.Text = ""

      ' Example: 30 font files without subfolders gives 30 > 25, so the dialog shows; 10 files
      ' gives no dialog. When subfolders are included and the folder has any, the dialog shows
      ' whatever the count.
      bShowProgress = iFileCount > 25 Or (bIncludeSubs And bDirectoryHasSubFolders)

      Application.DoEvents()

      If _Progress Is Nothing Then
         _Progress = New frmRefreshFonts(_Mode)
         _Progress.lblFolder.Text = sPath
         _Progress.lblCurrentFile.Text = ""
      End If

      ' The progress form's cancel button goes straight to the enumerator. FontEnumerationFinished
      ' removes this handler so repeated reads do not stack handlers on a form.
      AddHandler _Progress.eCancelClicked, AddressOf _EnumFontFolder.eCancelRead

      ' The list is switched to batch add mode and emptied before the enumerator fills its font
      ' list.
      ctlFLV.pAddMode = ctlFontListview.eAddMode.Batch
      ctlFLV.mClearItems()

      _Logger.WriteLine("ReadFonts() start", False)
      ' All enumerator settings are assigned before ReadFontsBW is called: data source, progress
      ' form, root folder, subfolder flag and logger.
      _EnumFontFolder.pDataSource = cEnumFontFolder.eDataSource.InternalFileListArray

      _EnumFontFolder.pProgressForm = _Progress
      _EnumFontFolder.pRootFolder = pPath
      _EnumFontFolder.pReadSubfolders = bIncludeSubs
      _EnumFontFolder.pLogger = _Logger
      _EnumFontFolder.ReadFontsBW()

      ' ShowDialog is modal, so this call does not return until _Progress is closed, which
      ' FontEnumerationFinished does.
      If (bShowProgress) Then _Progress.ShowDialog()

   End Sub

   ''' <summary>
   ''' Only sets the flag that FontEnumerationFinished checks. Cancelling from the progress form
   ''' goes through the enumerator's eCancelRead instead.
   ''' </summary>
   Public Sub CancelRead()
      _CancelRead = True
   End Sub

#Region "font tool pane"

   ''' <summary>
   ''' Renames the font file behind a list row. It validates the new name, renames the font file and
   ''' then its metric file, and reports problems in a dialog. On success it updates the enumerator
   ''' entry, the row object and the info panel. The list item's own label edit is always cancelled.
   ''' </summary>
   Private Sub ctlFLV_eAfterLabelEdit(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles ctlFLV.eAfterLabelEdit
      Dim bSaveFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
      Dim lvi As OLVListItem = CType(ctlFLV.lv.Items(e.Item), OLVListItem)
      Dim FontListindex As Int32 = CType(lvi.RowObject, cFontListviewItem).pFontListIndex

      ' new file name
      Dim sNewName As String = e.Label
      Dim sExtension As String = Path.GetExtension(sNewName)
      Dim sNewNameNoExt As String = Path.GetFileNameWithoutExtension(sNewName)

      Dim sPrevName As String = ""
      Dim sCaption As String = ""
      Dim sContent As String = ""

      Dim dr As DialogResult
      Dim FF As cFontFamily

      Dim sOldFullName As String = ""
      Dim sOldPath As String = ""
      Dim sNewExt As String = ""
      Dim sNewPath As String = ""
      Dim sOldMetricFile As String = ""
      Dim sMetricExt As String = ""
      Dim sNewMetricFile As String = ""
      Dim bHasError As Boolean = False
      Dim sErrorDetail As String = ""
      Dim sStack As String = ""
      Dim oException As frmException = Nothing

      FF = _EnumFontFolder.pFontList(FontListindex)
      sPrevName = FF.pFullName

      ' WinForms gives a Nothing label when the user cancels the edit, so the old name is put back
      ' and nothing is renamed.
      If e.Label = Nothing Then
         ' canceled edit
         e.CancelEdit = True
         lvi.Text = sPrevName
         FF = Nothing
         Exit Sub
      End If

      sOldPath = FF.pFontFile
      sOldFullName = FF.pFullName
      sOldMetricFile = FF.sMetricFile
      sMetricExt = Path.GetExtension(sOldMetricFile)
      ' sNewExt holds the extension of the current font file. The new name must keep it,
      ' case-insensitively.
      sNewExt = FF.pFontFile
      sNewExt = Path.GetExtension(sNewExt)

      ' Bug 446 This was somewhat convoluted by the need to handle Type 1 fonts
      ' with PostScript names that differed from their files names.
      ' Support was removed for these fonts when we restructed the way we 
      ' handle Type 1 fonts in version 5.5.236, so renaming just the
      ' PFB file and leaving the PFM file alone is no longer valid.

      If sNewName.Length = 0 Then
         sCaption = "Please provide a proper filename for this font."
         sContent = "A filename cannot be blank."
      End If

      If sNewNameNoExt.Length = 0 Then
         sCaption = "Please provide a proper filename for this font."
         sContent = "The filename, without the extension, cannot be blank."
      End If


      If Not IsValidFileName(sNewName) And sContent.Length = 0 Then
         sCaption = "Please provide a proper filename for this font."
         sContent = "A filename cannot include the following characters: \/:*?""<>|."
      End If

      If Not sExtension.ToLower = sNewExt.ToLower And sContent.Length = 0 Then
         sCaption = "Please provide a proper filename for this font."
         sContent = "The new file name needs to have a " & sNewExt & " extension."
      End If

      ' The target folder is that of the current font file. When the family has no font file path,
      ' _CurrentPath is used instead.
      sNewPath = Path.Combine(If(sOldPath.Length > 0, Path.GetDirectoryName(sOldPath), _CurrentPath), sNewName)

      If File.Exists(sNewPath) Then
         sCaption = "File already exists."
         sContent = "The file " & sNewName & " already exists." & vbCrLf & vbCrLf & "Please provide a different filename."
      End If

      ' FILE NAMES ARE OK
      If sContent.Length = 0 Then

         ' The current font is uninstalled before either file on disk is renamed.
         UninstallCurrentFont()

         If sOldPath.Length > 0 Then

            sNewPath = Path.Combine(Path.GetDirectoryName(sOldPath), sNewName)
            Try
               My.Computer.FileSystem.RenameFile(sOldPath, Path.GetFileName(sNewPath))
            Catch ex As Exception
               sCaption = "Error renaming the font file!"
               sContent = "There was an error renaming the font file." & vbCrLf & vbCrLf & "from " & sOldPath & vbCrLf & "to " & sNewPath
               bHasError = True
               sStack = ex.StackTrace
               sErrorDetail = ex.Message
            End Try

         End If

         ' The metric file takes the new base name with its own extension. Example: "Old.pfb"
         ' renamed to "New.pfb" moves "Old.pfm" to "New.pfm". If this rename fails, the font file
         ' is renamed back to its old name, and any error from that undo is ignored.
         If sOldMetricFile.Length > 0 And Not bHasError Then
            sNewMetricFile = Path.ChangeExtension(sNewPath, sMetricExt)
            Try
               My.Computer.FileSystem.RenameFile(sOldMetricFile, Path.GetFileName(sNewMetricFile))
            Catch ex As Exception
               sCaption = "Error renaming the font metric file!"
               sContent = "There was an error renaming the metric file." & vbCrLf & vbCrLf & "from " & sOldMetricFile & vbCrLf & "to " & sNewMetricFile
               bHasError = True
               If sOldPath.Length > 0 Then
                  Try
                     My.Computer.FileSystem.RenameFile(sNewPath, Path.GetFileName(sOldPath))
                  Catch exUndo As Exception
                  End Try
               End If
               sStack = ex.StackTrace
               sErrorDetail = ex.Message
            End Try
         End If

      End If

      ' Validation problems show a warning dialog. Exceptions from renaming show frmException with
      ' the message and stack trace.
      Select Case True

         Case sContent.Length > 0 And Not bHasError

            dr = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sCaption, sContent, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Warning, TaskDialog.eSysIcons.Warning)

         Case sContent.Length > 0 And bHasError
            oException = New frmException(sCaption, sContent, "lvFonts.AfterLabelEdit()", sErrorDetail, sStack)
            oException.ShowDialog()
            oException = Nothing
      End Select


      ' if both filename and metric file were renamed successfully,
      ' update fontfamily object and listview
      If sContent.Length = 0 And Not bHasError Then
         _EnumFontFolder.pFontList(FontListindex).pFontFile = sNewPath
         _EnumFontFolder.pFontList(FontListindex).sMetricFile = sNewMetricFile
         CType(lvi.RowObject, cFontListviewItem).pFileName = sNewPath
         CType(lvi.RowObject, cFontListviewItem).pFileName = sNewPath
         ctlFLV.lv.RefreshItem(lvi)

         ' update info panel
         _FontInfoPanel.FontFile = sNewPath
         _FontInfoPanel.FontMetricFile = sNewMetricFile

         RaiseEvent eFontSelectionChanged(sOldFullName, _SelectedFont)

      End If

      FF = Nothing
      ' The label edit is cancelled even after a successful rename and the previous text is
      ' restored. RefreshItem above shows the updated row data.
      e.CancelEdit = True
      lvi.Text = sPrevName

   End Sub

   Private Sub ctlFLV_eMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlFLV.eMouseDown
      Dim Item As ListViewItem = Nothing
      Dim sPath As String = ""

      ' Right-clicking empty space finds no item and does nothing. Right-clicking an item shows
      ' the menu at the click point and remembers that item for the menu commands.
      Item = ctlFLV.lv.GetItemAt(e.X, e.Y)

      If e.Button = Windows.Forms.MouseButtons.Right AndAlso Not IsNothing(Item) Then
         mnuContext.Show(CType(sender, ListView), New Point(e.X, e.Y))
         _RightClickItem = Item
      End If

   End Sub

   Private Sub ctlFLV_eItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ctlFLV.eItemCheck
      Dim item As ListViewItem = ctlFLV.lv.Items(e.Index)
      ' CBool of CheckState gives True for Checked and Indeterminate and False for Unchecked.
      Dim bIsChecked As Boolean = CBool(e.NewValue)

      RaiseEvent FontCheckChanged(item, bIsChecked, _IsMassSelecting)

      ' The count moves by one per check event instead of being recounted.
      _SelectionCount += IIf(bIsChecked, 1, -1)

      ' do not update status bar during a batch selection

      If Not _ParentForm.pBatchSelectingFonts Then mUpdateStatusBar()

   End Sub

   Private Sub ctlFlV_eSelectedIndexChanged(sender As Object, e As EventArgs) Handles ctlFLV.eSelectedIndexChanged

      ' comes in here when changing selection in objectlistview either
      ' with the mouse or the keyboard.

      If Not _idleHandlerSet Then
         _idleHandlerSet = True
         AddHandler Application.Idle, AddressOf ctlFLV_SelectionFinished
      End If

   End Sub

   Private Sub ctlFLV_SelectionFinished(sender As Object, e As EventArgs)
      ' Comes in here after the last part of the selection process
      ' For point and click selection, this occurs after eSelectionIndexChanged.
      ' For selection with up/down keys and shift up/down, this occurs after
      ' the last eItemSelectionChanged event.

      _idleHandlerSet = False
      ' The handler unsubscribes itself first, so it runs exactly once for each burst of selection
      ' changes.
      RemoveHandler Application.Idle, AddressOf ctlFLV_SelectionFinished

      ' When the list is empty, the main form is told that no fonts are selected.
      If ctlFLV.lv.Items.Count > 0 Then
         SetFont()
      Else
         _ParentForm.SelectNoFonts()
      End If

      mUpdateStatusBar()

      RaiseEvent eFinishedSelectingFonts()

      Debug.Print("SelectionFinished")

   End Sub

   Private Sub ctlFLV_eItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ctlFLV.eItemSelectionChanged
      Dim oItem As ListViewItem = e.Item
      Dim bSelected As Boolean = e.IsSelected
      Dim bIsShiftSelection As Boolean = False
      Dim iLastSelIndex As Int32 = 0

      ' Holding only Shift, or a mass selection in progress, counts as a range selection. Only a
      ' plain selection moves the anchor stored in _LastSelectedIndex.
      bIsShiftSelection = ModifierKeys = Keys.Shift Or _IsMassSelecting

      _SelectionCount = ctlFLV.pSelectionCount

      If bSelected Then
         If Not bIsShiftSelection Then
            _LastSelectedIndex = e.Item.Index
         End If
      End If

      ' In Checkbox mode, FontCheckChanged comes from eItemCheck instead, so here it is raised
      ' only in Classic mode.
      If _LvSelectionMode = eLvSelectionMode.Classic Then
         RaiseEvent FontCheckChanged(oItem, bSelected, bIsShiftSelection)
      End If

   End Sub

#End Region

#Region "tree and file list selection event handlers"

   ''' <summary>
   ''' Picks the row whose font becomes current. With a single selection that row is used; with
   ''' several, the anchor row is used. Example: click row 3, then Shift-click row 7, and row 3's
   ''' font is shown. If the anchor is -1 or out of range, the indexer throws and row 0 is used.
   ''' SetFont then uninstalls the previous font, installs the new one, and updates the events, menu
   ''' captions and info panel.
   ''' </summary>
   Private Sub SetFont()
      Dim litem As ListViewItem = Nothing
      Dim lvi As OLVListItem = Nothing
      Dim iFliIndex As Int32 = -1
      Dim sTextToCopy As String = Nothing
      Dim FF As cFontFamily

      If ctlFLV.lv.SelectedItems.Count = 0 Then
         Exit Sub
      End If

      If ctlFLV.pSelectionCount = 1 Then
         lvi = ctlFLV.lv.SelectedItem
      Else
         Try
            lvi = CType(ctlFLV.lv.Items(_LastSelectedIndex), OLVListItem)
         Catch ex As Exception
            If ctlFLV.pSelectionCount > 0 Then lvi = CType(ctlFLV.lv.Items(0), OLVListItem)
         End Try
      End If

      If lvi Is Nothing Then Exit Sub

      iFliIndex = CType(lvi.RowObject, cFontListviewItem).pFontListIndex
      FF = _EnumFontFolder.pFontList(iFliIndex)

      ' The old font is uninstalled before _SelectedFont is replaced, so UninstallCurrentFont
      ' still acts on the previous family.
      UninstallCurrentFont()
      _SelectedFont = FF

      If FF.bRefreshInfo Then FF.bRefreshInfo = False

      InstallCurrentFont()

      RaiseEvent eFontSelectionChanged(sTextToCopy, _SelectedFont)

      ' set context menu Select... and Compare... text
      Me.mnuSelectFontName.Text = "Select '" & _SelectedFont.sFaceName & "' Fonts"
      ' The context menu captions name the selected family's face name and its vendor.
      Me.mnuSelectFontVendor.Text = "Select '" & _SelectedFont.pFontIndexRow.Vendor & "' Fonts"

      ' update info panel
      If _FontInfoPanel IsNot Nothing Then
         _FontInfoPanel.pFontFamily = FF
      End If

      PropertyGrid.Refresh()

   End Sub

   ''' <summary>
   ''' Toggling the checkbox rereads the last readable folder with the new subfolder setting.
   ''' </summary>
   Private Sub chkIncludeSub_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIncludeSub.CheckedChanged
      ReadFontFolder()
   End Sub

#End Region

#Region "tree view event handlers"

   Private Sub pcProperties_CloseClicked() Handles pcProperties.CloseClicked
      pFontPropertiesVisible = False
      RaiseEvent ePropertyPanelClosed()
   End Sub

   Private Sub lvTree_Initialize(ByVal sender As Object, ByVal e As InitializeEventArgs) Handles lvTree.Initialize

      ' Vista, Undefined, and Windows 7/8/10 all use ico_group16_7; only XP uses ico_group16.
      Select Case GetIconStyle()
         Case eIconStyle.XP
            _IconIndex = lvTree.AddCustomIcon(My.Resources.ico_group16)
         Case eIconStyle.Undefined, eIconStyle.Vista
            _IconIndex = lvTree.AddCustomIcon(My.Resources.ico_group16_7)
         Case eIconStyle.Windows78, eIconStyle.Windows10
            ' introducing rounded corners on Win 8 - so use custom icons
            _IconIndex = lvTree.AddCustomIcon(My.Resources.ico_group16_7)
      End Select

   End Sub

   Private Sub lvTree_NodeAdd(ByVal sender As Object, ByVal e As FolderViewEventArgs) Handles lvTree.NodeAdd
      Dim sPath As String = ""
      Dim iFileCount As Int32 = 0
      Dim sFileCount As String = iFileCount
      Dim iFontCount As Int32 = 0

      ' set IconIndex for font groups
      If _Mode = eFontListSelection.FontGroups Then
         e.Node.IconIndex = _IconIndex
      End If

   End Sub

   ''' <summary>
   ''' Has three outcomes. A non-file-system node or a zip file clears the list, the compare lists
   ''' and the counts. A folder on a device that is not ready clears the list and counts and stops.
   ''' Any other folder becomes LastSelectedNode and is read. LastSelectedNode therefore only ever
   ''' holds readable file-system nodes.
   ''' </summary>
   Private Sub lvTree_AfterSelect(ByVal sender As Object, ByVal e As FolderViewEventArgs) Handles lvTree.AfterSelect
      ' get list of all fonts in the selected path
      Dim alFontFiles As ArrayList = New ArrayList
      Dim cdirFontFiles As ArrayList = New ArrayList
      Dim oMain As frmMain = CType(Me.FindForm(), frmMain)
      Dim sPath As String = Nothing
      Dim bIsFileSystemOrDriveNode As Boolean = False
      Dim sPropPage As String = Nothing
      Dim sMsgText As String = Nothing

      ' this can occur
      If IsNothing(oMain) Then Exit Sub

      bIsFileSystemOrDriveNode = NodeIsFileSystem(e.Node)
      If bIsFileSystemOrDriveNode Then
         If NodeIsZipFile(e.Node) Then bIsFileSystemOrDriveNode = False
      End If

      Me.lvTree.Focus()

      ' for anything but a filesystem node
      ' like Drive A:\
      ' Control Panel, My Documents, MSoft Office Font Folder, etc.
      ' zip files, etc...
      If Not bIsFileSystemOrDriveNode Then

         ctlFLV.mClearItems()
         oMain.ctlTabCompareFonts.mClearFontCompareList()
         oMain.ctlTabCompareSelected.mClearFontCompareList()

         _CurrentPath = e.Node.Path
         _FontCount = 0
         _SelectionCount = 0
         RaiseEvent eFontSelectionChanged("", Nothing)
         mUpdateStatusBar()

      Else

         If Not cDirectory.IsDeviceReady(e.Node.Path) Then
            ctlFLV.mClearItems()
            _CurrentPath = e.Node.Path
            _FontCount = 0
            _SelectionCount = 0
            RaiseEvent eFontSelectionChanged("", Nothing)
            mUpdateStatusBar()
            Exit Sub
         End If

         LastSelectedNode = e.Node

         sPath = e.Node.Path
         _CurrentPath = sPath

         ReadFontFolder(sPath)
         SetPathCosmetics(sPath)
         Me.lvTree.Focus()

         If _RestoringSelectedFolder Then _RestoringSelectedFolder = False

      End If

   End Sub

   ''' <summary>
   ''' A pending rename or new-folder path in _RenamedOrNewNodePath takes precedence over pPath. In
   ''' font-groups mode the caption is always "Font Groups"; in uninstalled-fonts mode it shows the
   ''' path.
   ''' </summary>
   Private Sub SetPathCosmetics(ByVal pPath As String)

      If pPath Is Nothing Then Exit Sub

      Select Case _Mode

         Case eFontListSelection.FontGroups

            Me.pcFontFiles.Text = "Font Groups"
            If Not IsNothing(_RenamedOrNewNodePath) Then
               ctlPath.pFullPath = _RenamedOrNewNodePath
            Else
               ctlPath.pFullPath = pPath
            End If
            Exit Select

         Case eFontListSelection.UninstalledFonts
            If Not IsNothing(_RenamedOrNewNodePath) Then
               ctlPath.pFullPath = _RenamedOrNewNodePath
               Me.pcFontFiles.Text = _RenamedOrNewNodePath
            Else
               ctlPath.pFullPath = pPath
               Me.pcFontFiles.Text = pPath
            End If
            Exit Select
      End Select
   End Sub

   Private Sub lvTree_PopupContextMenu(ByVal sender As Object, ByVal e As PopupContextMenuEventArgs) Handles lvTree.PopupContextMenu
      Dim bIsFileSystem As Boolean
      Dim bIsFolder As Boolean
      Dim bIsMsFonts As Boolean = False
      Dim bIsFolderLink As Boolean
      Dim bIsSpecialFolder As Boolean
      Dim bIsRootNode As Boolean
      Dim node As FOVTreeNode = e.Node
      Dim sNodePath As String = node.Path

      ' Both the previously selected node and the clicked node are stored for the menu commands.
      _BeforeRightClicklNode = Me.lvTree.SelectedNode
      _RightClickNode = node

      bIsRootNode = node.Path = lvTree.RootFolder
      bIsFileSystem = NodeIsFileSystem(node)

      bIsFolder = node.IsFolder
      bIsFolderLink = ((node.GetAttributes(NodeAttributes.Link) And NodeAttributes.Link) <> 0)
      bIsSpecialFolder = node.IsSpecialFolder(SpecialFolders.Drives)

      ' this stuff only for fonts group console page
      bIsMsFonts = False
      ' A three-character path ending in ":\" at index 1, such as "D:\", is a drive root. Delete
      ' and Rename are hidden for it.
      If sNodePath.Length = 3 Then bIsMsFonts = sNodePath.Substring(1, 2) = ":\"

      ' these actions are only available to non-system, non-drive folders that
      ' are not shortcuts
      mnuFolderDeleteFolder.Visible = (bIsFolder And Not bIsMsFonts And Not bIsFolderLink And Not bIsSpecialFolder)
      mnuFolderRename.Visible = (bIsFolder And Not bIsMsFonts And Not bIsFolderLink And Not bIsSpecialFolder)

      ' new folder can be created inside any filesystem, non-link, non-system folder
      mnuFolderNewFolder.Visible = bIsFileSystem And Not bIsFolderLink And Not bIsSpecialFolder
      mnuFolderSep2.Visible = (bIsFileSystem Or bIsFolder) And Not bIsFolderLink And Not bIsSpecialFolder

      mnuFolderContextExplore.Visible = (bIsFileSystem Or bIsFolder) And Not bIsSpecialFolder

      ' for font groups tab, you cannot delete the root node or rename it
      If pFontListSelection = eFontListSelection.FontGroups And bIsRootNode Then
         mnuFolderDeleteFolder.Visible = False
         mnuFolderRename.Visible = False
      End If

      ' The tree's own menu is cancelled, and this control's menu is shown at the cursor.
      e.Cancel = True
      mnuFolderContext.Show(Control.MousePosition)

   End Sub

   Private Sub lvTree_BeforeLabelEdit(ByVal sender As Object, ByVal e As FolderViewNodeLabelEditEventArgs) Handles lvTree.BeforeLabelEdit
      UninstallCurrentFont()
   End Sub

   Private Sub lvTree_AfterLabelEdit(ByVal sender As Object, ByVal e As FolderViewNodeLabelEditEventArgs) Handles lvTree.AfterLabelEdit
      Dim sNewPath As String = ""

      ' get the full path of the newly renamed node
      ' so we can select it after the read fonts event
      sNewPath = e.Node.Path
      ' Replaces the last path segment with the edited label. Example: "C:\Fonts\Old" with label
      ' "New" becomes "C:\Fonts\New". An empty label keeps the node's path unchanged.
      If Not String.IsNullOrEmpty(e.Label) AndAlso Not IsNothing(Path.GetDirectoryName(sNewPath)) Then sNewPath = Path.Combine(Path.GetDirectoryName(sNewPath), e.Label)

      ' SetPathCosmetics prefers this path while it is set, whether it is reached from a selection
      ' change or from the rename branch below. Clearing it at the end makes later selections use
      ' the node path again.
      _RenamedOrNewNodePath = sNewPath

      ' select the new folder if we created it
      If Not IsNothing(_NewFolderNode) Then lvTree.SelectedNode = _NewFolderNode

      ' reads fonts
      ReadFontFolder()

      ' set the path in the paste if this node was a folder rename
      If _FolderAction = eFolderAction.Rename Then SetPathCosmetics(sNewPath)

      ' reset the folder action and the vars
      _FolderAction = eFolderAction.NewFolder
      _NewFolderNode = Nothing
      _RenamedOrNewNodePath = Nothing

   End Sub

   Private Sub lnkBadpath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkBadpath.LinkClicked
      Dim oMain As frmMain = CType(Me.FindForm, frmMain)
      ' Opens the options dialog at the font files page.
      oMain.ShowOptionsDialog(eOptionsPage.Fontfiles)
   End Sub

#End Region

   ''' <summary>
   ''' Set for each file by FontReadStart. FontRead uses it so the current-font label updates at the
   ''' same rate as the counter.
   ''' </summary>
   Dim _UpdateForm As Boolean = False

#Region "font adding functions"

   ''' <summary>
   ''' Returns False when the file is already in the font list, when ReadSingleFont throws, or when
   ''' it returns a negative index. Otherwise the new entry is loaded into the list view and True is
   ''' returned.
   ''' </summary>
   Public Function mAddFontByFileName(ByVal pFontPath As String) As Boolean
      Dim bFontWasAdded As Boolean = False
      Dim iFlvIndex As Int32 = -1

      If _EnumFontFolder.pFontList.FontExists(pFontPath) Then Return False

      Try
         iFlvIndex = _EnumFontFolder.ReadSingleFont(pFontPath)
      Catch ex As Exception
         iFlvIndex = -1
      End Try

      If iFlvIndex > -1 Then
         mLoadFontToListView(iFlvIndex)
         bFontWasAdded = True
      End If

      Return bFontWasAdded
   End Function

#End Region

   Public Sub mRefreshSelectionCounts()
      ctlFLV.mRefreshSelectionCounts()
   End Sub

#Region "ReadFonts Progress.Close"

#Region "Font Reading Events"

   ''' <summary>
   ''' Runs after the enumerator finishes. It unhooks cancel, loads the list unless the read was
   ''' cancelled, and closes the progress form, which ends ShowDialog in ReadFontFolder. It then
   ''' warns about missing Type 1 files, takes the counts from the list, restores the status bar,
   ''' optionally selects a font, closes the log and raises the events.
   ''' </summary>
   Private Sub _EnumFontFolder_FontEnumerationFinished() Handles _EnumFontFolder.FontEnumerationFinished
      Dim oForm1 As frmMain = CType(Me.FindForm(), frmMain)
      Dim sCaption As String = ""
      Dim sContent As String = ""
      Dim bShowMissingPfmMessage As Boolean = False

      If Not _Progress Is Nothing Then
         RemoveHandler _Progress.eCancelClicked, AddressOf _EnumFontFolder.eCancelRead
      End If
      _Logger.WriteLine("ReadFonts() end", False)

      If _CancelRead = False Then

         _Logger.WriteLine("LoadFontsToListView() start", False)

         oForm1.ctlTabCompareFonts.pIsDirty = True

         oForm1.oStatus.SetValues("Adding fonts to list...")

         ' we are reading into the usercontrol's listview
         ' so now let it load the fonts from its internal
         ' font list, applying all the filters as required
         mLoadFontsToListView()

         oForm1.oStatus.SetValues("")
         _Logger.WriteLine("LoadFontsToListView() end", False)

      End If


      If _Progress IsNot Nothing Then
         _Progress.Close()
         _Progress = Nothing
      End If

      If _EnumFontFolder.HasMissingPFB Then
         ' The warning shows unless the setting is off; it defaults to True. Ticking the dialog's
         ' verification box stores "0" so the message is not shown again.
         bShowMissingPfmMessage = oGlobal.Settings.GetBool(SettingKey.MsgShowPfbFileWarning, True)
         If bShowMissingPfmMessage Then
            sCaption = "There are missing Type 1 files in this folder."
            sContent = _ReadingPath.ToLower & vbCrLf & vbCrLf
            sContent &= "In order to view and print Type 1 fonts, each font must have a .PFM and .PFB file in the same folder." & vbCrLf & vbCrLf
            sContent &= "Please check this folder to make sure it contains .PFB and .PFM files for each font."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sCaption, sContent, "", "", "Don't show this message again.", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Error, TaskDialog.eSysIcons.Warning)
            If TaskDialog.cTaskDialog.VerificationChecked = True Then
               oGlobal.Settings.SetValue(SettingKey.MsgShowPfbFileWarning, "0")
            End If
         End If
      End If

      ' After a cancelled read the list, emptied before the read began, stays empty, so _FontCount
      ' becomes 0.
      _FontCount = ctlFLV.lv.Items.Count
      _SelectionCount = ctlFLV.pSelectionCount

      ' restore the south status
      oForm1.oStatus.State = StatusBarState.Normal

      If _RestoringSelectedFolder Then
         ' Only a folder being restored gets an automatic font selection, and only when the list
         ' has rows.
         If ctlFLV.lv.Items.Count > 0 Then SetFont()
      End If

      RaiseEvent eFolderPathChanged(_CurrentPath)

      ' An empty folder reports a Nothing selection so listeners clear their font display.
      If ctlFLV.lv.Items.Count = 0 Then
         RaiseEvent eFontSelectionChanged("", Nothing)
      End If

      If Not IsNothing(_aFiles) Then _aFiles = Nothing
      _aFiles = aFiles
      _Logger.CloseLog()

      _ReadingPath = ""
      mUpdateStatusBar()

      RaiseEvent eFinishedReadingFonts()

   End Sub

   Private Sub _EnumFontFolder_FontRead(ByVal pFilename As String, ByVal pFontName As String, ByVal pCount As Integer, ByVal pTotal As Integer) Handles _EnumFontFolder.FontRead
      ' Skipped unless FontReadStart marked this file for a visible update.
      If Not _UpdateForm Then Exit Sub
      _EnumFontFolder.pProgressForm.mSetCurrentfont(pFontName)
   End Sub

   Private Sub _EnumFontFolder_FontReadEnd(pFF As cFontFamily, pItemIndex As Integer) Handles _EnumFontFolder.FontReadEnd

      ' The same event as the end of a full read is raised after every single font.
      RaiseEvent eFinishedReadingFonts()

   End Sub

   Private Sub _EnumFontFolder_SetMessage(ByVal pLine1 As String, ByVal pLine2 As String, ByVal pLine3 As String) Handles _EnumFontFolder.SetMessage
      _EnumFontFolder.pProgressForm.mSetText(pLine1, pLine2, pLine3)
   End Sub

   Private Sub _EnumFontFolder_FontReadStart(ByVal pFilename As String, ByVal pCount As Integer, ByVal pTotal As Integer) Handles _EnumFontFolder.FontReadStart
      Dim c As Cursor = Me.Cursor
      Dim sMessage As String = ""
      Dim sStatus As String = ""
      Dim iStep As Int32 = 0
      Dim iModVal As Int32 = 0

      sMessage = "Reading file {0} of {1}"

      ' The update step depends on the total. Example: 250 files gives a step of 10, so updates
      ' happen at files 1, 10, 20, …, 250; 80 files update every file; more than 20000 update
      ' every 50th.
      Select Case pTotal
         Case 0 To 100
            iStep = 1
         Case 101 To 20000
            iStep = 10
         Case Is > 20000
            iStep = 50
      End Select

      ' The first and last files always update the form, so the progress display starts and ends
      ' on exact values.
      Select Case True
         Case pCount = 1
            _UpdateForm = True
         Case pCount = pTotal
            _UpdateForm = True
         Case Else
            _UpdateForm = (pCount Mod iStep = 0)
      End Select

      If Not _UpdateForm Then Exit Sub

      ' FormatNumber with zero decimals adds the locale's digit grouping, so the status reads like
      ' "Reading file 1,250 of 2,000".
      sStatus = String.Format(sMessage, FormatNumber(pCount, 0), FormatNumber(pTotal, 0))

      _EnumFontFolder.pProgressForm.mSetStatus(sStatus)
      _EnumFontFolder.pProgressForm.pCurrentFile = pFilename.ToLower
      _EnumFontFolder.pProgressForm.mSetProgressValue(pCount)

   End Sub

#End Region

#End Region

End Class

End Namespace
