Option Explicit On
Imports System
Imports System.IO
''' <summary>
''' Turns notifications for .ttf, .otf and .pfm files in the chosen folders and their subfolders
''' into index, delete and rename events. FileSystemWatcher raises these on thread-pool threads, so
''' Windows Forms handlers must marshal to the UI thread.
''' </summary>
Public Class cFontIndexWatcher
   Public Delegate Sub eIndexFileEventHandler(ByVal pFullpath As String)
   Public Event eIndexFile As eIndexFileEventHandler
   Public Delegate Sub eDeleteFileEventHandler(ByVal pFullpath As String)
   Public Event eDeleteFile As eDeleteFileEventHandler

   Dim WithEvents _FSW As FileSystemWatcher
   Private _List As New List(Of System.IO.FileSystemWatcher)
   Private _FolderList As New List(Of String)
   Public Delegate Sub eWatchingFoldersEventHandler(ByVal pFolders As String)
   Public Event eWatchingFolders As eWatchingFoldersEventHandler
   Public Delegate Sub eRenameFileEventHandler(ByVal pNewPath As String, ByVal pOldPath As String)
   Public Event eRenameFile As eRenameFileEventHandler


   Public Property pFolderList() As List(Of String)
      Get
         Return _FolderList
      End Get
      Set(value As List(Of String))
         ' Only assigning a list rebuilds the watchers. Changing the returned list in place does
         ' not, so replace the whole list to change folders.
         _FolderList = value
         BuildFswList()
      End Set
   End Property
   Private Sub BuildFswList()
      Dim lvMsg As String = ""

      Dim lvFSWTTF As System.IO.FileSystemWatcher = Nothing
      Dim lvFSWOTF As System.IO.FileSystemWatcher = Nothing
      Dim lvFSWPFM As System.IO.FileSystemWatcher = Nothing
      Dim lvFolderList As String = ""
      Dim lvInitSuccess As Boolean = False
      ' Events are switched off and handlers detached before the old watchers are dropped, so none
      ' of them can report after the rebuild.
      For Each lvFSW As System.IO.FileSystemWatcher In _List
         RemoveHandlers(lvFSW)
      Next
      _List.Clear()
      For Each lvFld As String In _FolderList

         ' On .NET Framework, Filter takes a single pattern, so each folder gets one watcher per
         ' extension. A watcher that fails to start is left out of the list.
         lvFSWTTF = New System.IO.FileSystemWatcher
         lvInitSuccess = mInitFSW(lvFSWTTF, lvFld, "*.ttf")
         If lvInitSuccess Then _List.Add(lvFSWTTF)
         lvFSWOTF = New System.IO.FileSystemWatcher
         lvInitSuccess = mInitFSW(lvFSWOTF, lvFld, "*.otf")
         If lvInitSuccess Then _List.Add(lvFSWOTF)
         lvFSWPFM = New System.IO.FileSystemWatcher
         lvInitSuccess = mInitFSW(lvFSWPFM, lvFld, "*.pfm")
         If lvInitSuccess Then _List.Add(lvFSWPFM)
         ' The folder is named in the message even if none of its watchers started. The message
         ' only depends on whether any watcher at all started.
         lvFolderList &= IIf(lvFolderList.Length > 0, ",", "") & lvFld
      Next

      If _List.Count > 0 Then
         lvMsg = "Watching for font changes in these folders: {0}."
         lvMsg = String.Format(lvMsg, lvFolderList)
      Else
         lvMsg = "There are no valid folders selected for watching."
      End If
      RaiseEvent eWatchingFolders(lvMsg)
   End Sub
   Private Function mInitFSW(ByRef pFSW As FileSystemWatcher, ByVal pFolder As String, ByVal pFileFilter As String) As Boolean

      Dim lvAns As Boolean = False
      ' A folder whose device is not ready yields False without the watcher being touched.
      If Not modUtility.IsDeviceReady(pFolder) Then Return False
      Try
         pFSW.Filter = pFileFilter

         ' Path is set before any handler is attached. A missing folder throws here, so a failed
         ' watcher never has handlers.
         pFSW.Path = pFolder

         pFSW.IncludeSubdirectories = True
         AddHandler pFSW.Changed, AddressOf OnChanged
         AddHandler pFSW.Created, AddressOf OnChanged
         AddHandler pFSW.Deleted, AddressOf OnChanged
         AddHandler pFSW.Renamed, AddressOf OnRenamed


         ' LastAccess is left out: every read of a font, the indexer's own included, is an access.
         pFSW.NotifyFilter = System.IO.NotifyFilters.FileName Or _
            System.IO.NotifyFilters.DirectoryName Or _
            System.IO.NotifyFilters.LastWrite
         ' Enabled last, so no event can arrive before the filter, path and handlers are in place.
         pFSW.EnableRaisingEvents = True
         lvAns = True
      Catch ex As Exception
         lvAns = False
      End Try
      Return lvAns
   End Function
   Private Sub RemoveHandlers(ByVal pFSW As FileSystemWatcher)
      pFSW.EnableRaisingEvents = False
      RemoveHandler pFSW.Changed, AddressOf OnChanged
      RemoveHandler pFSW.Created, AddressOf OnChanged
      RemoveHandler pFSW.Deleted, AddressOf OnChanged
      RemoveHandler pFSW.Renamed, AddressOf OnRenamed


   End Sub
   Private Sub OnChanged(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)
      Dim lvFile As String = ""
      Dim lvOtherFile As Boolean = False
      Dim lvValid As Boolean = False
      lvFile = e.FullPath

      ' Paths under $recycle are skipped only for created and changed files. Deletes are always
      ' reported, and renames go through OnRenamed without this check.
      If e.ChangeType <> WatcherChangeTypes.Deleted Then
         If lvFile.ToLower.IndexOf("$recycle") > -1 Then
            Exit Sub
         End If
      End If
      Console.WriteLine("File: " & e.FullPath & " " & _
                           e.ChangeType.ToString)
      Select Case e.ChangeType
         ' A single write can raise several Changed events, so eIndexFile may arrive more than
         ' once for the same file.
         Case WatcherChangeTypes.Created, WatcherChangeTypes.Changed
            If CanOpenFile(lvFile) Then
               RaiseEvent eIndexFile(lvFile)
            End If
         Case WatcherChangeTypes.Deleted
            RaiseEvent eDeleteFile(lvFile)
      End Select
   End Sub
   Private Sub OnRenamed(ByVal source As Object, ByVal e As System.IO.RenamedEventArgs)
      Console.WriteLine("File: {0} renamed to {1}", e.OldFullPath, e.FullPath)
      RaiseEvent eRenameFile(e.FullPath, e.OldFullPath)
   End Sub

   ''' <summary>
   ''' Retries while another process still holds the file. Counts 0 to 30 allow up to 31 attempts
   ''' 100 ms apart, about 3.1 seconds, and this blocks the watcher's thread. Write access is
   ''' requested, so a read-only file never passes, and no index event follows.
   ''' </summary>
   Private Function CanOpenFile(ByVal pFileName As String) As Boolean
      Dim lvAns As Boolean = False
      Dim lvMaxAttempts As Integer = 30
      Dim lvCount As Integer = 0
      Dim fs As FileStream = Nothing
      While Not lvAns And lvCount <= lvMaxAttempts
         Try
            ' A file of no bytes is one that its writer has only just made: under Mono a copy makes its file before
            ' it takes the file for itself, and fails if the file is opened in between. The writes that follow
            ' raise the events that index it.
            If New FileInfo(pFileName).Length = 0 Then Return False
            ' Shared: a writer that still holds the file keeps it from opening, but it takes the file from no
            ' reader, such as the index or the font list reading the new font at the same moment, which would
            ' otherwise fail to open it and store the file as bad font data.
            fs = System.IO.File.Open(pFileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
            lvAns = True
            fs.Close()
         Catch ex As Exception
            lvCount += 1
            Threading.Thread.Sleep(100)
         End Try
      End While
      Return lvAns
   End Function

End Class
