' Context-menu handling for a font list (lvFonts) and a folder tree (lvTree) inside a user
' control. Most font-menu clicks are re-raised as control events so the host form does the work,
' while rename, copy/move, delete and the folder menu items act here directly. Fonts are found by
' the integer stored in each list item's Tag, used as an index into EnumFontFolder.FontList.
' Folder actions read the CShItem in the Tag of _RightClickNode, and most of them exit when that
' node is Nothing. _Mode switches between plain folders and font groups, which changes default
' names, status text, dialog wording and menu captions.
Imports WelteRia
Imports ExpTreeLib
Imports System.IO
Imports System.Collections
Imports PSTaskDialog
Namespace WelteRia
Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

    ''' <summary>
    ''' Each of these delegates has the usual sender/EventArgs click signature, so a menu handler
    ''' can pass its own sender and e to the matching event unchanged.
    ''' </summary>
    Public Delegate Sub eMnuSelectAll_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuDelete_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuInstall_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuPrint_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuProperties_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuRefresh_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuRename_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Filters
    Public Delegate Sub emnuSelectFamilyDecorative_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilyMonospaced_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilySansSerif_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilyScript_ClickEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

    'The font check changed delegate
    Public Delegate Sub FontCheckChangedEventHandler(ByVal pLI As System.Windows.Forms.ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean)

    'The font selection changed delegate
    Public Delegate Sub FontSelectionChangedEventHandler(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily)

    'The folder path changed event handler
    Public Delegate Sub FolderPathChangedEventHandler(ByVal pFolderPath As String)

    'The property panel closed event handler
    Public Delegate Sub PropertyPanelClosedEventHandler()

    'The Control Loading event handler
    Public Delegate Sub eControlLoadingEventHandler(ByVal pMessage As String)

    ''' <summary>
    ''' Holds the fonts read from the current folder; the rename, show-in-Explorer and copy/move
    ''' code all index its FontList with an lvFonts item's Tag.
    ''' </summary>
    Friend WithEvents EnumFontFolder As cEnumFontFolder

    ''' <summary>
    ''' UninstalledFonts means plain folders and FontGroups means font-group folders;
    ''' GenerateNewFolderName, SetUpRoot, SetUpMenus and folder deletion branch on this value.
    ''' </summary>
    Public _Mode As FontListSelection = FontListSelection.UninstalledFonts
    Public _IsMassSelecting As Boolean = False
    Public _FontPropertiesVisible As Boolean = True
    Public _CurrentPath As String = ""
    ''' <summary>
    ''' CopyFonts refreshes _FontCount and _SelectionCount from lvFonts after an OK copy or move,
    ''' just before UpdateStatusBar runs.
    ''' </summary>
    Public _FontCount As Integer = 0
    Public _SelectionCount As Integer = 0
    Public _SelectionCounts As New cSelectionCounts
    Public _ToolstripPrevText As String = ""
    Public _ListItems As New ArrayList
    Public _SplittersSet As Boolean = False

    Private bCancelRead As Boolean = False
    Private aDir As New cDirectory()
    Private sCurrentPath As String = ""

