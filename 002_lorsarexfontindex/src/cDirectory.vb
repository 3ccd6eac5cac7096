' Walks a folder tree to collect or count files matching a set of wildcard patterns, reporting
' progress through events. Callers set Path and Extensions, and optionally IncludeSubdirectories
' and an exclusion list, before calling ReadFilesFromPath to fill Files and Folders, or
' GetFileFolderCounts to tally FileCount and FolderCount only. Both recurse depth-first through
' private walkers that stop entering new folders once CancelRead is set. The shared helpers
' inspect a single folder without touching instance state.
Imports System.IO
Namespace Global.lorsarex
Public Class cDirectory

#Region "Variables"
    Private _path As String
    Private _ext As New ArrayList
    Private _files As New ArrayList
    Private _folders As New ArrayList
    Private _FileCount As Int32 = 0
    Private _FolderCount As Int32 = 0
    Private _includeSubDirectories As Boolean = False
    ''' <summary>
    ''' Checked as each folder is entered, so setting CancelRead from an event handler stops the
    ''' walk at the next folder.
    ''' </summary>
    Private _Cancel As Boolean = False
    ''' <summary>
    ''' Lower-cased folders that are neither read nor counted.
    ''' </summary>
    Private _Exclude As New List(Of String)
#End Region
#Region "Events"
    Public Event DirectoryChange(ByVal pDirectoryName As String)
    Public Event FileChange(ByVal pFileName As String, ByVal pFileCount As Integer)
    Public Event eDirectoryCount(ByVal pDirectoryName As String)
    Public Event eError(ByVal pException As Exception, ByVal pDirectory As String)
#End Region
#Region "Constructors"
    Public Sub New()

    End Sub
    Public Sub New(ByVal pPath As String)
        _path = pPath
    End Sub
    Public Sub New(ByVal pExcludeList As List(Of String))
        ' Entries must be lower-case full paths in the same form the walkers produce, because
        ' pDir.ToLower is matched exactly. This constructor leaves Path unset.
        _Exclude = pExcludeList
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Untyped property; the assigned value is converted to Boolean when stored.
    ''' </summary>
    Public Property CancelRead
        Get
            Return _Cancel
        End Get
        Set(ByVal value)
            _Cancel = value
        End Set
    End Property
    ''' <summary>
    ''' Clears the results first unless pClear is False, which adds to them. Path and Extensions
    ''' must be set beforehand.
    ''' </summary>
    Public Sub ReadFilesFromPath(Optional ByVal pClear As Boolean = True)
        If pClear Then
            _files.Clear()
            _folders.Clear()
        End If
        ' DirectoryWalk never changes these counters, so after a read they stay zero; the totals
        ' are Files.Count and Folders.Count.
        _FileCount = 0
        _FolderCount = 0
        ' A Path of Nothing makes the DirectoryInfo constructor throw, and nothing here catches
        ' it.
        DirectoryWalk(_path)
    End Sub
    Public Sub GetFileFolderCounts()
        ' Results from an earlier read are discarded.
        _files.Clear()
        _folders.Clear()
        _FileCount = 0
        _FolderCount = 0
        GetCounts(_path)
    End Sub
    Public Property Extensions As ArrayList
        Get
            Return _ext
        End Get
        Set(ByVal value As ArrayList)
            _ext = value
        End Set
    End Property
    Public ReadOnly Property Files As ArrayList
        Get
            Return _files
        End Get
    End Property
    Public ReadOnly Property Folders As ArrayList
        Get
            Return _folders
        End Get
    End Property
    Public Property Path As String
        Get
            Return _path
        End Get
        Set(ByVal value As String)
            _path = value
        End Set
    End Property
    Public Property IncludeSubdirectories As Boolean
        Get
            Return _includeSubDirectories
        End Get
        Set(ByVal value As Boolean)
            _includeSubDirectories = value
        End Set
    End Property
    Public Property FolderCount As Integer
        Get
            Return _FolderCount
        End Get
        Set(ByVal value As Integer)
            ' Any assignment resets the counter to zero, whatever value is given.
            _FolderCount = 0
        End Set
    End Property
    Public Property FileCount As Integer
        Get
            Return _FileCount
        End Get
        Set(ByVal value As Integer)
            _FileCount = 0
        End Set
    End Property
