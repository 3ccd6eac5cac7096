' Builds a list of font families from font files on disk and works out how each one relates to the
' fonts Windows already has. ReadFonts runs directly or on a BackgroundWorker through ReadFontsBW.
' It takes paths from a folder scan or a supplied list and fills one cFontFamily per file from the
' font index. Each valid file is briefly added as a process-private GDI font so that
' EnumSingleFont can copy its LOGFONT and text metrics, and is then removed. A registry pass then
' sets each family's install status and icon, while ReadSingleFont handles one path and sets that
' status at once. EnumSingleFont and its callback share _CurrentFont, mbEnumerated and
' mbMatchNameOnly, so two enumerations on one instance must not overlap.
Imports System.Runtime.InteropServices
Imports lorsarex.fontindex

Namespace lorsarex
Public Class cEnumFontFolder
    ''' <summary>
    ''' Results of the last ReadFonts and ReadSingleFont calls; positions in this collection are the
    ''' indexes that TempInstall, TempUninstall and ReadSingleFont's return value use.
    ''' </summary>
    Private mFonts As New cFontFamilyCollection
    Private msPath As String = ""
    ''' <summary>
    ''' Shared by every instance and taken from oGlobal when the type is initialised; ReadSingleFont
    ''' and the install check in ReadFonts both look names up here.
    ''' </summary>
    Private Shared _FontRegistry As cFontRegistry = oGlobal.pFontRegistry
    ''' <summary>
    ''' Paths to read, in order. A folder scan replaces it, pFileList swaps it, and
    ''' pFontIndexRowList refills it so that position N matches row N of _FontIndexRowList.
    ''' </summary>
    Private _FileList As ArrayList = New ArrayList
    Private _FontIndexRowList As List(Of cFontIndexRow) = Nothing
    ''' <summary>
    ''' Chooses where ReadFonts gets its paths: only InternalFileListArray scans _RootFolder, and
    ''' the other two read _FileList as it stands.
    ''' </summary>
    Private _DataSource As eDataSource = eDataSource.InternalFileListArray
    Private _RootFolder As String = ""
    Private _ReadSubFolders As Boolean = False
    Private mnFontCount As Integer
    Private mnFontThrottle As Integer = 99999
    Private moForm As System.Windows.Forms.Form
    Private mnIncludePostscript As Boolean = True
    Private mbEnableFontSmoothing As Boolean = True
    ''' <summary>
    ''' Device context from GetWindowDC on mnHwnd, taken at the start of each EnumSingleFont call
    ''' and released at its end.
    ''' </summary>
    Private mnHdc As IntPtr
    Private mnHwnd As IntPtr
    ''' <summary>
    ''' Set by EnumFontUninstalled once it has copied a LOGFONT into _CurrentFont; EnumSingleFont
    ''' clears it first and uses it to decide whether to try the next, looser lookup.
    ''' </summary>
    Private mbEnumerated As Boolean = False
    ''' <summary>
    ''' While True, the callback skips every enumerated font whose full and face names both differ
    ''' from _CurrentFont's, because the third lookup in EnumSingleFont runs without a face name.
    ''' </summary>
    Private mbMatchNameOnly As Boolean = False
    ''' <summary>
    ''' Family that the enumeration callback writes into; EnumSingleFont sets it before each
    ''' enumeration.
    ''' </summary>
    Private _CurrentFont As cFontFamily
    ''' <summary>
    ''' Optional; every use in this class first checks it for Nothing.
    ''' </summary>
    Private WithEvents _ProgressForm As frmRefreshFonts
    Dim _Dir As cDirectory = Nothing
    Dim _Logger As cLogger = Nothing
    ''' <summary>
    ''' Set by eCancelRead, which is hooked to the progress form's cancel event, and polled by the
    ''' folder scan and the read loop.
    ''' </summary>
    Dim _CancelRead As Boolean = False
    ''' <summary>
    ''' Fonts already loaded, compared by file path in ReadSingleFont; it is Nothing until
    ''' InstalledFonts is assigned, and it must be assigned before ReadSingleFont recognises a font.
    ''' </summary>
    Private moInstalledFonts As cEnumFonts
    ''' <summary>
    ''' _nPFM counts the .pfm files read in the last ReadFonts and _nPFB counts how many of them had
    ''' a .pfb beside them; HasMissingPFB compares the two.
    ''' </summary>
    Private _nPFM As Integer = 0
    Private _nPFB As Integer = 0
    ''' <summary>
    ''' Opened in the constructor; mFindFile turns a path into a cFontIndexRow carrying names,
    ''' format, size, weight and style.
    ''' </summary>
    Private _FontIndexer As New cFontIndexer(False)
    Private _SystemFontFolder As String
    Private _HiddenFonts As cHiddenFonts = Nothing
    Private moATM As New cATM
    Private mbIsWindows7OrBetter As Boolean = IsWindows7OrBetter()
    Private msHiddenFonts() As String = Nothing
    Private oBwReadFonts As System.ComponentModel.BackgroundWorker = Nothing
    '--------------------------------------------------------------------------------------
    Public Sub New()
        ' The system font folder and the hidden-font list are read once here for ReadFonts' hidden
        ' check, and the index is opened before any mFindFile call.
        _SystemFontFolder = GetSystemFontFolder()
        _HiddenFonts = New cHiddenFonts()
        _FontIndexer.mOpenIndex()
    End Sub
    '--------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------
    Private Const FR_PRIVATE As Integer = &H10
    <DllImport("user32", EntryPoint:="GetWindowDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function GetWindowDC( _
    ByVal hwnd As System.IntPtr) As System.IntPtr
    End Function
    <DllImport("gdi32", EntryPoint:="DeleteDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function DeleteDC( _
    ByVal hdc As Integer) As Boolean
    End Function
    <DllImport("user32", EntryPoint:="ReleaseDC", ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Function ReleaseDC( _
    ByVal hwnd As System.IntPtr, ByVal hdc As System.IntPtr) As Integer
    End Function
    '--------------------------------------------------------------------------------------
    <DllImport("gdi32.dll", EntryPoint:="EnumFontFamiliesExA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function EnumFontFamiliesEx(ByVal hDC As IntPtr, ByRef lpLogFont As LOGFONT, ByVal lpEnumFontFamProc As EnumFontFamiliesExCallbackDelegate, _
                                                               ByVal LParam As Integer, ByVal dw As Integer) As Integer
    End Function
    ''' <summary>
    ''' ANSI entry points that take the name as a by-ref VB string; for Type 1 fonts the name is the
    ''' metric path and the outline path joined by a pipe. FR_PRIVATE adds the font for this process
    ''' only, and the remove call passes the same flag.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="AddFontResourceExA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function AddFontResourceEx(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal fl As Int32, _
                  ByVal pdv As IntPtr) As Int32
    End Function
    <DllImport("gdi32.dll", EntryPoint:="RemoveFontResourceExA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function RemoveFontResourceEx(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal fl As Int32, _
                  ByVal pdv As IntPtr) As Int32
    End Function
    '--------------------------------------------------------------------------------------
    Public Delegate Function CallBack(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByRef lpParam As eFontType) As Integer
    ''' <summary>
    ''' Shape of the callback given to EnumFontFamiliesEx; the LParam passed to that call comes back
    ''' as the last argument.
    ''' </summary>
    Public Delegate Function EnumFontFamiliesExCallbackDelegate(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpParam As Integer) As Integer
    '--------------------------------------------------------------------------------------
    Public Delegate Sub FontReadStartEventHandler(ByVal pFilename As String, ByVal pCount As Integer, ByVal pTotal As Integer)
    Public Delegate Sub FontReadEventHandler(ByVal pFilename As String, ByVal pFontName As String, ByVal pCount As Integer, pTotal As Integer)
    Public Delegate Sub FontReadEndEventHandler(ByVal pFF As cFontFamily, ByVal nItemIndex As Integer)
    Public Event FontReadStart As FontReadStartEventHandler
    Public Event FontRead As FontReadEventHandler
    Public Event FontReadEnd As FontReadEndEventHandler
    '----------------------------------------------------------------------------------
    Public Delegate Sub FontEnumEndEventHandler(ByVal pEnumIndex As Integer, ByVal pFontCount As Integer)
    Public Event FontEnumEnd As FontEnumEndEventHandler
    '----------------------------------------------------------------------------------
    Public Delegate Sub SetMessageEventHandler(ByVal pLine1 As String, ByVal pLine2 As String, ByVal pLine3 As String)
    Public Event SetMessage As SetMessageEventHandler
    '----------------------------------------------------------------------------------
    Public Delegate Sub FontEnumerationFinishedEventHandler()
    Public Event FontEnumerationFinished As FontEnumerationFinishedEventHandler
    '----------------------------------------------------------------------------------
    Public Function TempUninstall(ByVal pIndex As Integer) As Boolean
        ' Removes the process-private resource that TempInstall added for mFonts(pIndex), using
        ' the same path form and flag, and returns True only when GDI reports a removal.
        If mFonts(pIndex) Is Nothing Then Return False
        Dim nFontType As eFontType = mFonts(pIndex).nFontType
        Dim pFontFile As String = mFonts(pIndex).pFontFile
        Dim pMetricFile As String = mFonts(pIndex).sMetricFile
        Dim lngReturnValue As Integer = 0

        Select Case nFontType

            Case eFontType.TrueType, eFontType.OpenType
                lngReturnValue = RemoveFontResourceEx(pFontFile, FR_PRIVATE, 0)

            ' Raster and vector entries are neither added nor removed, so the result stays 0 and
            ' the method returns False.
            Case eFontType.Raster, eFontType.Vector

            Case eFontType.Type1
                ' Must match the string used when the font was added, for example
                ' "C:\f\a.pfm|C:\f\a.pfb" with the metric file first.
                Dim psPath As String = pMetricFile & "|" & pFontFile
                lngReturnValue = RemoveFontResourceEx(psPath, FR_PRIVATE, 0)

        End Select

        Return lngReturnValue > 0

    End Function
    '----------------------------------------------------------------------------------------
    Public Function TempInstall(ByVal pIndex As Integer) As Boolean
        ' Adds mFonts(pIndex)'s file for this process only, then enumerates the font if the family
        ' has no LOGFONT yet, so that the callback fills it. bSuccess starts False, so raster and
        ' vector entries return False.
        Dim bSuccess As Boolean
        If mFonts(pIndex) Is Nothing Then Return False
        Dim pFontFile As String = mFonts(pIndex).pFontFile
        Dim pMetricFile As String = mFonts(pIndex).sMetricFile
        Dim pFontFamily As String = mFonts(pIndex).pFullName
        Dim nFontType As eFontType = mFonts(pIndex).nFontType
        Dim lngReturnValue As Integer = 0
        Dim lngRtnVal As Integer = 0
        Dim bEnumeratedFine As Boolean = False

        Select Case nFontType

            Case eFontType.TrueType, eFontType.OpenType
                lngReturnValue = AddFontResourceEx(pFontFile, FR_PRIVATE, System.IntPtr.Zero)

                bSuccess = (lngReturnValue > 0)

            Case eFontType.Raster, eFontType.Vector

            Case eFontType.Type1
                Dim psPath As String = pMetricFile & "|" & pFontFile
                lngReturnValue = AddFontResourceEx(psPath, FR_PRIVATE, 0)
                bSuccess = (lngReturnValue > 0)

        End Select

        ' The result needs both a successful add and an enumeration returning nonzero. When
        ' bHasLogFont is already True, no enumeration runs and the method returns False even
        ' though the font was added; ReadFonts calls TempUninstall whatever the result.
        If bSuccess And Not mFonts(pIndex).bHasLogFont Then
            lngRtnVal = EnumSingleFont(mFonts(pIndex))
        End If

        Return (bSuccess And lngRtnVal > 0)

    End Function
    ''' <summary>
    ''' Hooked to the progress form's cancel event during ReadFonts; the flag is read between files
    ''' and passed on to the folder scan by _Dir_DirectoryChange.
    ''' </summary>
    Public Sub eCancelRead()
        _CancelRead = True
    End Sub

    ''' <summary>
    ''' ReadFonts calls this only after the folder scan, so a scan cancelled before that point
    ''' leaves the previous list intact.
    ''' </summary>
    Public Sub ClearFonts()
        mFonts.Clear()
        mnFontCount = 0
    End Sub
    ''' <summary>
    ''' InternalFileListArray scans pRootFolder, ExternalFileListArray uses pFileList as set, and
    ''' FontIndexRowList uses pFontIndexRowList, whose rows replace the index lookup for .ttf and
    ''' .otf files.
    ''' </summary>
    Public Enum eDataSource
        InternalFileListArray
        ExternalFileListArray
        FontIndexRowList
    End Enum

    ''' <summary>
    ''' Reads one path, appends a cFontFamily for it to mFonts and returns its index. It returns -1
    ''' when the path is Nothing or empty, its extension is not handled, or no icon results. Unlike
    ''' ReadFonts, it sets install status from the registry straight away and neither clears the
    ''' list nor adds the font to GDI.
    ''' </summary>
    Public Function ReadSingleFont(pPath As String) As Integer

        Dim nFound As Integer = 0
        Dim sBuff As String = ""
        Dim sExt As String = ""
        Dim bHasIcon As Boolean = False
        Dim sIniRootKey As String = ""
        Dim bIsInstalled As Boolean = False
        Dim bIsHidden As Boolean = False
        Dim sFontFile As String = Nothing
        Dim pFamilyRow As cFontIndexRow = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim oStatus As cFontInstallStatus = Nothing
        Dim nRtn As Integer = -1

        If pPath Is Nothing Then Return nRtn
        If pPath.Length = 0 Then Return nRtn

        oFont = New cFontFamily
        oStatus = New cFontInstallStatus(cFontInstallStatus.StatusValue.NotInstalled)
        nFound += 1
        sFontFile = pPath
        sExt = IO.Path.GetExtension(sFontFile).ToLower
        ' A .pfb path is redirected to its .pfm sibling, so a Type 1 font is read from its metrics
        ' file whichever half was given; C:\f\a.pfb becomes C:\f\a.pfm.
        If sExt = ".pfb" Then
            sFontFile = IO.Path.ChangeExtension(sFontFile, "pfm")
            sExt = IO.Path.GetExtension(sFontFile).ToLower
        End If

        Select Case sExt

            Case ".ttf", ".otf"
                Dim bError As Boolean
                ' bHasIcon then decides whether the file counts: if mSetIcon leaves TVB_NOICON,
                ' the font is not listed.
                pFamilyRow = _FontIndexer.mFindFile(sFontFile, False, False, bError)

                oFont.pFullName = pFamilyRow.FullFamilyName
                oFont.sFaceName = pFamilyRow.FaceName
                oFont.pFontFile = sFontFile
                oFont.nFontType = pFamilyRow.FileFormat
                oFont.nOutlineType = pFamilyRow.OutlineType
                oFont.lFontFileSize = pFamilyRow.FileSize
                oFont.sFontFileSize = pFamilyRow.FileSizeString
                oFont.bFontBold = pFamilyRow.IsBold
                oFont.bFontItalic = pFamilyRow.IsItalic
                oFont.nFontWeight = pFamilyRow.Weight
                oFont.pFontIndexRow = pFamilyRow
                oFont.mSetIcon()
                bHasIcon = (oFont.nIcon <> eFontDocumentIcon.TVB_NOICON)

                Dim pRegEntry As cFontRegistryEntry
                ' A registry entry matching the full name and type marks the font installed,
                ' whichever file that entry points at; "unknown" is the not-found marker, and
                ' bInstalled is tested against it.
                pRegEntry = _FontRegistry.FindByFontName(oFont.pFullName, oFont.nFontType, moATM)
                If pRegEntry IsNot Nothing Then
                    oFont.sIniValue = pRegEntry.pKeyName
                    sIniRootKey = pRegEntry.pKeyName
                Else
                    oFont.sIniValue = "unknown"
                    sIniRootKey = "unknown"
                End If
                oFont.bInstalled = (sIniRootKey <> "unknown")
                Select Case sExt
                    Case ".ttf"
                        oFont.sIniEntry = oFont.pFullName & " (TrueType)"
                    Case ".otf"
                        oFont.sIniEntry = oFont.pFullName & " (OpenType)"
                End Select

                oFont.pIsSystem = oGlobal.pSystemFonts.IsFileSystemFont(sFontFile)

            Case ".pfm"
                Dim sPfbCandidate As String = ""
                Dim sMetricFile As String = ""
                Dim sFileBase As String = ""
                Dim sFileDir As String = ""
                ' The outline file is taken to share the metrics file's base name, and its size is
                ' read from disk rather than from the index.
                sPfbCandidate = IO.Path.ChangeExtension(sFontFile, "pfb")
                Dim bError As Boolean
                pFamilyRow = _FontIndexer.mFindFile(sFontFile, False, False, bError)
                ' Only a valid index row is listed; otherwise bHasIcon stays False and -1 is
                ' returned.
                If pFamilyRow.IsValid = eFontValid.IsValid Then
                    oFont.pFullName = pFamilyRow.FullFamilyName
                    oFont.sFaceName = pFamilyRow.FaceName
                    oFont.nFontType = eFontType.Type1
                    oFont.nOutlineType = fontindex.eFontOutlineType.Postscript
                    oFont.nIcon = eFontDocumentIcon.TVB_TYPE1
                    oFont.sMetricFile = sFontFile
                    oFont.lMetricFileSize = pFamilyRow.FileSize
                    oFont.sMetricFileSize = pFamilyRow.FileSizeString
                    oFont.pFontFile = sPfbCandidate
                    oFont.lFontFileSize = FileSize(sPfbCandidate)
                    oFont.sFontFileSize = FileSizeString(oFont.lFontFileSize)
                    oFont.bFontBold = pFamilyRow.IsBold
                    oFont.bFontItalic = pFamilyRow.IsItalic
                    oFont.nFontWeight = pFamilyRow.Weight


                    Dim pRegEntry As cFontRegistryEntry
                    pRegEntry = _FontRegistry.FindByFontName(oFont.pFullName, oFont.nFontType, moATM)
                    If pRegEntry IsNot Nothing Then
                        oFont.sIniValue = pRegEntry.pKeyName
                        sIniRootKey = pRegEntry.pKeyName
                    Else
                        oFont.sIniValue = "unknown"
                        sIniRootKey = "unknown"
                    End If
                    oFont.bInstalled = (sIniRootKey <> "unknown")
                    ' The entry name is the PostScript name with hyphens turned into spaces, so
                    ' "Foo-Bold" gives "Foo Bold".
                    oFont.sIniEntry = pFamilyRow.PostscriptName.Replace("-", " ")
                    oFont.sIniValue = sIniRootKey
                    oFont.pIsSystem = False
                    bHasIcon = True
                Else
                    bHasIcon = False
                End If
            Case Else
                bHasIcon = False
        End Select

        If bHasIcon = True Then
            ' Marks the file as in use when any loaded font has the same path, compared
            ' case-insensitively; if moInstalledFonts is still Nothing, this loop throws.
            For Each myFont As cFontFamily In moInstalledFonts.pFontList
                If myFont.pFontFile.ToLower = oFont.pFontFile.ToLower Then
                    oFont.bFileUsed = True
                End If
            Next
        End If

        ' Keeps the file-type icon before an install state may replace it with TVB_WINDOWS.
        oFont.nOriginalIcon = oFont.nIcon
        If bHasIcon = True Then

            ' Select Case True takes the first True case. Installed from this same file gives
            ' Installed, installed under another file gives SameNameInstalled, and not installed
            ' gives NotInstalled with the file-type icon kept.
            Select Case True

                Case oFont.bInstalled = True And oFont.bFileUsed = True
                    oStatus.NumericValue = cFontInstallStatus.StatusValue.Installed
                    oFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                Case oFont.bInstalled = True And oFont.bFileUsed = False

                    oStatus.NumericValue = cFontInstallStatus.StatusValue.SameNameInstalled
                    oFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                Case oFont.bInstalled = False

                    oStatus.NumericValue = cFontInstallStatus.StatusValue.NotInstalled
            End Select

            oFont.pInstallStatus = oStatus

        End If

        If bHasIcon = True Then
            mFonts.Add(oFont)
            ' The returned index is the one TempInstall and TempUninstall take.
            nRtn = mFonts.IndexOf(oFont)
        End If

        Return nRtn


    End Function
    ''' <summary>
    ''' Starts ReadFonts on a BackgroundWorker and returns at once, and FontEnumerationFinished is
    ''' raised from the completion handler. FontReadStart, FontRead and SetMessage are then raised
    ''' on the worker's thread, so their handlers run off the UI thread.
    ''' </summary>
    Public Sub ReadFontsBW()

        oBwReadFonts = New System.ComponentModel.BackgroundWorker

        AddHandler oBwReadFonts.DoWork, AddressOf oBwReadFonts_DoWork
        AddHandler oBwReadFonts.ProgressChanged, AddressOf oBwReadFonts_ProgressChanged
        AddHandler oBwReadFonts.RunWorkerCompleted, AddressOf oBwReadFonts_RunWorkerCompleted
        oBwReadFonts.RunWorkerAsync()


    End Sub
    ''' <summary>
    ''' Any exception is caught here: the logger and cancel handler are restored and the method ends
    ''' with mFonts partly filled. For that reason RunWorkerCompleted never receives an error from
    ''' this method.
    ''' </summary>
    Public Sub ReadFonts()

        Try

            Dim nFound As Integer = 0
            Dim sExt As String = ""
            Dim sIniEntry As String = ""
            Dim pFontFamily As String = ""
            Dim sIniRootKey As String = ""
            Dim oFont As cFontFamily = Nothing
            Dim pFamilyRow As cFontIndexRow = Nothing
            Dim nIndex As Integer = -1
            Dim pFontFile As String = ""
            Dim sPfbCandidate As String = ""
            Dim pFontName As String = ""
            Dim bError As Boolean = False
            Dim oFontRegistry As cFontRegistry = Nothing
            Dim oType1FontRegistry As cFontRegistryType1 = Nothing
            Dim pRegEntry As cFontRegistryEntry = Nothing
            Dim pRegSection As eRegistrySection = eRegistrySection.LocalMachine
            Dim nDex As Integer = 0

            ' Reset at the start so that a cancel from an earlier run does not stop this one.
            _CancelRead = False

            ' The handler is removed again on every way out: after a cancelled scan, at the normal
            ' end, and in Catch.
            If Not IsNothing(_ProgressForm) Then
                AddHandler _ProgressForm.eCancelClicked, AddressOf eCancelRead
            End If


            ' Marquee style while scanning, because the file count is unknown until the scan ends.
            If _ProgressForm IsNot Nothing Then
                _ProgressForm.mSetProgressAnimationSpeetd(30)
                _ProgressForm.mSetProgressStyle(ProgressBarStyle.Marquee)
            End If

            ' Only this source scans the disk. .pfb files are not collected here; each one is
            ' found beside its .pfm.
            If _DataSource = eDataSource.InternalFileListArray Then

                _Dir = New cDirectory()

                If Not IsNothing(_Logger) Then
                    _Logger.WriteLine("cEnumFontfolder.ReadFonts() start")
                    _Logger.WriteLine("Include sub folders= " & _ReadSubFolders)
                End If

                _Dir.Extensions.Add("*.ttf")
                _Dir.Extensions.Add("*.otf")
                _Dir.Extensions.Add("*.pfm")
                ' DirectoryChange reports each folder to the progress form and is the point where
                ' a cancel reaches the scan.
                AddHandler _Dir.DirectoryChange, AddressOf _Dir_DirectoryChange
                _Dir.Path = _RootFolder
                _Dir.CancelRead = False
                _Dir.IncludeSubdirectories = _ReadSubFolders
                _Dir.ReadFilesFromPath()
                _FileList = _Dir.Files
                If Not IsNothing(_Logger) Then
                    _Logger.WriteLine("aFiles.Count= " & _FileList.Count)
                End If
                RemoveHandler _Dir.DirectoryChange, AddressOf _Dir_DirectoryChange

                If _ProgressForm IsNot Nothing Then
                    _ProgressForm.mSetProgressMinMax(1, _FileList.Count)
                End If
                _Dir = Nothing
            End If
            ' Cancelled during the scan: the method leaves before ClearFonts, so mFonts still
            ' holds the previous results.
            If _CancelRead = True Then

                If Not IsNothing(_ProgressForm) Then
                    RemoveHandler _ProgressForm.eCancelClicked, AddressOf eCancelRead
                End If
                Exit Sub
            End If

            ' Counters and results are reset only once the read goes ahead.
            _nPFB = 0
            _nPFM = 0
            ClearFonts()
            _CancelRead = False
            oFontRegistry = New cFontRegistry
            oType1FontRegistry = New cFontRegistryType1
            ' The logger is switched off for the per-file loop and switched back on after the
            ' install check, or in Catch.
            If Not IsNothing(_Logger) Then
                _Logger.Enabled = False
            End If

            ' Rows from pFontIndexRowList are used only in that mode and only for .ttf and .otf
            ' files; .pfm files are always looked up again.
            Dim bUseFontIndexer As Boolean = (Not _FontIndexRowList Is Nothing) And _DataSource = eDataSource.FontIndexRowList

            ' Switches to a determinate bar from 1 to the file count, so 250 files give a range of
            ' 1 to 250.
            If Not _ProgressForm Is Nothing Then
                _ProgressForm.mSetProgressAnimationSpeetd(0)
                _ProgressForm.mSetProgressStyle(ProgressBarStyle.Continuous)
                _ProgressForm.mSetProgressMinMax(1, _FileList.Count)
            End If

            For Each sFile As String In _FileList
                ' nIndex starts at -1, so it is the 0-based position of sFile in _FileList, the
                ' same position as its row in _FontIndexRowList; nFound is the 1-based count sent
                ' with the events.
                nIndex += 1
                If _CancelRead = True Then
                    Exit For
                End If
                If (Not IsNothing(_Logger)) Then
                    _Logger.WriteLine("Reading " & sFile)
                End If
                oFont = New cFontFamily()
                nFound += 1

                RaiseEvent FontReadStart(sFile, nFound, _FileList.Count)
                sExt = IO.Path.GetExtension(sFile).ToLower

                Select Case sExt

                    Case ".ttf", ".otf"
                        If bUseFontIndexer Then
                            ' Relies on row nIndex describing sFile; the pFontIndexRowList setter
                            ' builds _FileList from the rows in the same order.
                            pFamilyRow = _FontIndexRowList(nIndex)
                        Else
                            pFamilyRow = _FontIndexer.mFindFile(sFile, False, False, bError)
                        End If

                        oFont.pIsValid = (pFamilyRow.IsValid = eFontValid.IsValid)
                        oFont.pFullName = pFamilyRow.FullFamilyName
                        oFont.sFaceName = pFamilyRow.FaceName

                        RaiseEvent FontRead(sFile, oFont.pFullName, nFound, _FileList.Count)
                        oFont.pFontFile = sFile
                        oFont.nFontType = pFamilyRow.FileFormat
                        oFont.lFontFileSize = pFamilyRow.FileSize
                        oFont.sFontFileSize = pFamilyRow.FileSizeString
                        oFont.nOutlineType = pFamilyRow.OutlineType
                        oFont.bFontBold = pFamilyRow.IsBold
                        oFont.bFontItalic = pFamilyRow.IsItalic
                        oFont.nFontWeight = pFamilyRow.Weight
                        oFont.pFontIndexRow = pFamilyRow
                        oFont.mSetIcon()

                        ' Install state is left unset here and settled in the registry pass after
                        ' the loop.
                        oFont.bInstalled = False
                        oFont.bFileUsed = False
                        Select Case sExt
                            Case ".ttf"
                                oFont.sIniEntry = oFont.pFullName & " (TrueType)"
                            Case ".otf"
                                If IsWindows7OrBetter() Then
                                    oFont.sIniEntry = oFont.pFullName & " (OpenType)"
                                Else
                                    oFont.sIniEntry = oFont.pFullName & " (OpenType)"
                                End If
                        End Select


                        oFont.sIniValue = "unknown"
                        oFont.pIsSystem = oGlobal.pSystemFonts.IsFileSystemFont(sFile)

                    Case ".pfm"
                        ' The outline file is taken to be the .pfm path with a .pfb extension. A
                        ' missing outline file is only counted for HasMissingPFB, and the entry is
                        ' still listed.
                        sPfbCandidate = IO.Path.ChangeExtension(sFile, "pfb")
                        _nPFM += 1
                        If (IO.File.Exists(sPfbCandidate)) Then
                            _nPFB += 1
                        End If
                        pFamilyRow = _FontIndexer.mFindFile(sFile, False, False, bError)

                        ' pIsValid records the index's verdict; invalid files are still listed but
                        ' are never added to GDI.
                        oFont.pIsValid = (pFamilyRow.IsValid = eFontValid.IsValid)
                        oFont.pFullName = pFamilyRow.FullFamilyName
                        oFont.sFaceName = pFamilyRow.FaceName
                        pFontName = oFont.pFullName
                        RaiseEvent FontRead(sFile, oFont.pFullName, nFound, _FileList.Count)
                        oFont.sMetricFile = sFile
                        oFont.pFontFile = sPfbCandidate
                        oFont.nFontType = eFontType.Type1
                        oFont.nOutlineType = fontindex.eFontOutlineType.Postscript
                        oFont.mSetIcon()
                        oFont.lMetricFileSize = pFamilyRow.FileSize
                        oFont.sMetricFileSize = pFamilyRow.FileSizeString
                        oFont.lFontFileSize = FileSize(sPfbCandidate)
                        oFont.sFontFileSize = FileSizeString(oFont.lFontFileSize)
                        oFont.bFontBold = pFamilyRow.IsBold
                        oFont.bFontItalic = pFamilyRow.IsItalic
                        oFont.nFontWeight = pFamilyRow.Weight
                        oFont.bInstalled = False

                        oFont.sIniEntry = pFontName.Replace("-", " ")
                        oFont.sIniValue = "unknown"
                        oFont.pFontIndexRow = pFamilyRow
                        oFont.pIsSystem = False


                End Select

                ' Hidden status is checked only for files under the system font folder, by a
                ' case-insensitive substring match on the path.
                If (sFile.ToLower.IndexOf(_SystemFontFolder.ToLower) > -1) Then
                    oFont.pIsHidden = _HiddenFonts.FontIsHidden(oFont.pFullName, oFont.sFaceName)
                End If


                oFont.nOriginalIcon = oFont.nIcon
                ' bInstalled was just set False in both branches above, so for a valid
                ' TrueTypeCollection this picks NotInstalled; the registry pass below may change
                ' it.
                If oFont.pIsValid And oFont.nFontType = eFontType.TrueTypeCollection Then

                    Select Case True

                        Case oFont.bInstalled = True And oFont.bFileUsed = True
                            oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed
                            oFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                        Case oFont.bInstalled = True And oFont.bFileUsed = False
                            oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.SameNameInstalled
                            oFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                        Case oFont.bInstalled = False
                            oFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.NotInstalled
                    End Select
                End If
                ' Every file is listed, valid or not. Only valid files are briefly added so that
                ' TempInstall's enumeration can fill their LOGFONT and metrics, and they are
                ' removed straight after.
                mFonts.Add(oFont)
                Dim nLastIndex As Integer = mFonts.Count - 1
                If oFont.pIsValid Then
                    TempInstall(nLastIndex)
                    TempUninstall(nLastIndex)
                End If

                If Not IsNothing(_Logger) Then
                    _Logger.WriteLine("Finished reading " & sFile)
                End If

            Next


            RaiseEvent SetMessage("Finishing up", "Checking to see if fonts are installed...", "")
            ' Second pass over every listed font: a registry hit marks the font installed and
            ' decides whether the installed file is this one.
            For Each oCheckFont As cFontFamily In mFonts
                ' Reset for each font so that a hit on the previous font is not carried over.
                pFontFile = Nothing

                Select Case True

                    ' TrueType-based formats are matched by face and full name. Type 1 fonts are
                    ' matched by name in the Type 1 registry, which returns the .pfb path, and are
                    ' always recorded as LocalMachine.
                    Case oCheckFont.nFontType = eFontType.OpenType Or oCheckFont.nFontType = eFontType.TrueType Or oCheckFont.nFontType = eFontType.TrueTypeCollection
                        pRegEntry = _FontRegistry.FindByEmbeddedFontName(oCheckFont.sFaceName, oCheckFont.pFullName)
                        If Not pRegEntry Is Nothing Then
                            pFontFile = pRegEntry.pValue
                            pRegSection = pRegEntry.pRegistrySection
                        End If
                    Case oCheckFont.nFontType = eFontType.Type1
                        pFontFile = oType1FontRegistry.FindbyPfbByFontName(oCheckFont.pFullName, oCheckFont.sFaceName)
                        pRegSection = eRegistrySection.LocalMachine
                End Select

                ' Fonts without a hit keep the "unknown" value and the False bInstalled set in the
                ' loop.
                If Not pFontFile Is Nothing Then
                    oCheckFont.sIniValue = pFontFile
                    oCheckFont.bInstalled = True
                    oCheckFont.pRegistrySection = pRegSection
                    ' A registry value with no backslash is a bare file name in the system font
                    ' folder. "foo.ttf" is joined onto that folder so it can be compared with the
                    ' full path read from disk.
                    If pFontFile.IndexOf("\") = -1 Then
                        pFontFile = IO.Path.Combine(oGlobal.SystemFontFolder, pFontFile)
                    End If
                    ' The same path, ignoring case, means this very file is the installed one; a
                    ' different path means another file with the same name is installed.
                    oCheckFont.bFileUsed = (pFontFile.ToLower = oCheckFont.pFontFile.ToLower)
                    Select Case True

                        Case oCheckFont.bInstalled = True And oCheckFont.bFileUsed = True
                            oCheckFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed
                            oCheckFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                        Case oCheckFont.bInstalled = True And oCheckFont.bFileUsed = False
                            oCheckFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.SameNameInstalled
                            oCheckFont.nIcon = eFontDocumentIcon.TVB_WINDOWS
                        Case oCheckFont.bInstalled = False
                            oCheckFont.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.NotInstalled
                    End Select
                End If

            Next

            Dim bHasPfm As Boolean = False

            RaiseEvent SetMessage("Finishing up", "", "")
            If Not IsNothing(_Logger) Then
                _Logger.Enabled = True
            End If

            If Not IsNothing(_ProgressForm) Then
                RemoveHandler _ProgressForm.eCancelClicked, AddressOf eCancelRead
            End If

            If oFont IsNot Nothing Then
                oFont = Nothing
            End If
            oFontRegistry = Nothing
            oType1FontRegistry = Nothing
        Catch ex As Exception
            If Not IsNothing(_Logger) Then
                _Logger.Enabled = True
            End If
            If Not IsNothing(_ProgressForm) Then
                RemoveHandler _ProgressForm.eCancelClicked, AddressOf eCancelRead
            End If
        End Try
    End Sub
    Private Sub oBwReadFonts_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        ReadFonts()

    End Sub
    Private Sub oBwReadFonts_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)

    End Sub
    ''' <summary>
    ''' Unhooks the three handlers and reports any worker error by copying its message and stack
    ''' trace to the clipboard and showing the message. It then disposes the worker and raises
    ''' FontEnumerationFinished in either case.
    ''' </summary>
    Private Sub oBwReadFonts_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)

        RemoveHandler oBwReadFonts.DoWork, AddressOf oBwReadFonts_DoWork
        RemoveHandler oBwReadFonts.ProgressChanged, AddressOf oBwReadFonts_ProgressChanged
        RemoveHandler oBwReadFonts.RunWorkerCompleted, AddressOf oBwReadFonts_RunWorkerCompleted

        Dim sMsg1 As String
        If e.Error IsNot Nothing Then
            sMsg1 = e.Error.Message + vbNewLine + vbNewLine + e.Error.StackTrace
            Clipboard.SetText(sMsg1)
            MsgBox(e.Error.Message)
        End If

        oBwReadFonts.Dispose()
        RaiseEvent FontEnumerationFinished()
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Function EnumSingleFont(ByRef pFontFamily As cFontFamily) As Integer
        ' Fills pFontFamily's LOGFONT and NEWTEXTMETRIC from GDI through EnumFontUninstalled.
        ' Enumeration finds only fonts GDI currently knows, which is why TempInstall calls this
        ' right after adding the file. Lookups run from strict to loose: by full name, then by
        ' face name, then over every family filtered by either name. The result is the last
        ' EnumFontFamiliesEx return value.
        mnHdc = GetHdc()
        Dim sFontFamily As String = pFontFamily.pFullName
        Dim sFontFace As String = pFontFamily.sFaceName
        Dim nFontType As eFontType = pFontFamily.nFontType
        Dim lngReturnValue As Integer = 0
        Dim nCallBack As cEnumFontFolder.EnumFontFamiliesExCallbackDelegate
        Dim tEnumLogFont As LOGFONT = GetEmptyLogFont()
        _CurrentFont = pFontFamily
        ' The delegate is kept in a local for the length of the synchronous calls, because the
        ' callback runs only inside EnumFontFamiliesEx.
        nCallBack = New cEnumFontFolder.EnumFontFamiliesExCallbackDelegate(AddressOf EnumFontUninstalled)
        mbEnumerated = False

        tEnumLogFont.lfFaceName = sFontFamily
        lngReturnValue = EnumFontFamiliesEx(mnHdc, tEnumLogFont, nCallBack, nFontType, 0)

        ' Falls back to the face name when the call returned 0 or nothing was copied, for example
        ' a full name that GDI lists under its family's face name only.
        If lngReturnValue = 0 Or Not mbEnumerated Then
            tEnumLogFont.lfFaceName = sFontFace
            lngReturnValue = EnumFontFamiliesEx(mnHdc, tEnumLogFont, nCallBack, nFontType, 0)
        End If

        If Not mbEnumerated Then
            ' An empty face name enumerates every family, so mbMatchNameOnly is switched on for
            ' this call only, to keep unrelated fonts out.
            tEnumLogFont.lfFaceName = ""
            mbMatchNameOnly = True
            lngReturnValue = EnumFontFamiliesEx(mnHdc, tEnumLogFont, nCallBack, nFontType, 0)
            mbMatchNameOnly = False
        End If

        nCallBack = Nothing
        ' Releases the DC that GetHdc took for the same window.
        ReleaseDC(mnHwnd, mnHdc)
        Return lngReturnValue

    End Function
    '------------------------------------------------------------------------------------------------------------
    Private Sub _Dir_DirectoryChange(ByVal pDirectoryName As String)
        If _ProgressForm IsNot Nothing Then
            _ProgressForm.mSetStatus("Reading directory structure")
            _ProgressForm.mSetCurrentPath(pDirectoryName)
        End If
        ' Passes a cancel click on to the running folder scan at the next directory change.
        If _CancelRead Then
            _Dir.CancelRead = True
        End If

    End Sub
    ''' <summary>
    ''' Marshalled fixed-size names end at the first NUL: for "Arial" followed by NULs, InStr finds
    ''' the NUL at 6 and Left keeps the 5 characters before it.
    ''' </summary>
    Private Function StripNull(ByVal pString As String) As String
        If InStr(pString, vbNullChar) > 0 Then
            StripNull = Left$(pString, InStr(pString, vbNullChar) - 1)
        Else
            StripNull = pString
        End If
    End Function
    Private Function GetHdc() As IntPtr
        ' With hWnd left at zero, GetWindowDC returns a DC for the whole screen.
        Return GetWindowDC(mnHwnd)
    End Function
    ''' <summary>
    ''' Called by GDI for each font that EnumSingleFont's lookup yields. It always returns 1, so
    ''' enumeration continues to the end, and it copies accepted matches into _CurrentFont.
    ''' </summary>
    Private Function EnumFontUninstalled(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer

        Dim sFaceName As String = StripNull(lpNLF.elfLogFont.lfFaceName)
        Dim sFullName As String = StripNull(lpNLF.elfFullName)
        Dim bVert As Boolean
        Dim bPS As Boolean

        ' Verify Font type
        If (lpFontType = eFontType.Raster) Or (lpFontType = eFontType.Unknown) Then
            'skip it
            Return 1
        End If
        ' Only during the third, unfiltered lookup: a font is accepted if its full name or its
        ' face name matches the target, ignoring case.
        If mbMatchNameOnly AndAlso Not (String.Equals(sFullName, _CurrentFont.pFullName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(sFaceName, _CurrentFont.sFaceName, StringComparison.OrdinalIgnoreCase)) Then
            Return 1
        End If

        bVert = ((lpNTM.ntmFlags And &H100000) = &H100000)
        bPS = ((lpNTM.ntmFlags And &H20000) = &H20000) Or ((lpNTM.ntmFlags And &H40000) = &H40000)
        ' A lookup by family lists every style of it, so once a font is copied only the one with
        ' the asked full name overwrites it. mbEnableFontSmoothing is passed through to the copied
        ' LOGFONT.
        If mbEnumerated And sFullName <> _CurrentFont.pFullName Then Return 1
        ' For a request for "Foo Bold" in a family listing Regular and then Bold, Regular is
        ' copied first, Bold's full name then matches and replaces it, and a later Italic is
        ' skipped.
        CopyLogFont(lpNLF, _CurrentFont.tEnumLogFont, mbEnableFontSmoothing)
        CopyNewTextMetric(lpNTM, _CurrentFont.tNewTextMetric)
        mbEnumerated = True
        Return 1

    End Function
    ''' <summary>
    ''' Folder scanned when pDataSource is InternalFileListArray; subfolders are included when
    ''' pReadSubfolders is True.
    ''' </summary>
    Public Property pRootFolder() As String

        Get
            Return _RootFolder
        End Get
        Set(ByVal Value As String)
            _RootFolder = Value
        End Set
    End Property

    Public Property pReadSubfolders() As Boolean
        Get
            Return _ReadSubFolders

        End Get
        Set(ByVal Value As Boolean)
            _ReadSubFolders = Value
        End Set
    End Property
    Public Property InstalledFonts As cEnumFonts
        Get
            Return moInstalledFonts

        End Get
        Set(value As cEnumFonts)
            moInstalledFonts = value

        End Set
    End Property
    Public ReadOnly Property pFontList() As cFontFamilyCollection
        Get
            Return mFonts
        End Get

    End Property
    ''' <summary>
    ''' Counted from the collection itself, not from mnFontCount.
    ''' </summary>
    Public ReadOnly Property pFontCount() As Integer
        Get
            pFontCount = mFonts.Count
        End Get

    End Property
    Property pDataSource As eDataSource
        Get
            Return _DataSource

        End Get
        Set(ByVal Value As eDataSource)
            _DataSource = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting replaces the list object. A later folder scan replaces it again, and the
    ''' pFontIndexRowList setter clears this same object in place, so a list passed in here is
    ''' emptied by that setter.
    ''' </summary>
    Property pFileList() As ArrayList
        Get
            Return _FileList

        End Get
        Set(ByVal Value As ArrayList)
            _FileList = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting rebuilds _FileList from each row's FullPath in order, which ReadFonts relies on when
    ''' it picks rows by file position; the value must not be Nothing, since the setter loops over
    ''' it.
    ''' </summary>
    Property pFontIndexRowList As List(Of cFontIndexRow)
        Get
            Return _FontIndexRowList
        End Get
        Set(value As List(Of cFontIndexRow))
            _FontIndexRowList = value
            _FileList.Clear()
            For Each oFamilyRow As cFontIndexRow In _FontIndexRowList
                _FileList.Add(oFamilyRow.FullPath)
            Next
        End Set

    End Property

    ''' <summary>
    ''' Window whose DC EnumSingleFont uses; it needs to be valid only while fonts are enumerated.
    ''' </summary>
    Public Property hWnd() As IntPtr
        Get
            Return mnHwnd
        End Get
        Set(ByVal value As IntPtr)
            mnHwnd = value
        End Set
    End Property
    Public Property pIncludePostScript() As Boolean
        Get
            Return mnIncludePostscript
        End Get
        Set(value As Boolean)
            mnIncludePostscript = value
        End Set
    End Property

    Public Property pProgressForm() As frmRefreshFonts
        Get
            Return _ProgressForm
        End Get
        Set(ByVal Value As frmRefreshFonts)
            _ProgressForm = Value
        End Set
    End Property
    ''' <summary>
    ''' True once cancel has been clicked in the current run; ReadFonts sets it back to False at the
    ''' start and again after the scan.
    ''' </summary>
    Public ReadOnly Property pProgressFormCancelClicked() As Boolean
        Get
            Return _CancelRead
        End Get
    End Property

    ''' <summary>
    ''' True when some .pfm read in the last ReadFonts had no .pfb beside it: 3 .pfm and 2 .pfb give
    ''' True, and no Type 1 files at all give False.
    ''' </summary>
    ReadOnly Property HasMissingPFB As Boolean
        Get
            Dim bResult As Boolean = False


            If _nPFM > 0 Or _nPFB > 0 Then
                bResult = (_nPFM <> _nPFB)
            End If
            Return bResult
        End Get
    End Property

    Public Property pLogger() As cLogger
        Get
            Return _Logger

        End Get
        Set(ByVal Value As cLogger)
            _Logger = Value
        End Set
    End Property
End Class
End Namespace
