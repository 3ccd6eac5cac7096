' Builds and maintains a font index: a background pass walks the selected folders, finds .ttf,
' .otf and .pfm files, reads their metadata and inserts or refreshes rows in a cFontIndex, while
' cFontIndexWatcher events insert, update, rename or delete single records at any time. mStart
' checks the folder list and runs RunIndexer on a BackgroundWorker in three phases: counting
' folders, collecting font paths through cDirectory, then passing each path to mFindFile.
' mFindFile chooses between insert and update and fills the row through PopulateRowFromFontFile.
' Listeners see progress and text only through the events and the status fields behind them. The
' counters _Count and _Counter are reused from phase to phase, and mStop works by setting flags
' that the loops poll.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Public Class cFontIndexer

    ''' <summary>
    ''' Major status text restored by bw_RunWorkerCompleted after every background pass.
    ''' </summary>
    Private Const STATUS_IDLE As String = "Watching for changes on selected folders."
    ''' <summary>
    ''' Set once by the constructor; when False, both AddToTextLog overloads return at once and
    ''' _Logger stays Nothing.
    ''' </summary>
    Private _LogActivity As Boolean = False
    Private _Logger As cLogger = Nothing

    Private _Index As cFontIndex = Nothing
    ''' <summary>
    ''' WithEvents lets the _Watcher_ handlers below receive file events; those handlers can run
    ''' while a background pass is also calling mFindFile.
    ''' </summary>
    Private WithEvents _Watcher As cFontIndexWatcher = Nothing

    Private WithEvents _BW As BackgroundWorker = Nothing


    ''' <summary>
    ''' Directory reader shared by all three phases; its DirectoryChange, eDirectoryCount and eError
    ''' events drive the detail text and the progress percentage.
    ''' </summary>
    Private WithEvents _aDir As cDirectory = Nothing

    ''' <summary>
    ''' One parser instance of each kind serves every file, so they are only used from
    ''' PopulateRowFromFontFile, which runs under mFindFile's lock.
    ''' </summary>
    Private _TTI As cTrueTypeInfo = Nothing
    Private _Type1 As cTypeOneInfo = Nothing

    Private _FolderList As New List(Of String)
    Private _ExcludeList As New List(Of String)

    ''' <summary>
    ''' Holds the summed folder total during the directory read phase and the number of collected
    ''' files during the parse phase; progress divides _Counter by it.
    ''' </summary>
    Private _Count As Integer = 0
    ''' <summary>
    ''' Counts directories visited during the read phase, then is reset and counts files during the
    ''' parse phase; bw_RunWorkerCompleted reports its final value as files read.
    ''' </summary>
    Private _Counter As Integer = 0
    Private _NewFiles As Integer = 0
    Private _UpdatedFiles As Integer = 0
    ''' <summary>
    ''' Polled by RunIndexer between folders and between files; mStop sets it and mStart clears it.
    ''' </summary>
    Private _Cancel As Boolean = False

    Public Enum eIndexerState
        Idle
        Running
    End Enum
    ''' <summary>
    ''' Becomes Running only once mStart has found a usable folder; becomes Idle from mStop or when
    ''' the worker completes.
    ''' </summary>
    Private _IndexerState As eIndexerState = cFontIndexer.eIndexerState.Idle

    Private _MajorStatus As String = STATUS_IDLE
    Private _SearchUiStatus As String = "Indexing not started"
    Private _MinorStatus As String = ""
    Private _DetailStatus As String = ""
    ''' <summary>
    ''' Newest entries come first because AddToLog inserts at position 0.
    ''' </summary>
    Private _Log As New StringBuilder

    Private _ProgressPercent As Integer = 0
    Private _RecordCount As Integer = 0

    Public Event eIndexerSearchUiStateChanged(pMessage As String)
    Public Event eMajorStatusChange(pMessage As String)
    Public Event eMinorStatusChange(pMessage As String)
    Public Event eDetailStatusChange(pMessage As String)
    Public Event eLogChange(pMessage As String)
    Public Event eProgressPercentChange(pPercent As Integer)
    Public Event eProgressStyleChange(pStyle As ProgressBarStyle)
    Public Event eRecordCountChange(pRecords As Integer)
    Public Event eIndexerStarted()
    Public Event eIndexerStopped()
    Public Event eIndexRebuilt()

    ''' <summary>
    ''' Returns the logging flag passed to the constructor.
    ''' </summary>
    Public ReadOnly Property pIsGlobal As Boolean
        Get
            Return _LogActivity
        End Get
    End Property

    Public ReadOnly Property pFontIndex As cFontIndex
        Get
            Return _Index
        End Get
    End Property

    Public ReadOnly Property pIndexPath As String
        Get
            ' _Index is created in the constructor, so this is valid on any constructed instance.
            Return _Index.pIndexPath
        End Get
    End Property

    Public ReadOnly Property pIndexerState As cFontIndexer.eIndexerState
        Get
            Return _IndexerState
        End Get
    End Property

    Public ReadOnly Property pSearchUiStatus As String
        Get
            Return _SearchUiStatus
        End Get
    End Property

    Public ReadOnly Property pMajorStatus As String
        Get
            Return _MajorStatus
        End Get
    End Property

    Public ReadOnly Property pMinorStatus As String
        Get
            Return _MinorStatus
        End Get
    End Property

    Public ReadOnly Property pDetailStatus As String
        Get
            Return _DetailStatus
        End Get
    End Property

    Public ReadOnly Property pLog As String
        Get
            ' Rebuilds the full string on each read; the text grows for the whole life of the
            ' instance because nothing trims _Log.
            Return _Log.ToString
        End Get
    End Property

    Public ReadOnly Property pProgressBarPercent As Integer
        Get
            Return _ProgressPercent
        End Get
    End Property

    Public Property pFolderList As List(Of String)
        Get
            Return Me._FolderList
        End Get
        Set(value As List(Of String))
            ' The same list object is handed to the watcher, so later changes made through either
            ' reference are seen by both.
            Me._FolderList = value
            If Me._Watcher IsNot Nothing Then Me._Watcher.pFolderList = value
        End Set
    End Property

    Public ReadOnly Property pRecordCount As Integer
        Get
            Return _RecordCount
        End Get
    End Property

    Public Sub New(pLogActivity As Boolean)

        ' The logger must exist before the first AddToTextLog call below, since that method writes
        ' through _Logger whenever logging is on.
        Me._LogActivity = pLogActivity
        If _LogActivity Then _Logger = New cLogger("log_fontindexer.txt", True, True, "Font Indexer")

        AddToTextLog("cFontIndexer.New() - Start")

        AddToTextLog("Opening index file")
        Me._Index = New cFontIndex(pLogActivity)

        AddToTextLog("Index path=" & _Index.pIndexPath)
        AddToTextLog("Record count=" & _Index.pRecordCount)

        ' The exclude list must be filled before cDirectory is built, because the list is handed
        ' to its constructor.
        BuildExcludeList()

        ' Seeds the count from the index as opened so listeners have a figure before any pass
        ' runs.
        Me._RecordCount = Me._Index.pRecordCount
        Me._aDir = New cDirectory(Me._ExcludeList)

        Me._BW = New BackgroundWorker
        Me._BW.WorkerSupportsCancellation = True

        Me._TTI = New cTrueTypeInfo
        Me._Type1 = New cTypeOneInfo
        Me._Watcher = New cFontIndexWatcher

        ' Only these three patterns are collected during a background pass; .ttc and extensionless
        ' files reach mFindFile only through watcher events.
        Me._aDir.Extensions.Clear()
        Me._aDir.Extensions.Add("*.ttf")
        Me._aDir.Extensions.Add("*.otf")
        Me._aDir.Extensions.Add("*.pfm")
        Me._aDir.IncludeSubdirectories = True

        AddToTextLog("cFontIndexer.New() - End")

    End Sub

    ''' <summary>
    ''' Appends to _ExcludeList without clearing it first, so each further call adds the same
    ''' entries again. All entries are lower-cased, for example "c:\$recycle.bin" for drive C.
    ''' </summary>
    Public Sub BuildExcludeList()

        Dim sBuff As String = ""

        Dim sWindowsFS As String = modUtility.GetWindowsFolder.ToLower
        Dim sSystem32FS As String = Environment.GetFolderPath(Environment.SpecialFolder.System).ToLower
        Dim sSysWOW64FS As String = Path.Combine(sWindowsFS, "sysWOW64").ToLower
        Dim sInternetCacheFS As String = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).ToLower
        Dim sWinSxSFS As String = Path.Combine(sWindowsFS, "winsxs").ToLower
        Dim sMSNetFS As String = Path.Combine(sWindowsFS, "Microsoft.Net").ToLower
        Dim sAssemblyFS As String = Path.Combine(sWindowsFS, "assembly").ToLower
        Dim sLogsFS As String = Path.Combine(sWindowsFS, "logs").ToLower
        Dim sTempFS As String = Path.Combine(sWindowsFS, "temp").ToLower

        ' Builds the same path as sTempFS, so this entry repeats that one.
        Dim sTempUserFS As String = Path.Combine(sWindowsFS, "temp").ToLower

        _ExcludeList.Add(sSystem32FS)
        _ExcludeList.Add(sSysWOW64FS)
        _ExcludeList.Add(sInternetCacheFS)
        _ExcludeList.Add(sWinSxSFS)
        _ExcludeList.Add(sMSNetFS)
        _ExcludeList.Add(sAssemblyFS)
        _ExcludeList.Add(sLogsFS)
        _ExcludeList.Add(sTempFS)
        _ExcludeList.Add(sTempUserFS)

        ' Five broad extra folders are excluded only when the computer name matches one of two
        ' fixed names, compared in lower case.
        If My.Computer.Name.ToLower = "workstation1.example" Or My.Computer.Name.ToLower = "laptop2.example" Then
            _ExcludeList.Add("c:\program files")
            _ExcludeList.Add("c:\program files (x86)")
            _ExcludeList.Add("c:\windows")
            _ExcludeList.Add("c:\programdata")
            _ExcludeList.Add("c:\publish")
        End If

        ' Skip Recycle bins
        Dim iDrv As Integer = Asc("a")
        ' Adds one recycle-bin path per drive letter from a to z, 26 entries in all.
        Do While iDrv <= Asc("z")
            sBuff = String.Format("{0}:\$Recycle.Bin", Chr(iDrv)).ToLower
            _ExcludeList.Add(sBuff)
            iDrv += 1
        Loop

    End Sub

    ''' <summary>
    ''' Stops by setting flags: RunIndexer checks _Cancel rather than the worker's
    ''' CancellationPending, so a pass ends at its next check, not at once. State and search text
    ''' become idle here, before the worker has finished.
    ''' </summary>
    Public Sub mStop()

        AddToTextLog("cFontIndexer.mStop()")

        Me._IndexerState = cFontIndexer.eIndexerState.Idle
        RaiseEvent eIndexerSearchUiStateChanged("Indexing complete")
        ' Also flagged on the directory reader, since a pass can be inside its read when the stop
        ' comes.
        Me._aDir.CancelRead = True
        Me._Cancel = True
        Me._BW.CancelAsync()

    End Sub

    ''' <summary>
    ''' Clears both cancel flags set by an earlier mStop, refreshes the record count, and starts a
    ''' pass only if at least one folder is usable. RunWorkerAsync throws InvalidOperationException
    ''' if the worker is still busy, so a call made before the previous pass has completed fails.
    ''' </summary>
    Public Sub mStart()

        AddToTextLog("cFontIndexer.mStart() - Start")

        Me._Cancel = False
        Me._aDir.CancelRead = False

        Me._RecordCount = Me._Index.pRecordCount
        RaiseEvent eRecordCountChange(Me._RecordCount)

        ' Returns early with state still Idle, so no started event is raised; FolderListIsValid
        ' has already posted the status messages.
        If FolderListIsValid() = False Then
            AddToTextLog("cFontIndexer.mStart - FolderListIsValid = false")
            Exit Sub
        End If

        Me._IndexerState = cFontIndexer.eIndexerState.Running
        RaiseEvent eIndexerSearchUiStateChanged("Starting")
        RaiseEvent eIndexerStarted()

        'Start running here
        If _FolderList.Count = 0 Then
            AddToTextLog("cFontIndexer.mStart - _FolderList.Count = 0")
            Exit Sub
        End If

        AddToTextLog("cFontIndexer.mStart - Starting background worker")
        ' RunIndexer now runs on a thread-pool thread through bw_DoWork, so every event it raises
        ' comes on that thread, not on the caller's.
        Me._BW.RunWorkerAsync()

        AddToTextLog("cFontIndexer.mStart() - End")
    End Sub

    Public Sub mRaiseRebuiltEvent()
        RaiseEvent eIndexRebuilt()
    End Sub

    Public Sub mOpenIndex()
        AddToTextLog("cFontIndexer.mOpenIndex")
        _Index.mOpenConnection()
    End Sub

    Public Sub mCloseIndex()
        AddToTextLog("cFontIndexer.mCloseIndex")
        ' The command is closed before the connection.
        _Index.mCloseCommand()
        _Index.mCloseConnection()
    End Sub

    ''' <summary>
    ''' True when IsDeviceReady accepts at least one entry; an empty list gives False. On False it
    ''' also sets and raises major and minor status texts telling the user to choose folders.
    ''' </summary>
    Private Function FolderListIsValid() As Boolean

        Dim bReturn As Boolean = False
        Dim iCt As Integer = 0

        AddToTextLog("cFontIndexer.FolderListIsValid() - Start")

        For Each p As String In _FolderList
            If IsDeviceReady(p) Then
                iCt += 1
                bReturn = True
            End If
        Next

        If iCt = 0 Then
            _MajorStatus = "No valid folders selected."
            RaiseEvent eMajorStatusChange(_MajorStatus)
            Me.AddToLog(_MajorStatus)
            _MinorStatus = "Click Options to select one or more folders."
            RaiseEvent eMinorStatusChange(_MinorStatus)
            Me.AddToLog(_MinorStatus)
        End If

        AddToTextLog("cFontIndexer.FolderListIsValid() = " & bReturn)
        AddToTextLog("cFontIndexer.FolderListIsValid() - End")

        Return bReturn

    End Function

    ''' <summary>
    ''' Prefixes a 12-hour time with hundredths and ensures a trailing period; for example
    ''' "Starting" at 14:05:09.27 becomes "02:05:09:27|Starting.". Each call raises eLogChange with
    ''' the whole log, not just the new line.
    ''' </summary>
    Private Sub AddToLog(pMessage As String)
        pMessage = String.Format("{0:hh:mm:ss:ff}|{1}", Now, pMessage)
        If Right(pMessage, 1) <> "." Then pMessage &= "."
        _Log.Insert(0, pMessage & vbNewLine)
        RaiseEvent eLogChange(_Log.ToString)
    End Sub

    ''' <summary>
    ''' Writes only when logging was enabled in the constructor; the exception overload below writes
    ''' the message and the stack trace as two lines.
    ''' </summary>
    Private Sub AddToTextLog(pMessage As String)
        If _LogActivity = False Then Exit Sub
        _Logger.WriteLine(pMessage, False)
    End Sub
    Private Sub AddToTextLog(pEx As Exception)
        If _LogActivity = False Then Exit Sub
        _Logger.WriteLine(pEx.Message, False)
        _Logger.WriteLine(pEx.StackTrace, False)
    End Sub

    ''' <summary>
    ''' Runs one full pass on the worker thread: clean the database, count folders, collect font
    ''' paths, then insert or update each path. Each phase is skipped once _Cancel is set. With On
    ''' Error GoTo, a failing statement is logged and execution resumes at the statement after it,
    ''' so one bad step does not end the pass.
    ''' </summary>
    Private Sub RunIndexer()

        Dim iCount As Integer = 0
        Dim bInsert As Boolean = False
        Dim bUpdate As Boolean = False
        Dim bErr As Boolean = False

        Dim sMsg As String = ""

        AddToTextLog("cFontIndexer.RunIndexer() - Start")

        On Error GoTo ErrorHandler

        _MajorStatus = "Refreshing the font index"
        RaiseEvent eMajorStatusChange(_MajorStatus)
        AddToLog(_MajorStatus)

        _MinorStatus = "Cleaning up font database."
        RaiseEvent eMinorStatusChange(_MinorStatus)
        AddToLog(_MinorStatus)

        _DetailStatus = ""
        RaiseEvent eDetailStatusChange(_DetailStatus)

        _ProgressPercent = 0
        RaiseEvent eProgressPercentChange(_ProgressPercent)

        ' Clean up records
        AddToTextLog("cFontIndexer.RunIndexer() - cleaning up database")
        ' Clean-up runs before counting, and the record count is re-read afterwards because
        ' clean-up can change it.
        _Index.mCleanUpDatabase()

        Me._RecordCount = Me._Index.pRecordCount
        RaiseEvent eRecordCountChange(Me._RecordCount)

        _Index.mOpenLog()

        _UpdatedFiles = 0
        _NewFiles = 0
        ' Both counters start at zero here; the read phase below relies on _Counter starting from
        ' zero across all folders.
        _Counter = 0
        _Count = 0

        AddToTextLog("cFontIndexer.DiveListIsValid() - Start")

        'Walk directory structure
        AddToTextLog("cFontIndexer.RunIndexer() - determine number of folders")

        For Each p As String In _FolderList

            AddToTextLog("cFontIndexer.RunIndexer() - sPath=" & p)

            If _Cancel Then Exit For

            Dim sPath2 As String = p
            ' A bare drive such as "D:" becomes "D:\" so the path names the drive's root rather
            ' than its current directory.
            If sPath2.Substring(sPath2.Length - 1, 1) = ":" Then sPath2 &= "\"

            _SearchUiStatus = String.Format("Indexing {0}", sPath2)
            RaiseEvent eIndexerSearchUiStateChanged(_SearchUiStatus)

            _MinorStatus = String.Format("Reading folder structure from {0}.", sPath2)
            RaiseEvent eMinorStatusChange(_MinorStatus)
            Me.AddToLog(_MinorStatus)

            Me._aDir.CancelRead = False
            Me._aDir.Path = sPath2
            Me._aDir.GetFileFolderCounts()

            ' Sums the folder totals of every listed path, so read-phase progress spans the whole
            ' list; for example 100 and 60 folders give a _Count of 160.
            _Count += _aDir.FolderCount

        Next p

        If _Cancel = False Then
            sMsg = String.Format("{0:N0} folders to read.", _Count)
            AddToLog(sMsg)
        End If

        AddToTextLog("cFontIndexer.RunIndexer() - _Count=" & _Count)

        _ProgressPercent = 0
        RaiseEvent eProgressPercentChange(_ProgressPercent)

        'Walk directories and get list of fonts
        'List is stored in _aDir.Files
        If _Cancel = False Then

            For Each p As String In _FolderList

                AddToTextLog("cFontIndexer.RunIndexer() - Seaching for fonts in " & p)

                If _Cancel Then Exit For

                Dim sPath2 As String = p
                If sPath2.Substring(sPath2.Length - 1, 1) = ":" Then sPath2 &= "\"

                _SearchUiStatus = String.Format("Indexing {0}", p)
                RaiseEvent eIndexerSearchUiStateChanged(_SearchUiStatus)

                _MinorStatus = String.Format("Searching for font files on {0}.", p)
                RaiseEvent eMinorStatusChange(_MinorStatus)
                AddToLog(_MinorStatus)

                _aDir.CancelRead = False
                _aDir.Path = sPath2
                ' The argument is True only for the first folder of the list and False for every
                ' later one; the paths found are collected in _aDir.Files.
                _aDir.ReadFilesFromPath(iCount = 0)

                iCount += 1

            Next p

        End If

        AddToTextLog("cFontIndexer.RunIndexer() - Parsing fonts")

        If _Cancel = False Then

            _Index.mOpenConnection()

            _SearchUiStatus = String.Format("Indexing font files")
            RaiseEvent eIndexerSearchUiStateChanged(_SearchUiStatus)

            _MinorStatus = String.Format("Reading font files...")
            RaiseEvent eMinorStatusChange(_MinorStatus)
            AddToLog(_MinorStatus)

            _ProgressPercent = 0
            RaiseEvent eProgressPercentChange(_ProgressPercent)
            _Counter = 0
            ' _Count switches from the folder total to the file total, and _Counter restarts, so
            ' progress now measures files.
            _Count = Me._aDir.Files.Count

            Me._aDir.CancelRead = False

            'Now add fonts to SQL CE database
            For Each p As String In _aDir.Files

                If _Cancel Then Exit For

                bInsert = False
                bUpdate = False
                bErr = False

                _Counter += 1
                _DetailStatus = p.ToLower
                ' The status field holds the lower-cased path, while the event carries the path as
                ' found.
                RaiseEvent eDetailStatusChange(p)

                ' For example, file 1 of 3 gives 33.33, which CInt rounds to 33; the last file
                ' always gives 100.
                _ProgressPercent = CInt(_Counter / _Count * 100)
                RaiseEvent eProgressPercentChange(_ProgressPercent)

                ' Flags are reset to False above on each file because mFindFile only ever sets
                ' them.
                mFindFile(p, bUpdate, bInsert, bErr)
                If bErr = False Then
                    If bUpdate = True Then _UpdatedFiles += 1
                    If bInsert = True Then
                        _NewFiles += 1
                        ' Counted locally instead of re-reading the index, so each insert costs no
                        ' extra query.
                        _RecordCount += 1
                        RaiseEvent eRecordCountChange(_RecordCount)
                    End If
                End If

            Next p

            _Index.mCloseCommand()

        End If

        ' Runs even after a cancel. _Count is the file total when the parse phase ran, but still
        ' the folder total if the cancel came before it.
        _Index.mCloseLog(_Count, _NewFiles, _UpdatedFiles)

        _SearchUiStatus = String.Format("Indexing complete")
        RaiseEvent eIndexerSearchUiStateChanged(_SearchUiStatus)

        sMsg = String.Format("{0:N0} new fonts indexed.", _NewFiles)
        AddToLog(sMsg)

        sMsg = String.Format("{0:N0} fonts updated.", _UpdatedFiles)
        AddToLog(sMsg)

        AddToTextLog("cFontIndexer.RunIndexer() - _NewFiles=" & _NewFiles)
        AddToTextLog("cFontIndexer.RunIndexer() - _UpdatedFiles=" & _UpdatedFiles)
        AddToTextLog("cFontIndexer.RunIndexer() - End")


        Exit Sub
' Errors from any step above arrive here; Resume Next continues with the statement after the one
' that failed.
ErrorHandler:
        Dim oEx As Exception = Err.GetException

        AddToLog("RunIndexer() - error")
        AddToTextLog(oEx)
        AddToLog("RunIndexer() - resuming")

        Resume Next

    End Sub

    ''' <summary>
    ''' pUpdated, pInserted and pError are only ever set and never cleared, so callers pass them in
    ''' as False. When mFind reports an error, the function returns Nothing and touches no record.
    ''' </summary>
    Public Function mFindFile(pFile As String, ByRef pUpdated As Boolean, ByRef pInserted As Boolean, ByRef pError As Boolean) As cFontIndexRow

        Dim oRow As cFontIndexRow = Nothing
        Dim dFileStamp As Date = Nothing
        Dim sMD5 As String = ""
        Dim iRowID As Integer = 0
        Dim bNoMD5 As Boolean = False
        Dim bFindError As Boolean = False

        ' Read before the lock and compared with the stored stamp below; a missing file gives the
        ' default stamp value instead of throwing.
        dFileStamp = File.GetLastWriteTime(pFile)

        ' The watcher's events may come on several threads at once, beside a running index: one
        ' lookup and store at a time keeps each file to one row.
        SyncLock _Index
        ' Looks the path up in the index; a found row's fields are then overwritten in place by
        ' PopulateRowFromFontFile when it is refreshed.
        oRow = _Index.mFind(pFile, False, bFindError)

        If bFindError = True Then
            pError = False
            Return Nothing
        End If

        If oRow Is Nothing Then

            'Record was not found in the index - add a new one
            oRow = New cFontIndexRow

            ' PopulateRowFromFontFile sets oRow to Nothing when the file no longer exists, so
            ' nothing is inserted and pInserted stays False. A new row's MD5 is the empty string
            ' in sMD5.
            bNoMD5 = PopulateRowFromFontFile(pFile, sMD5, dFileStamp, oRow)
            If oRow IsNot Nothing Then
                _Index.mInsertRecord(oRow)
                pInserted = True
            End If

        Else

            'Record was found in the index
            Dim bSameDate As Boolean = False

            'Test to see if the database file stamp is the same
            'as the file file stamp for this file
            bSameDate = oRow.FileStamp.ToString = dFileStamp.ToString

            ' Select Case True takes the first case that holds, so a changed date always wins.
            ' With an unchanged date, a row is refreshed only after a denied read or a Type 1 row
            ' whose .pfb now exists; any other row is returned untouched.
            Select Case True
                Case bSameDate = False
                    iRowID = oRow.ID
                    sMD5 = oRow.MD5
                    ' The stamp is read again so the refreshed row gets the file's current write
                    ' time.
                    dFileStamp = File.GetLastWriteTime(pFile)
                    bNoMD5 = PopulateRowFromFontFile(pFile, sMD5, dFileStamp, oRow)
                    If oRow IsNot Nothing Then
                        _Index.mUpdateRecord(iRowID, oRow)
                        pUpdated = True
                    End If

                Case bSameDate And oRow.IsValid = eFontValid.AccessDenied
                    iRowID = oRow.ID
                    sMD5 = oRow.MD5
                    ' The date is unchanged, so the stored stamp is kept and only the parse is
                    ' retried.
                    dFileStamp = oRow.FileStamp
                    bNoMD5 = PopulateRowFromFontFile(pFile, sMD5, dFileStamp, oRow)
                    If oRow IsNot Nothing Then
                        _Index.mUpdateRecord(iRowID, oRow)
                        pUpdated = True
                    End If

                Case bSameDate And oRow.FileFormat = FontFileFormat.fmtType1 And oRow.IsValid = eFontValid.MissingPFB
                    ' Looks for a .pfb with the same path and base name next to the .pfm; without
                    ' one the row is left as it is.
                    Dim sParentFile As String = Path.ChangeExtension(pFile, "pfb")

                    If File.Exists(sParentFile) Then
                        iRowID = oRow.ID
                        sMD5 = oRow.MD5
                        dFileStamp = oRow.FileStamp
                        bNoMD5 = PopulateRowFromFontFile(pFile, sMD5, dFileStamp, oRow)
                        If oRow IsNot Nothing Then
                            _Index.mUpdateRecord(iRowID, oRow)
                            pUpdated = True
                        End If
                    End If

            End Select

        End If
        End SyncLock

        ' Return the record in case we want to change something for an update
        Return oRow

    End Function

    ''' <summary>
    ''' Fills pRow from the file on disk and returns True when the extension is one it handles. A
    ''' missing file sets pRow to Nothing and returns False. An unlisted extension keeps the path,
    ''' size and stamp fields but sets no format or validity, and returns False.
    ''' </summary>
    Private Function PopulateRowFromFontFile(pFile As String, pMD5 As String, pFileStamp As Date, ByRef pRow As cFontIndexRow) As Boolean

        Dim oFI As FileInfo = Nothing
        Dim sExt As String = ""
        Dim bOK As Boolean = False

        If Not File.Exists(pFile) Then
            pRow = Nothing
            Return False
        End If

        oFI = New FileInfo(pFile)
        sExt = oFI.Extension.ToLower

        pRow.FullPath = pFile
        pRow.FileName = Path.GetFileName(pFile)
        pRow.Path = Path.GetDirectoryName(pFile)
        ' The length is converted to Integer, so the row stores the size as a 32-bit value.
        pRow.FileSize = CInt(oFI.Length)
        pRow.FileStamp = pFileStamp
        ' Stored as passed in; nothing here computes a hash.
        pRow.MD5 = pMD5


        Select Case sExt

            Case ".pfm"

                ' Setting the .pfm path comes before reading ValidFile and the name fields from
                ' the same parser.
                _Type1.PFMFile = pFile
                pRow.IsValid = _Type1.ValidFile
                pRow.FileFormat = FontFileFormat.fmtType1

                ' A font that fails validation keeps only its file fields and a reason text in
                ' FullFamilyName; Exit Select skips the metadata below while still returning True.
                If pRow.IsValid <> eFontValid.IsValid Then

                    Select Case pRow.IsValid
                        Case eFontValid.BadFontData : pRow.FullFamilyName = "Bad font data"
                        Case eFontValid.AccessDenied : pRow.FullFamilyName = "Access denied"
                        Case eFontValid.FileSizeIsZero : pRow.FullFamilyName = "File size is zero"
                        Case eFontValid.MissingPFB : pRow.FullFamilyName = "Missing PFM file"
                    End Select

                    bOK = True
                    Exit Select

                End If

                ' Type 1 rows get no subfamily, zero embedding and zero Panose family.
                pRow.OutlineType = eFontOutlineType.Postscript
                pRow.FaceName = _Type1.WindowsName
                pRow.FullFamilyName = _Type1.PostScriptName
                pRow.FontSubFamily = ""
                pRow.PostscriptName = _Type1.PostScriptName
                pRow.IsRegular = _Type1.IsRegular
                pRow.IsBold = _Type1.IsBold
                pRow.IsItalic = _Type1.IsItalic
                pRow.IsStrikeout = _Type1.IsStrikeout
                pRow.IsUnderline = _Type1.IsUnderline
                pRow.Weight = _Type1.Weight
                pRow.Embedding = 0
                pRow.PanoseFamily = 0
                pRow.Copyright = _Type1.Copyright

                bOK = True

            ' The empty-string case sends files with no extension to the TrueType parser as well.
            Case ".ttf", ".otf", ".ttc", ""

                _TTI.TrueTypeFile = pFile
                ' The parse must run after TrueTypeFile is set and before any result property is
                ' read.
                _TTI.RefreshFontInfoNew(False)

                pRow.IsValid = _TTI.ValidTrueTypeFile
                If pRow.IsValid <> eFontValid.IsValid Then

                    Select Case pRow.IsValid
                        Case eFontValid.BadFontData : pRow.FullFamilyName = "Bad font data"
                        Case eFontValid.AccessDenied : pRow.FullFamilyName = "Access denied"
                        Case eFontValid.FileSizeIsZero : pRow.FullFamilyName = "File size is zero"
                        Case eFontValid.MissingPFB : pRow.FullFamilyName = "Missing PFM file"
                    End Select

                    bOK = True
                    Exit Select

                End If

                pRow.FileFormat = _TTI.FileFormat
                pRow.OutlineType = _TTI.OutlineType
                pRow.FaceName = _TTI.FontFamily
                pRow.FullFamilyName = _TTI.FullFamilyName
                pRow.FontSubFamily = _TTI.FontSubFamily
                pRow.PostscriptName = _TTI.PostscriptName
                pRow.IsRegular = _TTI.IsRegular
                pRow.IsBold = _TTI.IsBold
                pRow.IsItalic = _TTI.IsItalic
                pRow.IsStrikeout = _TTI.IsStrikeout
                pRow.IsUnderline = _TTI.IsUnderlined
                pRow.Weight = _TTI.Weight
                ' Embedding and the Panose values are stored as their NumericValue converted to
                ' Integer.
                pRow.Embedding = CInt(_TTI.Embedding.NumericValue)
                pRow.PanoseFamily = CInt(_TTI.PanoseFamily.NumericValue)
                pRow.PanoseSerif = CInt(_TTI.PanoseSerif.NumericValue)
                pRow.PanoseWeight = CInt(_TTI.PanoseWeight.NumericValue)
                pRow.PanoseProportion = CInt(_TTI.PanoseProportion.NumericValue)
                pRow.PanoseContrast = CInt(_TTI.PanoseContrast.NumericValue)
                pRow.PanoseStroke = CInt(_TTI.PanoseStroke.NumericValue)
                pRow.PanoseArmStyle = CInt(_TTI.PanoseArmStyle.NumericValue)
                pRow.PanoseLetterForm = CInt(_TTI.PanoseLetterForm.NumericValue)
                pRow.PanoseMidline = CInt(_TTI.PanoseMidline.NumericValue)
                pRow.PanoseXHeight = CInt(_TTI.PanoseXHeight.NumericValue)
                pRow.Version = _TTI.Version
                pRow.Description = _TTI.Description
                pRow.Author = _TTI.Author
                pRow.AuthorURL = _TTI.AuthorURL
                pRow.VendorCode = _TTI.pVendorCode
                pRow.Vendor = _TTI.Vendor
                pRow.VendorURL = _TTI.VendorURL
                ' Designer fields are always stored empty for these formats.
                pRow.Designer = ""
                pRow.DesignerURL = ""
                pRow.Copyright = _TTI.Copyright
                pRow.Trademark = _TTI.Trademark
                pRow.License = _TTI.License
                pRow.LicenseURL = _TTI.LicenseURL
                pRow.SampleText = _TTI.SampleText

                bOK = True

        End Select

        Return bOK

    End Function

    ''' <summary>
    ''' Removes the row by full path, then re-reads the count from the index instead of
    ''' decrementing, so a path with no row leaves the count unchanged.
    ''' </summary>
    Private Sub _Watcher_eDeleteFile(pFullpath As String) Handles _Watcher.eDeleteFile

        Dim sMsg As String = ""

        sMsg = String.Format("Monitor - deleting record for {0}.", pFullpath)
        AddToLog(sMsg)
        _Index.mDeleteRecordByFileName(pFullpath)
        Me._RecordCount = Me._Index.pRecordCount
        RaiseEvent eRecordCountChange(Me._RecordCount)

    End Sub

    ''' <summary>
    ''' Re-indexes one changed file through mFindFile, which takes the same lock a running pass
    ''' uses. Log and count events are raised only when a row was inserted or updated.
    ''' </summary>
    Private Sub _Watcher_eIndexFile(pFullpath As String) Handles _Watcher.eIndexFile
        Dim sMsg As String = ""
        Dim bInsert As Boolean = False
        Dim bUpdate As Boolean = False
        Dim bErr As Boolean = False

        mFindFile(pFullpath, bUpdate, bInsert, bErr)

        If bErr = False Then
            ' At most one of the two flags can be set by a single mFindFile call.
            Select Case True
                Case bUpdate = True : sMsg = String.Format("Monitor - record updated for {0}.", pFullpath)
                Case bInsert = True : sMsg = String.Format("Monitor - record inserted for {0}.", pFullpath)
            End Select
        End If

        If sMsg.Length > 0 Then
            AddToLog(sMsg)
            Me._RecordCount = Me._Index.pRecordCount
            RaiseEvent eRecordCountChange(Me._RecordCount)
        End If
    End Sub

    ''' <summary>
    ''' Tries a direct path rename first; only when the index reports failure is the new path
    ''' indexed as a fresh or changed file. No log line or count event is raised here.
    ''' </summary>
    Private Sub _Watcher_eRenameFile(pNewPath As String, pOldPath As String) Handles _Watcher.eRenameFile

        Dim bInsert As Boolean = False
        Dim bUpdate As Boolean = False
        Dim bErr As Boolean = False

        ' Update with a rename statement 
        If _Index.mRenameRecordByFilename(pOldPath, pNewPath) = False Then

            ' Rename fails - go through a find procedure - same as insert or update
            mFindFile(pNewPath, bUpdate, bInsert, bErr)

        End If

    End Sub

    Private Sub _Watcher_eWatchingFolders(pMessage As String) Handles _Watcher.eWatchingFolders
        AddToLog(pMessage)
    End Sub

    ''' <summary>
    ''' The Try catches what RunIndexer's own handler lets through and writes it only to the text
    ''' log, so the pass always ends with RunWorkerCompleted.
    ''' </summary>
    Private Sub bw_DoWork(sender As Object, e As DoWorkEventArgs) Handles _BW.DoWork
        Try
            RunIndexer()
        Catch ex As Exception
            AddToTextLog("Error in bw_DoWork()")
            AddToTextLog(ex)
        End Try

    End Sub

    Private Sub bw_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles _BW.ProgressChanged
    End Sub

    ''' <summary>
    ''' Restores every idle status and raises eIndexerStopped before the state becomes Idle, so
    ''' handlers of that event still read Running. The message reports _Counter, the number of files
    ''' handled in the parse phase.
    ''' </summary>
    Private Sub bw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _BW.RunWorkerCompleted

        Dim sMsg As String = "Read {0:n0} font files in {1} seconds."

        AddToTextLog("cFontIndexer.bw_RunWorkerCompleted() - Start")

        ' The elapsed time comes from the index object, not from a timer kept here.
        sMsg = String.Format(sMsg, _Counter, _Index.pExecutionTime)
        AddToLog(sMsg)
        AddToTextLog("cFontIndexer.bw_RunWorkerCompleted() - " & sMsg)

        _MajorStatus = STATUS_IDLE
        RaiseEvent eMajorStatusChange(_MajorStatus)
        AddToLog(_MajorStatus)

        _MinorStatus = ""
        RaiseEvent eMinorStatusChange(_MinorStatus)

        _ProgressPercent = 0
        RaiseEvent eProgressPercentChange(_ProgressPercent)

        _DetailStatus = ""
        RaiseEvent eDetailStatusChange(_DetailStatus)

        RaiseEvent eIndexerStopped()

        _IndexerState = cFontIndexer.eIndexerState.Idle

        RaiseEvent eIndexerSearchUiStateChanged("Indexing complete")

        AddToTextLog("cFontIndexer.bw_RunWorkerCompleted() - Indexing complete")

        AddToTextLog("cFontIndexer.bw_RunWorkerCompleted() - End")

    End Sub

    ''' <summary>
    ''' Raised per directory during the read phase; progress is the visited count over the summed
    ''' folder total, for example 40 of 160 gives 25.
    ''' </summary>
    Private Sub aDir_DirectoryChange(pDirectoryName As String) Handles _aDir.DirectoryChange

        _Counter += 1
        _ProgressPercent = CInt(_Counter / _Count * 100)
        RaiseEvent eProgressPercentChange(_ProgressPercent)

        _DetailStatus = pDirectoryName
        RaiseEvent eDetailStatusChange(pDirectoryName)

    End Sub

    Private Sub _aDir_eDirectoryCount(pDirectoryName As String) Handles _aDir.eDirectoryCount
        _DetailStatus = pDirectoryName
        RaiseEvent eDetailStatusChange(_DetailStatus)
    End Sub

    ''' <summary>
    ''' A directory that cannot be read is logged and the walk carries on.
    ''' </summary>
    Private Sub _aDir_eError(pException As Exception, pDirectory As String) Handles _aDir.eError
        _DetailStatus = String.Format("Error reading {0}.", pDirectory)
        RaiseEvent eDetailStatusChange(_DetailStatus)
        AddToLog(_DetailStatus)
        AddToTextLog("_Adir.eError() - " & _DetailStatus)
    End Sub

    Private Sub aDir_FileChange(pFileName As String, pFileCount As Integer) Handles _aDir.FileChange
    End Sub

    ''' <summary>
    ''' Returns the file's MD5 as an upper-case hex string, two characters per byte, so the 16-byte
    ''' hash gives 32 characters; for example byte 10 is written as "0A".
    ''' </summary>
    Private Function GetMD5(filePath As String)

        Dim md5 As System.Security.Cryptography.MD5CryptoServiceProvider = Nothing
        Dim stream As FileStream
        Dim hash As Byte()
        Dim sb As System.Text.StringBuilder


        ' initialising the MD5 algorithm
        md5 = New System.Security.Cryptography.MD5CryptoServiceProvider

        ' loading the file into the stream
        stream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, 8192)

        ' computing the hash
        md5.ComputeHash(stream)

        ' closing the stream
        stream.Close()

        ' getting the hash result from the algorithm
        hash = md5.Hash

        ' building the hash string from the result
        sb = New System.Text.StringBuilder()
        ' X2 pads every byte to two digits, so each hash gives a string of fixed length.
        For Each b As Byte In hash
            sb.Append(String.Format("{0:X2}", b))
        Next

        Return sb.ToString

    End Function

End Class