#End Region
#Region "Functions"
    ''' <summary>
    ''' Any error, such as a missing or denied folder, is swallowed and the result is False.
    ''' </summary>
    Public Shared Function HasSubFolders(ByVal pDir As String) As Boolean
        Dim oDirInfo As DirectoryInfo = Nothing
        Dim tmpCount As Int32 = 0
        Try
            oDirInfo = New DirectoryInfo(pDir)
            tmpCount = oDirInfo.GetDirectories.Length
        Catch ex As Exception
        End Try
        Return (tmpCount > 0)
    End Function
    ''' <summary>
    ''' Ready means listing subfolders succeeded; for a drive with no media the call throws and the
    ''' result is False.
    ''' </summary>
    Public Shared Function IsDeviceReady(ByVal pDir As String) As Boolean
        Dim oDirInfo As DirectoryInfo = Nothing
        Dim tmpReady As Boolean = False
        Try
            oDirInfo = New DirectoryInfo(pDir)
            Dim tmpCount As Int32 = oDirInfo.GetDirectories.Length
            tmpReady = True
        Catch ex As Exception
            tmpReady = False
        End Try
        Return tmpReady
    End Function
    ''' <summary>
    ''' Counts matches in pDir only, with no recursion, and a pattern that fails adds nothing.
    ''' Overlapping patterns such as "*.ttf" and "*.t*" count the same file twice.
    ''' </summary>
    Public Function QuickCount(ByVal pDir As String)
        Dim oDirInfo As DirectoryInfo = Nothing
        Dim oFiles() As FileInfo
        Dim tmpCount As Int32 = 0
        For Each sExt As String In _ext
            Try
                oDirInfo = New DirectoryInfo(pDir)
                oFiles = oDirInfo.GetFiles(sExt)
                tmpCount = tmpCount + oFiles.Length
            Catch ex As Exception
            End Try
        Next
        Return tmpCount
    End Function
    Public Shared Function QuickCountOfFontFiles(ByVal pDir As String)
        Dim oDirInfo As DirectoryInfo = Nothing
        Dim oFiles() As FileInfo
        Dim tmpCount As Int32 = 0
        ' These fixed patterns are used regardless of Extensions.
        Dim tmpArray() As String = {"*.ttf", "*.otf", "*.pfm"}
        For Each sExt As String In tmpArray
            Try
                oDirInfo = New DirectoryInfo(pDir)
                oFiles = oDirInfo.GetFiles(sExt)
                tmpCount = tmpCount + oFiles.Length
            Catch ex As Exception
            End Try
        Next
        Return tmpCount
    End Function
    Private Sub DirectoryWalk(ByVal pDir As String)
        Dim oDirInfo As New DirectoryInfo(pDir)
        Dim oFiles() As FileInfo
        ' The comparison is exact, so a trailing backslash or different path form escapes the
        ' exclusion.
        If _Cancel OrElse _Exclude.Contains(pDir.ToLower) Then
            Exit Sub
        End If
        For Each sExt As String In _ext
            Try
                ' Each pattern is searched separately, so a file matching two patterns is added
                ' twice.
                oFiles = oDirInfo.GetFiles(sExt)
                For Each tmpFi As FileInfo In oFiles
                    _files.Add(tmpFi.FullName)
                    ' The count passed is the running total for the whole list, including entries
                    ' kept when pClear is False.
                    RaiseEvent FileChange(tmpFi.FullName, _files.Count)
                Next
            Catch ex As Exception
            End Try
        Next
        If _includeSubDirectories Then
            Dim oDirectories() As DirectoryInfo
            Dim oFolder As DirectoryInfo
            Try
                oDirectories = oDirInfo.GetDirectories
                For Each oFolder In oDirectories
                    ' The folder is listed and announced before the recursive call checks
                    ' exclusion, so excluded folders still appear in Folders; their contents do
                    ' not. Folders therefore ends up in pre-order.
                    _folders.Add(oFolder.FullName)
                    RaiseEvent DirectoryChange(oFolder.FullName)
                    DirectoryWalk(oFolder.FullName)
                Next
            Catch ex As Exception
                ' An exception escaping the loop, for example from an event handler, skips the
                ' remaining sibling folders and is reported with the parent path.
                RaiseEvent eError(ex, pDir)
            End Try
        End If
    End Sub
    Private Sub GetCounts(ByVal pDir As String)
        Dim oDirInfo As New DirectoryInfo(pDir)
        Dim oFiles() As FileInfo
        If _Cancel OrElse _Exclude.Contains(pDir.ToLower) Then
            Exit Sub
        End If
        For Each sExt As String In _ext
            Try
                oFiles = oDirInfo.GetFiles(sExt)
                _FileCount = _FileCount + oFiles.Length
            Catch ex As Exception
            End Try
        Next
        If _includeSubDirectories Then
            Dim oDirectories() As DirectoryInfo
            Dim oFolder As DirectoryInfo
            Try
                oDirectories = oDirInfo.GetDirectories
                ' All subfolders are counted here, including excluded ones whose files are then
                ' skipped by the recursive call.
                _FolderCount = _FolderCount + oDirectories.Length
                For Each oFolder In oDirectories
                    RaiseEvent eDirectoryCount(oFolder.FullName)
                    GetCounts(oFolder.FullName)
                Next
            Catch ex As Exception
                ' An exception from the event handler or from listing skips the remaining
                ' siblings, and the failure is reported with the parent path.
                RaiseEvent eError(ex, pDir)
            End Try
        End If
    End Sub
#End Region
End Class
End Namespace
