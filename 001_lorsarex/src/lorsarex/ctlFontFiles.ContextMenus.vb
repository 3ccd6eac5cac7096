' Builds the context menus for the font list and the folder tree. Most menu items only raise a
' matching public event, so the host form does the work. Rename, copy/move, show-in-folder and all
' folder commands are handled here. Those handlers share the control's fields: _RightClickItem and
' _RightClickNode, which must already hold the clicked item or node; _Mode, which switches wording
' and behaviour between plain folders and font groups; and _FolderAction, which records whether a
' pending tree label edit is a new folder or a rename. Status-bar text is bracketed with
' SaveState/RestoreState on the host frmMain, so a message set during a long step is put back
' afterwards.
Option Explicit On

Imports LogicNP.FolderViewControl
Imports System.IO
Imports BrightIdeasSoftware
Imports lorsarex.uemanager

Namespace lorsarex
Partial Public Class ctlFontFiles
    Inherits UserControl

    ''' <summary>
    ''' Signatures for the control's public events. The menu-click ones keep the standard
    ''' sender/EventArgs shape, so a host can attach ordinary click handlers to them.
    ''' </summary>
    Public Delegate Sub eControlLoadingEventHandler(ByVal pMessage As String)
    Public Delegate Sub eFinishedReadingFontsEventHandler()
    Public Delegate Sub eFinishedSelectingFontsEventHandler()
    Public Delegate Sub eFontSelectionChangedEventHandler(ByVal sFontTitle As String, pSelectedFont As cFontFamily)
    Public Delegate Sub ePropertyPanelClosedEventHandler()
    Public Delegate Sub eFolderPathChangedEventHandler(ByVal pFolderPath As String)
    Public Delegate Sub emnuSelectFontName_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFontVendor_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFormatOpenType_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFormatTrueType_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFormatType1_ClickEventHandler(sender As Object, e As EventArgs)
    Public Delegate Sub emnuSelectFamilyDecorative_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilyMonospaced_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilySansSerif_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilyScript_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilySerif_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilySymbol_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectColumns_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Check-change notifications carry the list item, its new check state, and a flag telling
    ''' listeners whether the change is part of a bulk select or deselect.
    ''' </summary>
    Public Delegate Sub FontCheckChangedEventHandler(ByVal pLI As ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean)
    Public Delegate Sub emnuPrint_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuDelete_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuInstall_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectNone_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuRefresh_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuProperties_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuRename_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub eMnuSelectAll_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleRegular_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleBold_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleItalic_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleBoldItalic_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub emnuUninstall_ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#Region " Right Click Context Menu "

    ''' <summary>
    ''' The selection menus act on nothing here. Each one raises its event with the original menu
    ''' item as sender and leaves the selection logic to the host.
    ''' </summary>
    Private Sub mnuSelectFontName_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFontName.Click
        RaiseEvent emnuSelectFontName_Click(sender, e)
    End Sub

    Private Sub mnuSelectFontVendor_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFontVendor.Click
        RaiseEvent emnuSelectFontVendor_Click(sender, e)
    End Sub

    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectNone.Click
        RaiseEvent emnuSelectNone_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleRegular_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectStyleRegular.Click
        RaiseEvent emnuSelectStyleRegular_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBold_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectStyleBold.Click
        RaiseEvent emnuSelectStyleBold_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleItalic_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectStyleItalic.Click
        RaiseEvent emnuSelectStyleItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBoldItalic_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectStyleBoldItalic.Click
        RaiseEvent emnuSelectStyleBoldItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatTrueType_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFormatTrueType.Click
        RaiseEvent emnuSelectFormatTrueType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatOpenType_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFormatOpenType.Click
        RaiseEvent emnuSelectFormatOpenType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatType1_Click(sender As System.Object, e As EventArgs) Handles mnuSelectFormatType1.Click
        RaiseEvent emnuSelectFormatType1_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyDecorative_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFamilyDecorative.Click
        RaiseEvent emnuSelectFamilyDecorative_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyMonospaced_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFamilyMonospaced.Click
        RaiseEvent emnuSelectFamilyMonospaced_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySansSerif_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFamilySansSerif.Click
        RaiseEvent emnuSelectFamilySansSerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySerif_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFamilySerif.Click
        RaiseEvent emnuSelectFamilySerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyScript_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFamilyScript.Click
        RaiseEvent emnuSelectFamilyScript_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySymbol_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectFamilySymbol.Click
        RaiseEvent emnuSelectFamilySymbol_Click(sender, e)
    End Sub

    Private Sub mnuSelectColumns_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuSelectColumns.Click
        RaiseEvent emnuSelectColumns_Click(sender, e)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuPrint.Click
        RaiseEvent emnuPrint_Click(sender, e)
    End Sub

    Private Sub mnuUninstall_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuUninstall.Click
        RaiseEvent emnuUninstall_Click(sender, e)
    End Sub

    Private Sub mnuInstall_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuInstall.Click
        RaiseEvent emnuInstall_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Order matters. Select-all is raised before install. RaiseEvent runs its handlers
    ''' synchronously, so by the time the install handlers run, the selection has already been
    ''' widened to every item.
    ''' </summary>
    Private Sub mnuInstallAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuInstallAll.Click
        RaiseEvent eMnuSelectAll_Click(sender, e)
        RaiseEvent emnuInstall_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same two-step pattern as Install All: widen the selection first, then raise uninstall, so it
    ''' acts on every font in the folder.
    ''' </summary>
    Private Sub mnuUninstallAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuUninstallAll.Click
        RaiseEvent eMnuSelectAll_Click(sender, e)
        RaiseEvent emnuUninstall_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Delete is handled inside the control by DeleteFonts instead of being forwarded to the host.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuDelete.Click
        DeleteFonts()
    End Sub

    ''' <summary>
    ''' Renames through in-place label editing on the right-clicked item, which is not necessarily
    ''' the selected one. Installed fonts are refused with a message. Any other font has its label
    ''' swapped for its bare file name, so the user edits the file name rather than the display
    ''' name.
    ''' </summary>
    Private Sub mnuRename_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuRename.Click

        '   Handle all the font renaming

        Dim pFont As cFontFamily
        Dim sFn As String = ""
        Dim bValid As Boolean = True
        Dim sFont As String = ""
        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Dim nResult As DialogResult

        Dim iIndex As Integer = -1

        ' Maps the list-view item to its position in the enumerated font list, so the cFontFamily
        ' behind the row can be read.
        iIndex = GetFontFamilyListIndex(_RightClickItem)
        pFont = _EnumFontFolder.pFontList(iIndex)

        sFont = pFont.pFullName
        sFn = pFont.pFontFile
        ' Strips the folder part, for example "D:\Fonts\Sample.ttf" becomes "Sample.ttf", so only
        ' the name is offered for editing.
        sFn = Path.GetFileName(sFn)

        '       Many different checks will be done by xmFonts.RenameFont()
        '       but let's do a couple simple ones here

        If pFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed Then
            sTitle = "This font cannot be renamed."
            sMsg = "The font " & """" & sFont & """" & " is currently installed cannot be renamed."
            nResult = TaskDialog.cTaskDialog.MessageBox( _
                       oGlobal.appName, sTitle, sMsg, "", "", "", _
                       TaskDialog.eTaskDialogButtons.OK, _
                       TaskDialog.eSysIcons.Question, _
                       TaskDialog.eSysIcons.Question)
            ' Clearing bValid is the only thing that stops the label edit below.
            bValid = False
        End If
        pFont = Nothing

        If bValid Then
            ' The text is replaced before BeginEdit so the editor opens on the file name.
            _RightClickItem.Text = sFn
            ' WinForms throws InvalidOperationException from BeginEdit unless the owning list view
            ' has LabelEdit enabled, so it is switched on first.
            ctlFLV.lv.LabelEdit = True
            _RightClickItem.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Each of the four copy/move menus calls CopyFonts and differs only in the mode, which picks
    ''' folder or font-group target and copy or move.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuCopy.Click
        CopyFonts(eCopyMoveMode.CopyToFolder)
    End Sub

    Private Sub mnuMove_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuMove.Click
        CopyFonts(eCopyMoveMode.MoveToFolder)
    End Sub

    Private Sub mnuCopyToFontGroup_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuCopyToFontGroup.Click
        CopyFonts(eCopyMoveMode.CopyToGroup)
    End Sub

    Private Sub mnuMoveToFontGroup_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuMoveToFontGroup.Click
        CopyFonts(eCopyMoveMode.MoveToGroup)
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuProperties.Click
        RaiseEvent emnuProperties_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Works from the first selected item, not the right-clicked one, so at least one item must be
    ''' selected when this runs.
    ''' </summary>
    Private Sub mnuShowInWindowsExplorer_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuShowInWindowsExplorer.Click

        Dim sFontFile As String
        Dim iIndex As Integer = 0
        Dim pFont As cFontFamily

        iIndex = GetFontFamilyListIndex(ctlFLV.lv.SelectedItems(0))
        pFont = _EnumFontFolder.pFontList(iIndex)
        sFontFile = pFont.pFontFile

        ShowInWindowsExplorer(sFontFile, ProcessWindowStyle.Normal)

        pFont = Nothing

    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuRefresh.Click
        RaiseEvent emnuRefresh_Click(sender, e)
    End Sub

