' Gathers the paths of files matching the Extensions patterns under Path, optionally going down
' into subfolders, and raises FileChange for each file and DirectoryChange for each folder as it
' goes. ReadFilesFromPath fills Files and Folders, while GetFileFolderCounts only totals FileCount
' and FolderCount. Both clear all four results first. Both stop going deeper once CancelRead is
' set, which an event handler can do in the middle of a walk.
Option Explicit On
Option Compare Binary

Imports System.ComponentModel
Imports System.IO

Namespace WelteRia
Public Class cDirectory
    Public Delegate Sub FileChangeEventHandler(ByVal pFileName As String, ByVal pFileCount As Integer)
    Public Delegate Sub DirectoryChangeEventHandler(ByVal pDirectoryName As String)
    Public Event FileChange As FileChangeEventHandler
    Public Event DirectoryChange As DirectoryChangeEventHandler
    Private _path As String
    ''' <summary>
    ''' Search patterns passed to DirectoryInfo.GetFiles, e.g. "*.ttf". A file that matches more
    ''' than one pattern is listed once per pattern.
    ''' </summary>
    Private _ext As New ArrayList
    Private _files As New ArrayList
    Private _folders As New ArrayList
    Private _FileCount As Integer = 0
    Private _FolderCount As Integer = 0
    Private _includeSubDirectories As Boolean = False
    Private _Cancel As Boolean = False

    Public Sub New()

    End Sub

    Public Sub New(ByVal pPath As String)
        _path = pPath
    End Sub

    Public Property CancelRead()
        Get
            Return _Cancel
        End Get
        Set(ByVal Value)
            _Cancel = Value
        End Set
    End Property

    Sub ReadFilesFromPath()
        _files.Clear()
        _folders.Clear()
        _FileCount = 0
        _FolderCount = 0
        ' FileCount and FolderCount stay zero after this walk; Files.Count and Folders.Count hold
        ' the totals.
        DirectoryWalk(_path)
    End Sub

    Sub GetFileFolderCounts()
        _files.Clear()
        _folders.Clear()
        _FileCount = 0
        _FolderCount = 0
        GetCounts(_path)
    End Sub

    Public Property Extensions() As ArrayList
        Get
            Return _ext
        End Get
        Set(ByVal Value As ArrayList)
            _ext = Value
        End Set
    End Property

    Public ReadOnly Property Files() As ArrayList
        Get
            Return _files
        End Get
    End Property
    Public ReadOnly Property Folders() As ArrayList
        Get
            Return _folders
        End Get
    End Property

    Public Property Path() As String
        Get
            Return _path
        End Get
        Set(ByVal Value As String)
            _path = Value
        End Set
    End Property

    Public Property IncludeSubdirectories() As Boolean
        Get
            Return _includeSubDirectories
        End Get
        Set(ByVal Value As Boolean)
            _includeSubDirectories = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores the value given and resets the count to zero; FileCount's setter does the
    ''' same.
    ''' </summary>
    Public Property FolderCount() As Integer
        Get
            Return _FolderCount
        End Get
        Set(ByVal Value As Integer)
            _FolderCount = 0
        End Set
    End Property

    Public Property FileCount() As Integer
        Get
            Return _FileCount
        End Get
        Set(ByVal Value As Integer)
            _FileCount = 0
        End Set
    End Property

    ' for my use only (not universally applicable)
    Public Function QuickCount(ByVal pDir As String)
        ' Counts matching files in pDir alone, without subfolders, and skips any pattern whose
        ' lookup throws. It leaves the stored lists and counts untouched.
        Dim dir As New DirectoryInfo(pDir)
        Dim sExt As String
        Dim f As FileInfo()
        Dim ex As Exception
        Dim iCount As Integer = 0

        For Each sExt In _ext
            Try
                f = dir.GetFiles(sExt)
                iCount += f.Length
            Catch ex
            End Try
        Next
        Return iCount
    End Function

    ''' <summary>
    ''' Works depth-first. It lists this folder's matching files, then for each subfolder records
    ''' it, raises DirectoryChange and walks into it before moving on to the next sibling.
    ''' </summary>
    Private Sub DirectoryWalk(ByVal pDir As String)

        Dim dir As New DirectoryInfo(pDir)
        Dim sExt As String
        Dim f As FileInfo()
        Dim finfo As FileInfo
        Dim ex As Exception
        Dim subdir As DirectoryInfo()
        Dim sdinfo As DirectoryInfo

        ' Checked only when a folder is entered. After cancelling, the current folder's files are
        ' still listed and each remaining subfolder is still recorded and announced, but none of
        ' them is read.
        If _Cancel Then Exit Sub
        For Each sExt In _ext
            ' Only IO, access and security errors from a lookup are absorbed, so an unreadable
            ' folder just yields no files. Any other exception ends the walk.
            Try
                f = dir.GetFiles(sExt)
                For Each finfo In f
                    _files.Add(finfo.FullName)
                    ' The second argument is the running total of files found so far in this walk,
                    ' e.g. 1 for the first file.
                    RaiseEvent FileChange(finfo.FullName, _files.Count)
                Next
            Catch ex When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is System.Security.SecurityException
            End Try
        Next

        If _includeSubDirectories Then
            Try
                subdir = dir.GetDirectories
                For Each sdinfo In subdir
                    _folders.Add(sdinfo.FullName)
                    RaiseEvent DirectoryChange(sdinfo.FullName)
                    DirectoryWalk(sdinfo.FullName)
                Next
            Catch ex When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is System.Security.SecurityException
                ' dir probably doesn't exist
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Uses the same traversal as DirectoryWalk but only adds to the counts, raises no events and
    ''' absorbs every exception. FolderCount includes folders at all depths, e.g. a root with two
    ''' subfolders that each hold one more gives 4.
    ''' </summary>
    Private Sub GetCounts(ByVal pDir As String)
        Dim dir As New DirectoryInfo(pDir)
        Dim sExt As String
        Dim f As FileInfo()
        Dim ex As Exception
        Dim subdir As DirectoryInfo()
        Dim sdinfo As DirectoryInfo

        If _Cancel Then Exit Sub

        For Each sExt In _ext
            Try
                f = dir.GetFiles(sExt)
                _FileCount += f.Length
            Catch ex
            End Try
        Next

        If _includeSubDirectories Then
            Try
                subdir = dir.GetDirectories
                _FolderCount += subdir.Length
                For Each sdinfo In subdir
                    GetCounts(sdinfo.FullName)
                Next
            Catch ex
                ' dir probably doesn't exist
            End Try
        End If

    End Sub

End Class
End Namespace
