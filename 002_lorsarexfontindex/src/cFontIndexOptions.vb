''' <summary>
''' Holds font-index settings, chiefly the folders to index, loaded from and saved as a
''' comma-separated string. Setting pFolderListCSV rebuilds the list, keeping only entries that pass
''' IsDeviceReady, and sets the flag behind pDriveChangesMade when the string differs from the one
''' set before. mAddFolder, mRemoveFolder and mReplaceFolder edit the list directly and touch
''' neither that flag nor the stored string.
''' </summary>
Public Class cFontIndexOptions
    Private _FolderListCSV As String = ""
    Private _FolderList As New List(Of String)
    Private _FontGroupsFolder As String = "" 'Printers` Apprentice Font Groups file path
    Private _RefreshIndexOnAppStart As Boolean = True
    Private _FolderChangesMade As Boolean = False

    Property pFontGroupsFolder() As String
        Get
            Return _FontGroupsFolder
        End Get
        Set(ByVal value As String)
            _FontGroupsFolder = value
        End Set
    End Property

    Property pDriveChangesMade As Boolean
        Get
            Return _FolderChangesMade
        End Get
        Set(value As Boolean)
            _FolderChangesMade = value
        End Set
    End Property

    ReadOnly Property pFolderList As List(Of String)
        Get
            Return _FolderList
        End Get
    End Property

    ''' <summary>
    ''' The new folder is appended at the end, not at the old folder's position.
    ''' </summary>
    Sub mReplaceFolder(pOldFolder As String, pNewFolder As String)
        mRemoveFolder(pOldFolder)
        mAddFolder(pNewFolder)
    End Sub

    Sub mAddFolder(pPath As String)
        _FolderList.Add(pPath)
    End Sub

    Sub mRemoveFolder(pPath As String)
        ' Matching ignores case, and only the first match is removed; an unmatched path leaves the
        ' list unchanged.
        Dim lPath As String = pPath.ToLower
        Dim lIndex As Integer = -1

        For i As Integer = 0 To _FolderList.Count - 1
            If _FolderList(i).ToLower = lPath Then
                lIndex = i
                Exit For
            End If
        Next

        If lIndex > -1 Then _FolderList.RemoveAt(lIndex)

    End Sub
    Property pFolderListCSV() As String
        Get
            Dim lFolders As String = ""

            ' Built from the current list, so it reflects later edits and omits folders dropped as
            ' not ready.
            For Each lFolder As String In _FolderList
                lFolders = lFolders & IIf(lFolders.Length > 0, ",", "") & lFolder
            Next

            Return lFolders
        End Get

        Set(ByVal value As String)
            If value.Length = 0 Then
                value = GetDefaultFolderCSV()
            End If

            ' Compared case-insensitively with the last string given to this setter, not with the
            ' current list; an empty value has already been replaced by the default.
            _FolderChangesMade = Not value.ToUpper = _FolderListCSV.ToUpper

            ' A folder path that contains a comma is split into separate entries.
            Dim lFolders() As String = value.Split(CChar(","))
            _FolderListCSV = value
            _FolderList.Clear()

            'Check for ready status
            For Each lFolder As String In lFolders
                lFolder = TrimTrailingSlash(lFolder)
                If IsDeviceReady(lFolder) Then
                    _FolderList.Add(lFolder)
                End If
            Next

        End Set
    End Property

    Function mFolderIsSelected(pFolder As String)
        ' Unlike mRemoveFolder, this lookup is case-sensitive.
        Return _FolderList.IndexOf(pFolder) > -1
    End Function

    Property pRefreshIndexOnAppStart() As Boolean
        Get
            Return _RefreshIndexOnAppStart
        End Get
        Set(ByVal value As Boolean)
            _RefreshIndexOnAppStart = value
        End Set
    End Property

    Private Function GetDefaultFolderCSV() As String
        Dim lWindowsFolder As String = ""
        Dim lProgramFilesFolder As String = ""
        Dim lFontFolder As String = ""


        'Windows
        lWindowsFolder = GetWindowsFolder()

        'Fonts
        lFontFolder = GetFontsFolder()
        Return lFontFolder
    End Function

End Class