#End Region

#Region " Folder Context Menu "

    ''' <summary>
    ''' Creates a folder under the tree, or a font group in font-group mode. When no node was
    ''' right-clicked nothing happens.
    ''' </summary>
    Private Sub mnuFolderNewFolder_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuFolderNewFolder.Click

        '   Create new folder

        Dim sTargetPath As String = Nothing
        Dim sNewFolderName As String = Nothing
        Dim sFolderName As String = Nothing
        Dim sDescription As String = ""
        Dim oForm As frmException = Nothing
        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Dim sTechnical As String = ""

        If IsNothing(_RightClickNode) Then

        Else
            ' The previous folder action is kept so it can be put back if creation fails, leaving
            ' the tree's label-edit handling in its old state.
            Dim nPrevAction As eFolderAction = _FolderAction
            Try
                ' _FolderAction is set before CreateNewFolder, so any handler that reads it while
                ' the new node is being created and edited sees NewFolder rather than Rename.
                _FolderAction = eFolderAction.NewFolder
                _NewFolderNode = lvTree.CreateNewFolder(True)
            Catch ex As Exception
                _FolderAction = nPrevAction
                _NewFolderNode = Nothing
                sTitle = "Error creating folder."
                sTechnical = "Printer's Apprentice could not create a new folder in: " & vbNewLine & vbNewLine & _
                            _RightClickNode.Path & "."
                If _Mode = eFontListSelection.FontGroups Then
                    ' In font-group mode the wording is adapted, for example "Error creating
                    ' folder." becomes "Error creating font group."
                    sTitle = sTitle.Replace("folder", "font group")
                    sTechnical = sTechnical.Replace("a new folder", "a new font group")
                End If
                oForm = New frmException(sTitle, _
                                         sTechnical, "ctlFontFiles.mnuFolderNewFolder_Click()", _
                                         ex.Message, ex.StackTrace)
                oForm.ShowDialog()
                oForm = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Finds the first free child name under sParent by probing for existing directories.
    ''' Candidates are tried in order: the base name, then the base name plus " 1", " 2" and so on.
    ''' Example: if "New Group" and "New Group 1" already exist, the third pass returns "New Group
    ''' 2". Only directories are checked. The loop ends only when a free name is found.
    ''' </summary>
    Private Function GenerateNewFolderName(ByVal sParent As String)

        Dim sPath As String = Nothing
        Dim sNewFolderName As String = Nothing
        Dim nCounter As Integer = 0
        Dim bDone As Boolean = False

        Do Until bDone
            Select Case _Mode
                Case eFontListSelection.FontGroups
                    ' The base name is reset on every pass, so suffixes never build up into "New
                    ' Group 1 2".
                    sNewFolderName = "New Group"
                Case eFontListSelection.UninstalledFonts
                    sNewFolderName = "New Folder"
            End Select

            ' A counter of 0 gives the bare name. A counter of 3 gives, for example, "New Folder
            ' 3".
            sNewFolderName = CStr(IIf(nCounter > 0, sNewFolderName & " " & nCounter, sNewFolderName))
            sPath = Path.Combine(sParent, sNewFolderName)

            If Not Directory.Exists(sPath) Then
                bDone = True
            Else
                nCounter += 1
            End If

        Loop

        Return sNewFolderName

    End Function

    ''' <summary>
    ''' Reloads the right-clicked node's children, then expands and reselects it, so the tree shows
    ''' the node's current contents.
    ''' </summary>
    Private Sub mnuFolderRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFolderRefresh.Click
        If IsNothing(_RightClickNode) Then Exit Sub
        _RightClickNode.RefreshChildren()
        _RightClickNode.Expanded = True
        lvTree.SelectedNode = _RightClickNode
    End Sub

    ''' <summary>
    ''' Opens the shell property sheet for the node's path. Nodes without a file-system path are
    ''' ignored.
    ''' </summary>
    Private Sub mnuFolderProperties_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuFolderProperties.Click
        Dim oProp As New cPropertySheet

        If IsNothing(_RightClickNode) Then Exit Sub
        If NodeIsFileSystem(_RightClickNode) = False Then Exit Sub

        oProp.sFileName = _RightClickNode.Path
        oProp.ShowProperties()
    End Sub

    ''' <summary>
    ''' Deletes the right-clicked folder after confirmation. The folder is first scanned to report
    ''' how many files and subfolders will go. The delete goes to the recycle bin through the
    ''' shell's own dialogs, and the tree node is removed only if the delete succeeds.
    ''' </summary>
    Private Sub mnuFolderDeleteFolder_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuFolderDeleteFolder.Click

        ' Delete font files and/or folders

        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Dim sTechnical As String = ""
        Dim sFolder As String
        Dim sTechMsg As String = ""
        Dim sTechTrace As String = ""
        Dim oDir As cDirectory = Nothing
        Dim oDirInfo As DirectoryInfo = Nothing
        Dim bError As Boolean = False
        ' The control must be hosted on frmMain, because the status bar used below is reached
        ' through it.
        Dim oFrm As frmMain = CType(FindForm(), frmMain)
        Dim oForm As frmException = Nothing
        Dim nResult As DialogResult = DialogResult.None

        Dim oNode As FOVTreeNode

        If IsNothing(_RightClickNode) Then Exit Sub

        oNode = _RightClickNode

        '   Don't try to delete stuff that aint there
        Dim nAttributes As LogicNP.FolderViewControl.NodeAttributes
        ' Asks only for the FileSystem attribute bit. A zero bit means a virtual shell node with
        ' no real directory behind it, so there is nothing to delete.
        nAttributes = oNode.GetAttributes(LogicNP.FolderViewControl.NodeAttributes.FileSystem)
        If (nAttributes And LogicNP.FolderViewControl.NodeAttributes.FileSystem) = 0 Then Exit Sub

        ' System folders are never offered for deletion.
        If NodeIsSystemFolder(oNode) Then Exit Sub

        ' The current status text is saved so the scanning message can be replaced by the earlier
        ' one once counting ends.
        oFrm.oStatus.SaveState()
        Select Case _Mode
            Case eFontListSelection.FontGroups
                oFrm.oStatus.SetValues("Reading font group structure...")
            Case eFontListSelection.UninstalledFonts
                oFrm.oStatus.SetValues("Reading folder structure...")
        End Select
        oFrm.Cursor = Cursors.WaitCursor

        sFolder = oNode.Path

        oDir = New cDirectory(sFolder)
        ' The scan counts across subfolders with an all-files pattern, so the confirmation
        ' reflects the whole tree under the folder.
        oDir.IncludeSubdirectories = True
        oDir.Extensions.Add("*.*")
        oDir.GetFileFolderCounts()

        oFrm.oStatus.RestoreState()
        oFrm.Cursor = Cursors.Default

        sTitle = "Are you sure you want to delete this folder?"

        sMsg = sFolder & vbNewLine & vbNewLine

        ' Select Case True runs the first case whose condition is true. Example: 3 files and 1
        ' folder gives "This folder contains 3 files and 1 folder."
        Select Case True
            Case oDir.FileCount > 0 And _
                 oDir.FolderCount > 0

                sMsg &= "This folder contains {0} file{1} and {2} folder{3}."
                sMsg = String.Format(sMsg, oDir.FileCount, IIf(oDir.FileCount > 1, "s", ""), _
                                     oDir.FolderCount, IIf(oDir.FolderCount > 1, "s", ""))
                sMsg &= vbNewLine & vbNewLine

            Case oDir.FileCount > 0

                sMsg &= "This folder contains {0} file{1}."
                sMsg = String.Format(sMsg, oDir.FileCount, IIf(oDir.FileCount > 1, "s", ""))
                sMsg &= vbNewLine & vbNewLine

            Case oDir.FolderCount > 0

                sMsg &= "This folder contains {0} folder{1}."
                sMsg = String.Format(sMsg, oDir.FolderCount, IIf(oDir.FolderCount > 1, "s", ""))
                sMsg &= vbNewLine & vbNewLine

            ' For an empty folder the prompt is just the path with no count line.
            Case oDir.FileCount = 0 And _
                 oDir.FolderCount = 0

                sMsg = sMsg
        End Select

        If _Mode = eFontListSelection.FontGroups Then
            ' Example: "This folder contains 2 folders." becomes "This font group contains 2 font
            ' groups."
            sMsg = sMsg.Replace("folders", "font groups")
            sMsg = sMsg.Replace("folder", "font group")
        End If

        nResult = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg, "", "", "", _
                              TaskDialog.eTaskDialogButtons.YesNo, _
                              TaskDialog.eSysIcons.Question, _
                              TaskDialog.eSysIcons.Question)
        If nResult = Windows.Forms.DialogResult.Yes Then
            oFrm.oStatus.SaveState()
            Select Case _Mode
                Case eFontListSelection.FontGroups
                    oFrm.oStatus.SetValues("Deleting font group...")
                Case eFontListSelection.UninstalledFonts
                    oFrm.oStatus.SetValues("Deleting folder...")
            End Select
            oFrm.Cursor = Cursors.WaitCursor

            ' Any font this control installed temporarily is removed first, so its file can be
            ' deleted along with the folder.
            UninstallCurrentFont()

            Try
                ' AllDialogs shows the shell's progress and confirmation UI. ThrowException turns
                ' a user cancel into OperationCanceledException.
                My.Computer.FileSystem.DeleteDirectory(sFolder, FileIO.UIOption.AllDialogs, _
                                                       FileIO.RecycleOption.SendToRecycleBin, _
                                                       FileIO.UICancelOption.ThrowException)
            Catch ex As OperationCanceledException
                oFrm.oStatus.RestoreState()
                oFrm.Cursor = Cursors.Default
                Exit Sub
            Catch ex As Exception
                sMsg = ex.Message
                sTechTrace = ex.StackTrace
                bError = True
            End Try

            oFrm.oStatus.RestoreState()
            oFrm.Cursor = Cursors.Default

            ' The tree node is removed only after the directory delete succeeded, so a failure
            ' leaves the tree matching the disk.
            If bError = False Then
                oNode.Delete()
            Else
                sTitle = "Error deleting folder."
                sTechnical = "Printer's Apprentice could not delete the following folder: " & vbNewLine & vbNewLine & _
                            sFolder & "."

                If _Mode = eFontListSelection.FontGroups Then
                    sTitle = sTitle.Replace("folder", "font group")
                    sTechnical = sTechnical.Replace("folder", "font group")
                End If

                oForm = New frmException(sTitle, _
                                         sTechnical, "ctlFontFiles.mnuFolderDeleteFolder_Click()", _
                                         sMsg, sTechTrace)
                oForm.ShowDialog()
                oForm = Nothing
            End If
        End If

        oDir = Nothing
    End Sub

    ''' <summary>
    ''' Starts an in-place rename of the right-clicked folder. Virtual nodes and system folders are
    ''' skipped.
    ''' </summary>
    Private Sub mnuFolderRename_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuFolderRename.Click

        '   Rename a folder

        If IsNothing(_RightClickNode) Then Exit Sub
        If NodeIsFileSystem(_RightClickNode) = False Then Exit Sub
        If NodeIsSystemFolder(_RightClickNode) Then Exit Sub

        ' Marks the pending label edit as a rename, so the label-edit completion code can tell it
        ' apart from naming a newly created folder.
        _FolderAction = eFolderAction.Rename
        _RightClickNode.BeginLabelEdit()
    End Sub

    ''' <summary>
    ''' Opens the right-clicked folder's path with RunApplication. The cursor shows AppStarting
    ''' while the launch is in progress.
    ''' </summary>
    Private Sub mnuFolderContextExplore_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnuFolderContextExplore.Click

        Dim sPath As String
        Dim sCmd As String = ""

        If IsNothing(_RightClickNode) Then Exit Sub

        FindForm().Cursor = Cursors.AppStarting

        sPath = _RightClickNode.Path
        sCmd = "explorer.exe " & sPath
        RunApplication(sPath, ProcessWindowStyle.Normal)
        FindForm().Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' Sends the chosen fonts to the copy/move dialog. The work runs in this order: count what
    ''' counts as selected, check the font-group target if needed, reject an empty list or a
    ''' selection with TypeKit fonts, remember a neighbouring item, release and deselect for moves,
    ''' collect eligible fonts into the dialog, show it, then restore a sensible selection.
    ''' </summary>
    Public Sub CopyFonts(ByVal pMode As eCopyMoveMode)

        Dim oFont As cFontFamily = Nothing
        Dim oFontLV As BrightIdeasSoftware.ObjectListView = Nothing
        Dim oFLVItem As BrightIdeasSoftware.OLVListItem = Nothing
        Dim nNumCheckedItems As Integer = 0
        Dim nTypeKitFonts As Integer = 0
        Dim nMSSFonts As Integer = 0
        Dim oFonts As cFontFamilyCollection = Nothing
        Dim nDlgResult As DialogResult
        Dim nIndex As Integer = -1
        Dim bInList As Boolean = False
        Dim nObjectListIndex As Integer = -1
        Dim bChecked As Boolean = False
        Dim bSelected As Boolean = False
        Dim nItemsCount As Integer
        Dim sMsg As String = ""
        Dim sTech As String = ""
        Dim nResult As DialogResult
        Dim oSavedNextItem As ListViewItem = Nothing

        oFontLV = ctlFLV.lv
        oFonts = EnumFontFolder.pFontList

        ' In checkbox mode the checked items define the selection. Otherwise the highlighted items
        ' do.
        bChecked = oFontLV.CheckBoxes
        If bChecked Then
            nNumCheckedItems = oFontLV.CheckedItems.Count
        Else
            nNumCheckedItems = oFontLV.SelectedItems.Count
        End If

        If pMode = eCopyMoveMode.CopyToGroup Or _
           pMode = eCopyMoveMode.MoveToGroup Then
            ' Group modes need a valid font-group root. Without one the user is told where to set
            ' it and nothing is copied.
            If Not oGlobal.FontGroup.pIsValid Then
                sMsg = "The Font Groups folder is missing or invalid."
                sTech = "Use the Font Groups tab on the Options screen to " & _
                        "specify a path for the Font Groups folder."

                TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg, sTech, "", "", "", _
                             TaskDialog.eTaskDialogButtons.OK, _
                             TaskDialog.eSysIcons.Error, _
                             TaskDialog.eSysIcons.Question)
                Exit Sub
            End If
        End If

        ' An empty list stops here, with wording that depends on whether the mode copies or moves.
        nItemsCount = oFontLV.Items.Count
        If nItemsCount = 0 Then
            sMsg = "This folder is empty."
            Select Case pMode
                Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                    sTech = "There are no fonts in this folder to copy."
                Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                    sTech = "There are no fonts in this folder to move."
            End Select

            nResult = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg, sTech, "", "", "", _
                                   TaskDialog.eTaskDialogButtons.OK, _
                                   TaskDialog.eSysIcons.Information, _
                                   TaskDialog.eSysIcons.Question)
            Exit Sub
        End If

        ' A single TypeKit font in the selection aborts the whole operation rather than skipping
        ' just that font.
        nTypeKitFonts = ctlFLV.pSelectionCountTypeKit
        If nTypeKitFonts > 0 Then
            sMsg = "One or more of the fonts you have selected are Adobe TypeKit fonts."
            sTech = "These cannot be copied or moved with Printer's Apprentice. " & vbNewLine & vbNewLine
            sTech &= "Please use Adobe Creative Cloud to manage your TypeKit fonts."

            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg, sTech, "", "", "", _
                         TaskDialog.eTaskDialogButtons.OK, _
                         TaskDialog.eSysIcons.Error, _
                         TaskDialog.eSysIcons.Question)
            Exit Sub
        End If

        nMSSFonts = ctlFLV.pSelectionCountTypeKit
        If nMSSFonts > 0 Then
            sMsg = "One or more of the fonts you have selected are Microsoft Store fonts."
            sTech = "These cannot be copied or moved with Printer's Apprentice. " & vbNewLine & vbNewLine
            sTech &= "Please use Windows Settings or the Microsoft Store to manage these fonts."

            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg, sTech, "", "", "", _
                         TaskDialog.eTaskDialogButtons.OK, _
                         TaskDialog.eSysIcons.Error, _
                         TaskDialog.eSysIcons.Question)
            Exit Sub
        End If

        ' Next, we save the item to the right of the longest contiguous
        '   selection we have. 

        oSavedNextItem = SelectClosestUnselectedItem(oFontLV)

        ' Moves release any temporarily installed font and clear the list selection before the
        ' dialog opens, so the moved fonts visibly drop out of the selection.
        If pMode = eCopyMoveMode.MoveToFolder Or _
           pMode = eCopyMoveMode.MoveToGroup Then
            '   Moving: make sure we uninstall any FO_TEMPORARY
            '   fonts we have installed
            UninstallCurrentFont()

            '   Clear the selection in the LB so the user gets positive
            '   feedback that the selected fonts have moved.
            _ParentForm.SelectNoFonts(False)
        End If

        '   Create the Add To screen
        Dim oDlg As frmAddtoFontGroup

        ' The dialog receives the mode and current folder. Fonts to process are added to its
        ' pFonts collection below.
        oDlg = New frmAddtoFontGroup(pMode, pCurrentPath, False)
        oDlg.pHostForm = CType(FindForm(), frmMain)

        '    
        '   Prepare a list of fonts to be copied. This stage of 
        '   processing allows us to reject duplicate files. 
        '  
        '   A file is a duplicate if it already exists in the 
        '       target folder
        '
        '   A file is a dupe IN THIS SELECTION if its name is
        '       already in our list of files to move. 

        For Each oFLVItem In oFontLV.Items
            ' bInList is reset for each item, so a previous item's result never carries over.
            bInList = False

            If bChecked Then
                ' And binds tighter than Or, so this is Checked Or (Selected And nothing checked).
                ' With no boxes checked, highlighted items are used. Once any box is checked, only
                ' checked items count.
                bSelected = (oFLVItem.Checked) Or _
                    (oFLVItem.Selected) And _
                    (nNumCheckedItems = 0)
            Else
                bSelected = oFLVItem.Selected
            End If

            If bSelected Then
                nObjectListIndex = GetFontFamilyListIndex(oFLVItem)
                oFont = oFonts(nObjectListIndex)

                ' ActiveTypeDescription, TrueType, OpenType and both collection types are passed
                ' to the dialog. Printer-device fonts and any other type are skipped without a
                ' message.
                Select Case oFont.nFontType
                    Case eFontType.ActiveTypeDescription
                        bInList = True

                    Case eFontType.TrueTypeCollection, _
                         eFontType.OpenTypeTrueTypeCollection, _
                         eFontType.OpenTypeFont, _
                         eFontType.TrueTypeFont

                        bInList = True

                    Case eFontType.PrinterDevice
                        bInList = False

                    Case Else
                        bInList = False

                End Select

                If bInList Then
                    oDlg.pFonts.Add(oFont)
                End If
            End If
        Next

        oFont = Nothing
        oFLVItem = Nothing

        ' Layout of both compare tabs is suspended while the dialog runs and resumed after either
        ' outcome, so changes made meanwhile are laid out once.
        _ParentForm.ctlTabCompareFonts.SuspendLayout()
        _ParentForm.ctlTabCompareSelected.SuspendLayout()

        '   Show the Add To form
        nDlgResult = oDlg.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        oDlg.Dispose()

        ' On OK the saved neighbour is selected and scrolled into view if rows remain. Otherwise
        ' the first row is selected, or the selection is cleared when the list is empty. The
        ' counts and status bar are then refreshed.
        If nDlgResult = Windows.Forms.DialogResult.OK Then
            If oFontLV.Items.Count > 0 Then
                If Not IsNothing(oSavedNextItem) Then
                    oSavedNextItem.Selected = True
                    oSavedNextItem.EnsureVisible()
                Else
                    ctlFLV.mSelectFirst()
                End If
            Else
                _ParentForm.SelectNoFonts()
            End If

            _FontCount = ctlFLV.pItemCount
            _SelectionCount = ctlFLV.pSelectionCount
            mUpdateStatusBar()
        Else
            ' On cancel the first selected row is deselected and reselected, which makes the list
            ' raise its selection-change handling again so dependent views re-sync. Any exception
            ' from this step is ignored.
            If oFontLV.Items.Count > 0 Then
                If oFontLV.SelectedItems.Count > 0 Then
                    Try
                        nIndex = oFontLV.SelectedItems(0).Index
                        oFontLV.Items(nIndex).Selected = False
                        oFontLV.Items(nIndex).Selected = True
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

        _ParentForm.ctlTabCompareFonts.ResumeLayout()
        _ParentForm.ctlTabCompareSelected.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Skipped at design time. In font-group mode, a valid font-group folder becomes the root of
    ''' both the tree and the path control. Otherwise the main split is hidden and a full-size panel
    ''' shows a message with a link. Plain folder mode changes nothing.
    ''' </summary>
    Public Sub SetUpRoot()

        Dim sPath As String = ""
        Dim sMsg As String = ""

        If IsDevEnv() Then Exit Sub

        sPath = oGlobal.FontGroupFolder
        Select Case _Mode
            Case eFontListSelection.UninstalledFonts
            Case eFontListSelection.FontGroups
                If oGlobal.FontGroup.pIsValid Then
                    lvTree.RootFolder = sPath
                    ctlPath.pRootPath = sPath

                    pnlBadPath.Visible = False
                    spcMain.Visible = True

                Else
                    If IsDevEnv() Then Exit Sub
                    spcMain.Visible = False
                    pnlBadPath.Visible = True
                    pnlBadPath.Dock = DockStyle.Fill

                    sMsg = "The Font Group path cannot be found. Use the Options dialog to set the Font Group path."
                    lnkBadpath.Text = sMsg
                    ' The link covers just the word "Options": it starts at index 45 of the
                    ' message and runs for 7 characters.
                    lnkBadpath.Links.Add(sMsg.IndexOf("Options"), "Options".Length)
                End If
        End Select

    End Sub

    Private Sub SetupPathTextbox()

        Select Case _Mode
            Case eFontListSelection.UninstalledFonts

            Case eFontListSelection.FontGroups

        End Select
    End Sub

    ''' <summary>
    ''' Only font-group mode changes anything. It relabels the install, uninstall and folder
    ''' commands to mention font groups and gives New Font Group its group icon in the current icon
    ''' style.
    ''' </summary>
    Private Sub SetUpMenus()

        '   The arrangement of the menu items onscreen is vastly
        '   different depending on whether the user is looking at
        '   /Fonts or /Font Groups.

        Dim nStyle As eIconStyle
        nStyle = GetIconStyle()

        Select Case _Mode

            Case eFontListSelection.UninstalledFonts
                '   Don't need to change anything now. 

            Case eFontListSelection.FontGroups
                mnuInstallAll.Text = "Install All Fonts In Font Group..."
                mnuUninstallAll.Text = "Uninstall All Fonts In Font Group..."

                mnuFolderNewFolder.Text = "New Font Group"
                mnuFolderNewFolder.Image = cIcons.GetIcon(cIcons.eIcon.FolderGroup, nStyle, cIcons.eSize.s16)
                mnuFolderDeleteFolder.Text = "Delete Font Group"
                mnuFolderRename.Text = "Rename Font Group"

        End Select

    End Sub

    ''' <summary>
    ''' Applies the accent colours to both context menus owned by this control.
    ''' </summary>
    Public Sub SetAccentColors()

        modMenu.SetAccentColors(pcFontFiles)
        modMenu.SetAccentColors(pcProperties)

    End Sub
    ''' <summary>
    ''' Registers the group icon that matches the current icon style and assigns its index to every
    ''' node in the tree's Nodes collection. Undefined and Vista share one image with Windows
    ''' 7/8/10. Any other style leaves _IconIndex unchanged.
    ''' </summary>
    Public Sub RefreshTreeIcons()

        Select Case GetIconStyle()
            Case eIconStyle.XP
                _IconIndex = lvTree.AddCustomIcon(My.Resources.ico_group16)
            Case eIconStyle.Undefined, eIconStyle.Vista
                _IconIndex = lvTree.AddCustomIcon(My.Resources.ico_group16_7)
            Case eIconStyle.Windows78, eIconStyle.Windows10
                _IconIndex = lvTree.AddCustomIcon(My.Resources.ico_group16_7)
        End Select

        For Each oNode As FOVTreeNode In lvTree.Nodes
            oNode.IconIndex = _IconIndex
        Next

    End Sub

    ''' <summary>
    ''' Keeps pcFontFiles the same width as the tree whenever the control is resized.
    ''' </summary>
    Private Sub ctlFontFiles_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        pcFontFiles.Width = lvTree.Width
    End Sub

    ''' <summary>
    ''' When the path control reports a new path, the matching tree node is selected and expanded.
    ''' Focus is then returned to the path control.
    ''' </summary>
    Private Sub ctlPath_ePathChanged(ByVal pNewPath As String) Handles ctlPath.ePathChanged
        lvTree.SelectNode(pNewPath, True)
        lvTree.SelectedNode.Expanded = True
        ctlPath.Focus()     ' necessary to make keypress handler work since the TVFolderView and 
                            '   its nodes are not Tab accessible. 
    End Sub

End Class
End Namespace