#End Region

    ''' <summary>
    ''' The global oGlobal is created only when it is still Nothing, so a later instance reuses the
    ''' existing object instead of replacing it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        If oGlobal Is Nothing Then
            oGlobal = New cGlobal()
        End If
    End Sub

#Region "Events"

    ''' <summary>
    ''' The style, format and family filter items only forward the click, so what each filter
    ''' selects is decided by whoever handles the raised event.
    ''' </summary>
    Private Sub mnuSelectStyleRegular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleRegular.Click
        RaiseEvent emnuSelectStyleRegular_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleBold.Click
        RaiseEvent emnuSelectStyleBold_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleItalic.Click
        RaiseEvent emnuSelectStyleItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBoldItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleBoldItalic.Click
        RaiseEvent emnuSelectStyleBoldItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatTrueType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFormatTrueType.Click
        RaiseEvent emnuSelectFormatTrueType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatOpenType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFormatOpenType.Click
        RaiseEvent emnuSelectFormatOpenType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatType1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFormatType1.Click
        RaiseEvent emnuSelectFormatType1_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyDecorative_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilyDecorative.Click
        RaiseEvent emnuSelectFamilyDecorative_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyMonospaced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilyMonospaced.Click
        RaiseEvent emnuSelectFamilyMonospaced_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySansSerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilySansSerif.Click
        RaiseEvent emnuSelectFamilySansSerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilySerif.Click
        RaiseEvent emnuSelectFamilySerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilyScript.Click
        RaiseEvent emnuSelectFamilyScript_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilySymbol.Click
        RaiseEvent emnuSelectFamilySymbol_Click(sender, e)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        RaiseEvent emnuPrint_Click(sender, e)
    End Sub

    Private Sub mnuUninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUninstall.Click
        RaiseEvent emnuUninstall_Click(sender, e)
    End Sub

    Private Sub mnuInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstall.Click
        RaiseEvent emnuInstall_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Select-all is raised before install so that the install handler runs with every item
    ''' selected; if the two were swapped, only the earlier selection would be installed.
    ''' </summary>
    Private Sub mnuInstallAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstallAll.Click
        RaiseEvent eMnuSelectAll_Click(sender, e)
        RaiseEvent emnuInstall_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Same order as Install All: select everything first, then raise uninstall.
    ''' </summary>
    Private Sub mnuUninstallAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUninstallAll.Click
        RaiseEvent eMnuSelectAll_Click(sender, e)
        RaiseEvent emnuUninstall_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Delete is carried out in this control by DeleteFonts rather than passed on as an event.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteFonts()
    End Sub

    ''' <summary>
    ''' Installed fonts are refused with an information dialog. For any other font the item text
    ''' becomes the bare file name (C:\Fonts\abc.ttf becomes abc.ttf), so the user edits the file
    ''' name and not the font's display name.
    ''' </summary>
    Private Sub mnuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        Dim mbSuccess As Boolean

        Dim oRK As DialogResult
        Dim oFont As cFontFamily
        Dim sFilePath As String = ""
        Dim sFullName As String = ""

        Dim sTitle As String = ""
        Dim sDetail As String = ""

        mbSuccess = True
        oFont = EnumFontFolder.FontList(_RightClickItem.Tag)
        sFullName = oFont.sFullName
        sFilePath = oFont.sFontFile
        sFilePath = IO.Path.GetFileName(sFilePath)

        If oFont.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed Then
            sTitle = "This font cannot be renamed."
            sDetail = "The font """ & sFullName & """ is currently installed cannot be renamed."
            ' These cTaskDialog settings are static and apply to the next MessageBox, which is why
            ' each dialog in this control sets them again just before it is shown.
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            oRK = cTaskDialog.MessageBox(oGlobal.appName, sTitle, sDetail, "", "", "", _
             eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            mbSuccess = False

        End If
        oFont = Nothing

        If mbSuccess Then
            _RightClickItem.Text = sFilePath

            ' In-place editing of list items needs LabelEdit switched on before BeginEdit is
            ' called.
            lvFonts.LabelEdit = True
            _RightClickItem.BeginEdit()

        End If


    End Sub

    ''' <summary>
    ''' The four copy/move items share CopyFonts and differ only in the eCopyMoveMode they pass.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        CopyFonts(eCopyMoveMode.CopyToFolder)
    End Sub

    Private Sub mnuMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMove.Click
        CopyFonts(eCopyMoveMode.MoveToFolder)
    End Sub

    Private Sub mnuCopyToFontGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyToFontGroup.Click
        CopyFonts(eCopyMoveMode.CopyToGroup)
    End Sub

    Private Sub mnuMoveToFontGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveToFontGroup.Click
        CopyFonts(eCopyMoveMode.MoveToGroup)
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties.Click
        RaiseEvent emnuProperties_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Works on the first selected item rather than on the right-clicked one, and looks up its font
    ''' file through the Tag index.
    ''' </summary>
    Private Sub mnuShowInWindowsExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowInWindowsExplorer.Click

        Dim nIndex As Integer = 0
        Dim oFont As cFontFamily
        Dim sFontFile As String

        nIndex = lvFonts.SelectedItems(0).Tag

        oFont = EnumFontFolder.FontList(nIndex)
        sFontFile = oFont.sFontFile
        ShowInWindowsExplorer(sFontFile, ProcessWindowStyle.Normal)

        oFont = Nothing

    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RaiseEvent emnuRefresh_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Creates a folder with a free name under the right-clicked folder, refreshes that node's
    ''' shell item, then finds the new child node and opens it for renaming. Any failure is shown in
    ''' frmException with the exception message and stack trace.
    ''' </summary>
    Private Sub mnuFolderNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderNewFolder.Click
        Dim oCsi As CShItem = Nothing
        Dim oFE As frmException = Nothing
        Dim oNode As TreeNode
        Dim sParentFolder As String = Nothing
        Dim sNewFolder As String = Nothing
        Dim sNewFolderPath As String = Nothing

        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Dim sExceptMsg As String = ""
        Dim sExceptStackTrace As String = ""

        If IsNothing(_RightClickNode) Then Exit Sub
        oNode = _RightClickNode
        oCsi = _RightClickNode.Tag

        If Not oCsi.IsFolder Then Exit Sub
        sParentFolder = oCsi.Path

        sNewFolder = CStr(GenerateNewFolderName(sParentFolder))
        sNewFolderPath = IO.Path.Combine(sParentFolder, sNewFolder)


        Try
            IO.Directory.CreateDirectory(sNewFolderPath)

            'Refresh the current node
            oCsi.UpdateRefresh(False, True)

            ' Expanding after the refresh makes the new child node appear. The match ignores case,
            ' as Windows file names do.
            oNode.Expand()

            Dim oChildNode As TreeNode

            For Each oChildNode In oNode.Nodes
                If oChildNode.Text.ToUpper = sNewFolder.ToUpper Then
                    oChildNode.BeginEdit()
                    Exit For
                End If
            Next

        Catch oExcept As Exception
            sTitle = "Could not create directory."
            sMsg = "Count not create the directory " & vbCrLf & vbCrLf & sNewFolderPath
            sExceptMsg = oExcept.Message
            sExceptStackTrace = oExcept.StackTrace

            oFE = New frmException(sTitle, sMsg, "mnuFolderNewFolder_Click()", _
            sExceptMsg, sExceptStackTrace)
            oFE.ShowDialog()
            oFE = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Returns a child name not yet taken under sParent. The base name is "New Group" in FontGroups
    ''' mode and "New Folder" in UninstalledFonts mode, with a counter added after the first try. If
    ''' "New Folder" and "New Folder 1" already exist, the candidates run "New Folder", "New Folder
    ''' 1", "New Folder 2", and the result is "New Folder 2".
    ''' </summary>
    Private Function GenerateNewFolderName(ByVal sParent As String)
        Dim sChildFldr As String = Nothing
        Dim sName As String = Nothing
        Dim nIndex As Integer = 0
        Dim bExists As Boolean = False

        ' The loop ends once Directory.Exists reports the candidate as absent; bExists is set at
        ' that moment.
        Do Until bExists

            Select Case _Mode

                Case FontListSelection.FontGroups
                    sName = "New Group"

                Case FontListSelection.UninstalledFonts
                    sName = "New Folder"

            End Select

            ' sName is reset to the base name on every pass, so the suffix replaces the last one
            ' and never piles up, as in "New Folder 1 2".
            sName = CStr(IIf(nIndex > 0, sName & " " & CStr(nIndex), sName))
            sChildFldr = IO.Path.Combine(sParent, sName)

            If Not IO.Directory.Exists(sChildFldr) Then
                bExists = True
            Else
                nIndex += 1
            End If

        Loop

        Return sName

    End Function

    ''' <summary>
    ''' Reloads the right-clicked shell item's children through ExpandANode, then makes that node
    ''' the tree's selected node.
    ''' </summary>
    Private Sub mnuFolderRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderRefresh.Click
        If IsNothing(_RightClickNode) Then Exit Sub
        Dim oCsi As CShItem

        oCsi = _RightClickNode.Tag


        lvTree.ExpandANode(oCsi)
        lvTree.tv1.SelectedNode = _RightClickNode


    End Sub

    ''' <summary>
    ''' Opens the shell property sheet for the right-clicked folder's path; items that are not
    ''' folders are ignored.
    ''' </summary>
    Private Sub mnuFolderProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderProperties.Click
        Dim oP As New cPropertySheet
        Dim oCsi As CShItem

        If IsNothing(_RightClickNode) Then Exit Sub
        oCsi = _RightClickNode.Tag
        If Not oCsi.IsFolder Then Exit Sub

        oP.sFileName = oCsi.Path
        oP.ShowProperties()

    End Sub

    ''' <summary>
    ''' Counts the files and subfolders under the folder, recursively and with "*.*", while a wait
    ''' cursor and status text are shown. It then asks for confirmation with a summary of the
    ''' contents. On Yes the folder goes through the shell delete, and the tree node is removed only
    ''' when no exception occurred.
    ''' </summary>
    Private Sub mnuFolderDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderDeleteFolder.Click

        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Dim sDetail As String = ""
        Dim sExceptMsg As String = ""
        Dim sExceptStackTrace As String = ""
        Dim oRK As DialogResult
        Dim oCsi As CShItem
        Dim oCDir As cDirectory = Nothing
        Dim oInfo As DirectoryInfo = Nothing
        Dim bError As Boolean = False
        ' The host form is assumed to be frmMain, because its oStatus and Cursor are used for
        ' progress feedback.
        Dim oForm As frmMain = Me.FindForm
        Dim oFE As frmException = Nothing
        Dim sPath As String

        oRK = DialogResult.None

        If IsNothing(_RightClickNode) Then Exit Sub
        oCsi = _RightClickNode.Tag
        If Not oCsi.IsFolder Then Exit Sub

        ' SaveState and RestoreState bracket each temporary status message, so the earlier status
        ' text comes back afterwards.
        oForm.oStatus.SaveState()

        Select Case _Mode
            Case FontListSelection.FontGroups
                oForm.oStatus.SetValues("Reading font group structure...")

            Case FontListSelection.UninstalledFonts

                oForm.oStatus.SetValues("Reading folder structure...")

        End Select

        oForm.Cursor = Cursors.WaitCursor

        sPath = oCsi.Path

        oCDir = New cDirectory(sPath)

        oCDir.IncludeSubdirectories = True
        oCDir.Extensions.Add("*.*")
        oCDir.GetFileFolderCounts()

        oForm.oStatus.RestoreState()
        oForm.Cursor = Cursors.Default

        sTitle = "Are you sure you want to delete this folder?"
        sDetail = sPath & vbCrLf & vbCrLf

        ' Select Case True takes the first case that holds. With 3 files and 1 subfolder the text
        ' reads "This folder contains 3 files and 1 folder."; with neither, only the path is
        ' shown.
        Select Case True

            Case oCDir.FileCount > 0 And oCDir.FolderCount > 0
                sDetail &= "This folder contains {0} file{1} and {2} folder{3}."
                sDetail = String.Format(sDetail, oCDir.FileCount, _
                IIf(oCDir.FileCount > 1, "s", ""), _
                oCDir.FolderCount, IIf(oCDir.FolderCount > 1, "s", ""))
                sDetail &= vbCrLf & vbCrLf

            Case oCDir.FileCount > 0
                sDetail &= "This folder contains {0} file{1}."
                sDetail = String.Format(sDetail, oCDir.FileCount, _
                IIf(oCDir.FileCount > 1, "s", ""))
                sDetail &= vbCrLf & vbCrLf

            Case oCDir.FolderCount > 0
                sDetail &= "This folder contains {0} folder{1}."
                sDetail = String.Format(sDetail, oCDir.FolderCount, _
                IIf(oCDir.FolderCount > 1, "s", ""))
                sDetail &= vbCrLf & vbCrLf

            Case oCDir.FileCount = 0 And oCDir.FolderCount = 0
                sDetail = sDetail

        End Select

        ' In font-group mode the finished text is reworded, so the plural "folders" becomes "font
        ' groups" and the singular becomes "font group".
        If _Mode = FontListSelection.FontGroups Then
            sDetail = sDetail.Replace("folders", "font groups")
            sDetail = sDetail.Replace("folder", "font group")
        End If

        cTaskDialog.ForceEmulationMode = True
        cTaskDialog.UseToolWindowOnXP = False
        oRK = cTaskDialog.MessageBox(oGlobal.appName, sTitle, sDetail, "", "", "", _
                eTaskDialogButtons.YesNo, eSysIcons.Information, eSysIcons.Information)

        If oRK = DialogResult.Yes Then

            oForm.oStatus.SaveState()
            Select Case _Mode
                Case FontListSelection.FontGroups
                    oForm.oStatus.SetValues("Deleting font group..")
                Case FontListSelection.UninstalledFonts
                    oForm.oStatus.SetValues("Deleting folder..")
            End Select
            oForm.Cursor = Cursors.WaitCursor

            ' UninstallCurrentFont runs before the directory is removed, the same order CopyFonts
            ' uses before a move.
            UninstallCurrentFont()

            Try
                ' The folder goes to the Recycle Bin with the shell's own progress and confirm
                ' dialogs. A cancel in those dialogs throws, so the node is kept and no error shows.
                My.Computer.FileSystem.DeleteDirectory(sPath, FileIO.UIOption.AllDialogs, _
                FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.ThrowException)

            Catch oCancel As OperationCanceledException
                ' A cancel in the shell dialogs puts the status and cursor back and leaves before
                ' the node removal, so the tree still shows the folder.
                oForm.oStatus.RestoreState()
                oForm.Cursor = Cursors.Default
                Exit Sub
            Catch oExcept As Exception
                sExceptMsg = oExcept.Message
                sExceptStackTrace = oExcept.StackTrace
                bError = True
            End Try


            oForm.oStatus.RestoreState()
            oForm.Cursor = Cursors.Default


            ' The tree node is removed only after a successful delete. A failure keeps the node
            ' and shows frmException, worded for font groups in that mode.
            If Not bError Then
                lvTree.tv1.Nodes.Remove(_RightClickNode)

            Else
                sTitle = "Error deleting folder."
                sMsg = "Printer's Apprentice could not delete the following folder: " & vbCrLf & vbCrLf & sPath & "."

                If _Mode = FontListSelection.FontGroups Then
                    sTitle = sTitle.Replace("folder", "font group")
                    sMsg = sMsg.Replace("folder", "font group")
                End If


                oFE = New frmException(sTitle, sMsg, _
                "ctlFontFiles.mnuFolderDeleteFolder_Click()", _
                sExceptMsg, sExceptStackTrace)
                oFE.ShowDialog()
                oFE = Nothing

            End If


        End If

        oCDir = Nothing

    End Sub

    ''' <summary>
    ''' Starts in-place editing of the right-clicked folder node's label; nodes that are not folders
    ''' are ignored.
    ''' </summary>
    Private Sub mnuFolderRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderRename.Click
        Dim oCsi As CShItem
        Dim oNode As TreeNode

        If IsNothing(_RightClickNode) Then Exit Sub
        oCsi = _RightClickNode.Tag
        If Not oCsi.IsFolder Then Exit Sub

        oNode = _RightClickNode

        oNode.BeginEdit()

    End Sub

    ''' <summary>
    ''' Opens the right-clicked item's path through RunApplication in a normal window.
    ''' </summary>
    Private Sub mnuFolderContextExplore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuFolderContextExplore.Click
        Dim oCsi As CShItem
        Dim sPath As String

        If IsNothing(_RightClickNode) Then Exit Sub
        oCsi = _RightClickNode.Tag

        sPath = oCsi.Path

        RunApplication(sPath, ProcessWindowStyle.Normal)

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' For group modes, checks first that the Font Groups path is valid. An empty list only gets an
    ''' information dialog. Otherwise it collects the chosen fonts into frmAddtoFontGroup and shows
    ''' it modally, then fixes up selection, counts and the status bar based on the dialog result.
    ''' </summary>
    Public Sub CopyFonts(ByVal pMode As eCopyMoveMode)
        Dim bAdd As Boolean
        Dim oFrm As frmAddtoFontGroup
        Dim nCheckedCount As Integer
        Dim nIndex As Integer
        Dim nItemCount As Integer
        Dim oRK As DialogResult
        Dim nSelIndex As Integer
        Dim oFonts As cFontFamilyCollection
        Dim oFont As cFontFamily = Nothing
        Dim oItem As ListViewItem
        Dim oLV As ListView = Nothing

        oItem = Nothing
        nCheckedCount = 0
        oFonts = Nothing
        nSelIndex = -1
        bAdd = False
        nIndex = -1
        oLV = lvFonts
        oFonts = EnumFontFolder.FontList
        nCheckedCount = oLV.CheckedItems.Count

        Dim oClosestItem As ListViewItem
        Dim oResult As DialogResult
        Dim sDetail As String
        Dim sTitle As String = ""
        sDetail = ""
        oClosestItem = Nothing

        ' Group modes stop here with a warning when oGlobal.FontGroup is not valid, before any
        ' selection or install state is touched.
        If pMode = eCopyMoveMode.CopyToGroup Or pMode = eCopyMoveMode.MoveToGroup Then
            If Not oGlobal.FontGroup.pIsValid Then
                cTaskDialog.ForceEmulationMode = True
                cTaskDialog.UseToolWindowOnXP = False
                sTitle = "The Font Groups folder is missing or invalid."
                sDetail = "Use the Font Groups tab on the Options screen to specify a path for the Font Groups folder."
                cTaskDialog.ForceEmulationMode = True
                cTaskDialog.UseToolWindowOnXP = False
                cTaskDialog.MessageBox(oGlobal.appName, sTitle, sDetail, "", "", "", _
                eTaskDialogButtons.OK, eSysIcons.Warning, eSysIcons.Information)
                Exit Sub
            End If
        End If

        nItemCount = lvFonts.Items.Count

        If nItemCount = 0 Then
            sTitle = "This folder is empty."
            Select Case pMode
                Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                    sDetail = "There are no fonts in this folder to copy."
                Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                    sDetail = "There are no fonts in this folder to move."
            End Select
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            oRK = cTaskDialog.MessageBox(oGlobal.appName, sTitle, sDetail, "", "", "", _
            eTaskDialogButtons.OK, eSysIcons.Question, eSysIcons.Information)

        Else
            ' The nearest unselected item is found before anything changes, so it is still known
            ' as a place to move the selection if a move takes the selected items out of the list.
            oClosestItem = SelectClosestUnselectedItem(lvFonts)

            ' For a move, the current font is uninstalled and the selection cleared before the
            ' dialog runs.
            If pMode = eCopyMoveMode.MoveToFolder Or pMode = eCopyMoveMode.MoveToGroup Then
                UninstallCurrentFont()
                _ParentForm.SelectNoFonts(False)
            End If

            oFrm = New frmAddtoFontGroup(pMode, pCurrentPath)
            oFrm.pHostForm = Me.FindForm

            For Each oItem In oLV.Items
                bAdd = False
                ' And binds tighter than Or, so this reads Checked Or (Selected And nothing is
                ' checked). With 2 checked items and 1 selected unchecked item, only the 2 checked
                ' ones are added; selection counts only when no box is checked.
                If oItem.Checked Or oItem.Selected And nCheckedCount = 0 Then
                    nIndex = CInt(oItem.Tag)
                    oFont = oFonts(nIndex)

                    ' Only OpenType, TrueType, TrueType collection and Type1 fonts are passed to
                    ' the dialog; Unknown and PrinterDevice entries are skipped.
                    Select Case oFont.nFontType
                        Case FontType.OpenType, FontType.TrueType, _
                        FontType.TrueTypeCollection, FontType.Type1
                            bAdd = True
                        Case FontType.Unknown, FontType.PrinterDevice
                            bAdd = False
                    End Select

                    If bAdd Then oFrm.pFonts.Add(oFont)
                End If
            Next

            oFont = Nothing
            oItem = Nothing

            ' Layout on the two compare tabs is suspended while the modal dialog runs and resumed
            ' after either result.
            _ParentForm.ctlTabCompareFonts.SuspendLayout()
            _ParentForm.ctlTabCompareSelected.SuspendLayout()

            oResult = oFrm.ShowDialog()

            ' On OK the selection moves to the remembered nearest item, or to the first item if
            ' there is none. An empty list calls SelectNoFonts instead. Then the counts and status
            ' bar are refreshed.
            If oResult = DialogResult.OK Then
                If lvFonts.Items.Count > 0 Then
                    If Not IsNothing(oClosestItem) Then
                        oClosestItem.Selected = True
                        oClosestItem.EnsureVisible()
                    Else
                        Try
                            lvFonts.Items(0).Selected = True
                            lvFonts.Items(0).EnsureVisible()
                        Catch oExcept As Exception
                        End Try
                    End If
                Else
                    _ParentForm.SelectNoFonts()
                End If

                _FontCount = lvFonts.Items.Count
                _SelectionCount = lvFonts.CheckedItems.Count
                UpdateStatusBar()
            Else
                ' On cancel the current selection is switched off and on again, so the list raises
                ' its selection-change events once more for that item.
                If lvFonts.Items.Count > 0 Then
                    If lvFonts.SelectedItems.Count > 0 Then
                        Try
                            nSelIndex = lvFonts.SelectedItems(0).Index
                            lvFonts.Items(nSelIndex).Selected = False
                            lvFonts.Items(nSelIndex).Selected = True
                        Catch oExcept As Exception
                        End Try
                    End If
                End If
            End If

            _ParentForm.ctlTabCompareFonts.ResumeLayout()
            _ParentForm.ctlTabCompareSelected.ResumeLayout()
        End If

    End Sub

    ''' <summary>
    ''' Only FontGroups mode does anything here. A valid group path becomes the tree root and the
    ''' main split is shown. Otherwise the split is hidden and a full-size bad-path panel appears,
    ''' with a link over the word "Options" that starts at its index in the message and spans its 7
    ''' characters.
    ''' </summary>
    Public Sub SetUpRoot()
        Dim oCsi As CShItem
        Dim sMsg As String
        Dim sFontGroupFolder As String = oGlobal.FontGroupFolder
        sMsg = ""

        Select Case _Mode
            Case FontListSelection.UninstalledFonts

            Case FontListSelection.FontGroups
                If oGlobal.FontGroup.pIsValid Then
                    oCsi = CShItem.GetCShItem(sFontGroupFolder)
                    lvTree.RootItem = oCsi
                    pnlBadPath.Visible = False
                    spcMain.Visible = True
                Else
                    spcMain.Visible = False
                    pnlBadPath.Visible = True
                    pnlBadPath.Dock = DockStyle.Fill
                    sMsg = "The Font Group path is bad or invalid. Use the Options dialog to set the Font Group path."
                    lnkBadpath.Text = sMsg
                    lnkBadpath.Links.Clear()
                    lnkBadpath.Links.Add(sMsg.IndexOf("Options"), "Options".Length)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Selects the first item that is neither selected nor checked and returns True, or returns
    ''' False if there is none. Other items keep their current selection.
    ''' </summary>
    Public Function SelectFirstUnselectedFont() As Boolean
        Dim bFound As Boolean = False
        Dim oItem As ListViewItem

        For Each oItem In lvFonts.Items
            If Not oItem.Selected And Not oItem.Checked Then
                oItem.Selected = True
                bFound = True
                Return bFound
            End If
        Next

        Return bFound

    End Function

    ''' <summary>
    ''' UninstalledFonts keeps the captions the menus already have; FontGroups relabels the
    ''' install-all and folder items so they speak of font groups.
    ''' </summary>
    Private Sub SetUpMenus()
        Select Case _Mode
            Case FontListSelection.UninstalledFonts

            Case FontListSelection.FontGroups
                mnuInstallAll.Text = "Install All Fonts In Font Group..."
                mnuUninstallAll.Text = "Uninstall All Fonts In Font Group..."
                mnuFolderNewFolder.Text = "New Font Group"
                mnuFolderDeleteFolder.Text = "Delete Font Group"
                mnuFolderRename.Text = "Rename Font Group"
        End Select
    End Sub

#End Region

End Class
End Namespace
