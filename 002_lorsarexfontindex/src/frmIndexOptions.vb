' Dialog for viewing and editing the font index settings: the folders to index, the
' refresh-on-start flag, the index location and its record count. The constructor loads platform
' icons into an image list before filling the folder list, because each list item refers to an
' image by position; it then binds the current values and opens the requested tab. OK writes the
' folder list and refresh flag back into the options object. Rebuild empties the index; a running
' indexer is stopped first, and the rebuild waits for its stopped event.
Option Explicit On

Imports System.Text

Public Class frmIndexOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The values are used directly as the tab control's SelectedIndex, so they must follow the tab
    ''' page order.
    ''' </summary>
    Public Enum eTab
        IndexStatus = 0
        IndexOptions = 1
    End Enum

    ''' <summary>
    ''' Shared with the caller; during a rebuild its stopped event is attached by hand so the
    ''' rebuild can wait for the indexer to finish.
    ''' </summary>
    Private WithEvents _Indexer As cFontIndexer = Nothing
    Private _Index As cFontIndex = Nothing
    Private _IndexOptions As cFontIndexOptions = Nothing
    Private _FolderList As String = ""
    ''' <summary>
    ''' Set only by RebuildIndex and exposed through pIndexRebuilt, so the caller can tell after the
    ''' dialog closes whether the index was emptied.
    ''' </summary>
    Private _IndexRebuilt As Boolean = False

    ''' <summary>
    ''' These delegates let SetLabel and SetLabelForeColor call themselves again on the form's UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub delSetLabel(ByVal pLabel As Label, ByVal pText As String)
    Private Delegate Sub delSetLabelForeColor(ByVal pLabel As Label, ByVal pColor As Color)

    Private _Images As New ImageList()
    Private _OsPlatform As eOsPlatform = eOsPlatform.Windows10

    ''' <summary>
    ''' These positions must match the order in which the constructor adds images to _Images: fonts
    ''' folder, plain folder, group folder.
    ''' </summary>
    Private Enum eImageIndex
        windows = 0
        folder = 1
        group = 2
    End Enum

    Sub New(ByRef pExistingIndexer As cFontIndexer, _
    ByRef pExistingIndex As cFontIndex, _
    ByRef pIndexOptions As cFontIndexOptions, _
    ByVal pTabIndex As frmIndexOptions.eTab)

        Me.InitializeComponent()

        _OsPlatform = GetOsConstant()
        SetFormFont(Me)

        _Indexer = pExistingIndexer
        _Index = pExistingIndex
        _IndexOptions = pIndexOptions

        ' Vista, 7 and 8 get the _7 icons; Windows 10 and any other value get the _10 icons. The
        ' group icon is the _7 image in every case.
        Select Case _OsPlatform
            Case Is = eOsPlatform.Vista, eOsPlatform.Windows7, eOsPlatform.Windows8
                Me.imgFolder.Image = My.Resources.folder32_7
                Me.imgIndexIcon.Image = My.Resources.icon32_7
                Me._Images.Images.Add(My.Resources.fontsfolder16_7)
                Me._Images.Images.Add(My.Resources.folder16_7)
                Me._Images.Images.Add(My.Resources.foldergroup16_7)
            Case Is = eOsPlatform.Windows10
                Me.imgFolder.Image = My.Resources.folder32_10
                Me.imgIndexIcon.Image = My.Resources.icon32_10
                Me._Images.Images.Add(My.Resources.fontsfolder16_10)
                Me._Images.Images.Add(My.Resources.folder16_10)
                Me._Images.Images.Add(My.Resources.foldergroup16_7)
            Case Else
                Me.imgFolder.Image = My.Resources.folder32_10
                Me.imgIndexIcon.Image = My.Resources.icon32_10
                Me._Images.Images.Add(My.Resources.fontsfolder16_10)
                Me._Images.Images.Add(My.Resources.folder16_10)
                Me._Images.Images.Add(My.Resources.foldergroup16_7)
        End Select
        ' Assigned before BuildFolderList so the image indexes on new items resolve.
        Me.lvFolders.SmallImageList = Me._Images

        Me.BuildFolderList()

        Me.BindData()

        Me.tpIndexOptions.SelectedIndex = pTabIndex

    End Sub

    Public ReadOnly Property pIndexRebuilt As Boolean
        Get
            Return Me._IndexRebuilt
        End Get
    End Property

    ''' <summary>
    ''' Joins the text of each non-empty item with commas in list order, e.g. "C:\Windows\Fonts" and
    ''' "D:\Fonts" give "C:\Windows\Fonts,D:\Fonts"; an empty list gives "".
    ''' </summary>
    Public ReadOnly Property pSelectedFolderListCSV As String
        Get
            Dim lResult As String = ""
            Dim lPath As String = ""

            For Each lItem As ListViewItem In Me.lvFolders.Items
                lPath = lItem.Text
                If lPath.Length > 0 Then lResult = lResult & IIf(lResult.Length > 0, ",", "") & lPath
            Next

            Return lResult
        End Get
    End Property

    Public ReadOnly Property pRefreshIndexOnAppStart As Object
        Get
            Return Me.chkRefresh.Checked
        End Get
    End Property


    ''' <summary>
    ''' Starts Explorer with /select so the index file is highlighted in its folder; the quotes keep
    ''' paths with spaces intact.
    ''' </summary>
    Private Sub lnkOpen_LinkClicked(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOpen.LinkClicked

        Dim lPath As String = ""

        lPath = _Index.pIndexPath

        System.Diagnostics.Process.Start( _
            "explorer.exe", "/select,""" + lPath + """")

    End Sub

    Private Sub BuildFolderList()

        Dim lItem As ListViewItem = Nothing
        Dim lGroupsFolder As String = ""
        Dim lWindowsFolder As String = ""
        Dim lImageIndex As eImageIndex = eImageIndex.folder

        lGroupsFolder = Me._IndexOptions.pFontGroupsFolder.ToLower
        lWindowsFolder = GetFontsFolder.ToLower

        Me.lvFolders.Items.Clear()

        For Each lPath As String In Me._IndexOptions.pFolderList
            ' The matches against the fonts and groups folders ignore case; the path keeps its own.

            lImageIndex = eImageIndex.folder
            ' The Windows fonts folder is tested first, so a path matching both folders gets the
            ' fonts icon.
            Select Case True
                Case Is = lPath.ToLower = lWindowsFolder
                    lImageIndex = eImageIndex.windows
                Case Is = lPath.ToLower = lGroupsFolder
                    lImageIndex = eImageIndex.group
                Case Else
                    lImageIndex = eImageIndex.folder
            End Select

            lItem = New ListViewItem(lPath, lImageIndex)
            Me.lvFolders.Items.Add(lItem)

        Next

        ' Widens the single column to fit the longest path.
        Me.lvFolders.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

    End Sub


    ''' <summary>
    ''' Takes three characters starting two before the first backslash, e.g. "C:\Fonts" has its
    ''' backslash at 2, giving "C:\"; with no backslash the result is "".
    ''' </summary>
    Private Function StringToDrive(ByVal pString As String) As String

        Dim lResult As String = ""
        Dim lBackslash As String = ""

        lBackslash = CStr(pString.IndexOf("\"))
        If CDbl(lBackslash) > -1 Then
            lResult = pString.Substring(CInt(CDbl(lBackslash) - 2), 3)
        End If

        Return lResult

    End Function


    ''' <summary>
    ''' Nothing is written back unless validation passes; Cancel writes nothing, so folder edits
    ''' that only live in the ListView are dropped.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmdOK.Click

        If Not (Me.FormIsValid) Then Exit Sub

        Me._IndexOptions.pFolderListCSV = Me.pSelectedFolderListCSV
        Me._IndexOptions.pRefreshIndexOnAppStart = Me.pRefreshIndexOnAppStart

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The only rule checked is that at least one folder is listed.
    ''' </summary>
    Private Function FormIsValid() As Boolean

        Dim lResult As Boolean = True
        Dim lMsg As New StringBuilder

        If Me.lvFolders.Items.Count = 0 Then
            lMsg.Append("Please make sure one or more folders are selected to index.")
            lResult = False
        End If

        If Not (lResult) Then MsgBox(lMsg.ToString, MsgBoxStyle.Information, "Font Index")

        Return lResult

    End Function

    Private Sub BindData()
        Me.RefreshIndexCount()
        Me.txtLocation.Text = Me._Index.pIndexPath
        Me.chkRefresh.Checked = Me._IndexOptions.pRefreshIndexOnAppStart
    End Sub

    Private Sub RefreshIndexCount()

        ' N0 adds group separators and drops decimals, so 12345 shows as "12,345" under an en-US
        ' culture.
        Dim lFormatString As String = "The index has {0:N0} records."
        Dim lCount As String = ""

        lCount = String.Format(lFormatString, Me._Index.pRecordCount)

        Me.SetLabel(Me.lblCount, lCount)

    End Sub

    ''' <summary>
    ''' Detaches itself first so a later stop does not trigger a second rebuild, then rebuilds now
    ''' that the indexer has stopped.
    ''' </summary>
    Private Sub oIndexer_eIndexerStopped()
        RemoveHandler _Indexer.eIndexerStopped, AddressOf oIndexer_eIndexerStopped
        Me.RebuildIndex()
    End Sub

    ''' <summary>
    ''' If the indexer is running, the rebuild is deferred to its stopped event and the wait cursor
    ''' stays on until RebuildIndex resets it; otherwise the rebuild runs at once.
    ''' </summary>
    Private Sub cmdRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRebuild.Click

        Dim lMsg As String = ""
        Dim lRebuild As Boolean = False

        lMsg = "This will delete all the existing index records and rebuild the index." & ControlChars.CrLf & ControlChars.CrLf
        lMsg += "No font files will be deleted. This simply forces Printer's Apprentice to reread your font files for search purposes. " & ControlChars.CrLf & ControlChars.CrLf
        lMsg += "Are you sure you want to do this?"

        If MsgBox(lMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Rebuild Font Index") = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        SetLabel(Me.lblRebuild2, "Rebuilding font index...")

        If _Indexer.pIndexerState = cFontIndexer.eIndexerState.Running Then
            AddHandler _Indexer.eIndexerStopped, AddressOf oIndexer_eIndexerStopped
            _Indexer.mStop()
        Else
            lRebuild = True
        End If

        If lRebuild Then Me.RebuildIndex()

    End Sub

    ''' <summary>
    ''' The table is emptied before the rebuilt event is raised and before the count is refreshed,
    ''' so both see the empty index.
    ''' </summary>
    Private Sub RebuildIndex()

        _Index.mEmptyFontfileTable()
        _Indexer.mRaiseRebuiltEvent()

        RefreshIndexCount()
        SetLabel(Me.lblRebuild2, "The index was rebuilt.")
        SetLabelForeColor(Me.lblRebuild2, Color.Red)

        Me.Cursor = Cursors.Default

        _IndexRebuilt = True

    End Sub

    ''' <summary>
    ''' Off the UI thread the method re-invokes itself through Invoke; any exception from Invoke is
    ''' swallowed and that update is lost. Refresh repaints at once, since the UI thread may stay
    ''' busy during a rebuild.
    ''' </summary>
    Private Sub SetLabel(ByVal pLabel As Label, ByVal pText As String)

        If Me.InvokeRequired Then
            Try
                Me.Invoke(New delSetLabel(AddressOf SetLabel), pLabel, pText)
            Catch ex As Exception
                'do nothing
            End Try
        Else
            pLabel.Text = pText
            pLabel.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Same thread handling as SetLabel, for the label's text colour.
    ''' </summary>
    Private Sub SetLabelForeColor(ByVal pLabel As Label, ByVal pColor As Color)

        If Me.InvokeRequired Then
            Try
                Me.Invoke(New delSetLabelForeColor(AddressOf SetLabelForeColor), pLabel, pColor)
            Catch ex As Exception
                'do nothing
            End Try
        Else
            pLabel.ForeColor = pColor
        End If

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        Dim lFolder As String = ""
        Dim lDialog As New FolderBrowserDialog

        lDialog.Description = "Select a folder to add to the Printer's Apprentice font index. Subfolders below the selected folder will also be indexed."
        lDialog.ShowNewFolderButton = False
        If lDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            lFolder = lDialog.SelectedPath
            ' The path is added without checking whether it is already listed.
            Me.lvFolders.Items.Add(lFolder, eImageIndex.folder)
        End If

    End Sub

    ''' <summary>
    ''' Acts only on the first selected item and does nothing when none is selected.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        Dim lIndex As Integer = -1
        Dim lPath As String = ""
        Dim lMessage As String = ""
        Dim lWindowsFolder As String = ""
        Dim lSelectedItem As ListViewItem = Nothing
        Dim lGroupsFolder As String = ""

        lGroupsFolder = Me._IndexOptions.pFontGroupsFolder.ToLower
        lWindowsFolder = GetFontsFolder.ToLower
        If Me.lvFolders.SelectedItems.Count = 0 Then Exit Sub
        lSelectedItem = Me.lvFolders.SelectedItems.Item(0)
        lIndex = lSelectedItem.Index

        lPath = lSelectedItem.Text
        ' The path is trimmed and lowercased before being compared with the protected folders, so
        ' "C:\Windows\Fonts\" still matches.
        lPath = TrimTrailingSlash(lPath)
        lPath = lPath.ToLower

        Select Case True
            Case Is = lPath = lWindowsFolder
                lMessage = "{0}" & ControlChars.CrLf & ControlChars.CrLf
                lMessage += "This is the path to the Windows Fonts folder." & ControlChars.CrLf & ControlChars.CrLf
                lMessage += "This folder cannot be removed."
                lMessage = String.Format(lMessage, lWindowsFolder)
                MsgBox(lMessage, MsgBoxStyle.Information, "Font Index")
                Exit Sub
            Case Is = lPath = lGroupsFolder
                lMessage = "{0}" & ControlChars.CrLf & ControlChars.CrLf
                lMessage += "This is the path to your Font Groups folder." & ControlChars.CrLf & ControlChars.CrLf
                lMessage += "This folder cannot be removed."
                lMessage = String.Format(lMessage, lGroupsFolder)
                MsgBox(lMessage, MsgBoxStyle.Information, "Font Index")
                Exit Sub
        End Select

        lMessage = "{0}" & ControlChars.CrLf & ControlChars.CrLf
        lMessage += "Are you sure you want to remove this folder?"
        ' The confirmation shows the lowercased, trimmed path rather than the item's text.
        lMessage = String.Format(lMessage, lPath)

        If MsgBox(lMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Font Index") = MsgBoxResult.No Then
            Exit Sub
        Else
            Me.lvFolders.Items.Remove(lSelectedItem)
            Try
                ' Reselects whatever now sits at the removed position, e.g. removing item 1 of
                ' three selects the old third item; removing the last item makes the index out of
                ' range, and the handler selects item 0 if any remain.
                Me.lvFolders.Items.Item(lIndex).Selected = True
            Catch ex As Exception
                'do nothing. We obviously tried to remove the last folder.
                'No need to reselect a folder in this case.
                If Me.lvFolders.Items.Count > 0 Then
                    Me.lvFolders.Items.Item(0).Selected = True
                End If
            End Try
        End If

    End Sub

End Class
