' Enumerates installed fonts through GDI and builds a collection of cFontFamily entries, matching
' each face to its registry entry and source file. ReadFonts refreshes the hidden-font list and
' the font registry, takes a window DC and runs the enumeration on a BackgroundWorker. For each
' family, EnumFontFamiliesMain applies its filters and then starts a nested EnumFontFamiliesEx,
' whose EnumFontVariations callback builds one entry per style. Progress goes through
' ReportProgress as named messages, which oBW_ProgressChanged raises again as events. On
' completion the DC is released and FontEnumerationFinished is raised. CountFonts runs similar
' filters synchronously to set the total that FontEnumEnd reports, and the main callback passes
' the starting font type and expected GDI type to the variation callback through shared fields.
Imports lorsarex.fontindex
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Namespace lorsarex
Public Class cEnumFonts


    ''' <summary>
    ''' Receives the accepted variations. It is emptied only by ClearFonts, so repeated ReadFonts
    ''' runs add to it, apart from entries that FontExists reports as already present.
    ''' </summary>
    Private mFonts As cFontFamilyCollection = New cFontFamilyCollection()

    ''' <summary>
    ''' Set only by CountFonts; ReadFonts never changes it, so run CountFonts first if FontEnumEnd
    ''' should carry a meaningful total.
    ''' </summary>
    Private mnFontCount As Integer = 0

    ''' <summary>
    ''' Upper bound on the families accepted by EnumFontFamiliesMain. Once mnEnumIndex exceeds it,
    ''' the main callback returns 0 and GDI stops enumerating.
    ''' </summary>
    Private mnFontThrottle As Integer = 99999
    Private moForm As Form
    Private mnIncludePostscript As Boolean = False
    Private mbEnableFontSmoothing As Boolean = True
    Private moFontRegistry As RegistryKey
    ''' <summary>
    ''' DC used by the enumeration. ReadFonts takes it from the window in mnHwnd and the completion
    ''' handler releases it, while CountFonts temporarily replaces it with the screen DC.
    ''' </summary>
    Private mnHdc As IntPtr = 0
    Private mnHwnd As IntPtr = 0

    Private msPrinterName As String
    ''' <summary>
    ''' Counts the families that passed the main filters in the current ReadFonts run; it is reset
    ''' to 0 when the run starts.
    ''' </summary>
    Private mnEnumIndex As Integer = 0
    ''' <summary>
    ''' Shared, so every instance sees one value. EnumFontFamiliesMain sets it before each nested
    ''' enumeration, and EnumFontVariations reads it as the first registry type to try.
    ''' </summary>
    Private Shared mnEnumFontType As eFontType

    ''' <summary>
    ''' Shared. It holds the GDI font type of the family being processed, and EnumFontVariations
    ''' skips any variation whose type differs from it.
    ''' </summary>
    Private Shared mnTemplateType As Integer

    ''' <summary>
    ''' Evaluated once per instance; when true, FontIsFarEast excludes no name at all.
    ''' </summary>
    Private mbIsWindows7OrBetter As Boolean = IsWindows7OrBetter()
    Private msSystemFontFolder As String
    Private moATM As cATM
    Private _HiddenFonts As cHiddenFonts = Nothing
    Private mbWindows7ShowHiddenFonts As Boolean = oGlobal.Settings.GetBool(SettingKey.Windows7ShowHiddenFonts, False)
    Dim _Logger As cLogger = Nothing
    Dim _FontIndexer As lorsarex.fontindex.cFontIndexer = New fontindex.cFontIndexer(False)
    Private oBW As BackgroundWorker = Nothing
    Private _BW As BackgroundWorker = Nothing
    ''' <summary>
    ''' Cleared at the start of each main callback and set at the end of each variation that passes
    ''' the early filters. It therefore shows whether the latest family produced such a variation.
    ''' </summary>
    Private Shared mbEnumerated As Boolean = False
    Private Shared _FontRegistry As cFontRegistry = oGlobal.pFontRegistry
    ''' <summary>
    ''' The callbacks record the last face and full name they saw and treat an immediately repeated
    ''' name as a duplicate. Both are cleared before each enumeration, so the first family is never
    ''' taken for a repeat.
    ''' </summary>
    Private _sCurrentFaceName As String = ""
    Private _sCurrentFullName As String = ""

    Public Delegate Function EnumFontFamiliesExCallbackDelegate(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpParam As Integer) As Integer
    ''' <summary>
    ''' Held in fields so that the delegates handed to native code stay referenced, and cannot be
    ''' collected, while EnumFontFamiliesEx may still call them.
    ''' </summary>
    Public cbEnumFontFamiliesExProcCountDelegate As EnumFontFamiliesExCallbackDelegate
    Public cbEnumFontFamiliesExMainDelegate As EnumFontFamiliesExCallbackDelegate
    Public cbEnumFontFamiliesExVariationsDelegate As EnumFontFamiliesExCallbackDelegate

    ''' <summary>
    ''' The same object as oGlobal.pFontRegistry; ReadFonts refreshes it before the worker starts.
    ''' </summary>
    Public Shared ReadOnly Property pFontRegistry As cFontRegistry
        Get
            Return _FontRegistry
        End Get
    End Property
    ''' <summary>
    ''' Exposes the shared flag that EnumFontFamiliesMain clears and EnumFontVariations sets.
    ''' </summary>
    Public Shared Property pEnumerated As Boolean
        Get
            Return mbEnumerated
        End Get
        Set(value As Boolean)
            mbEnumerated = value
        End Set
    End Property
    Public Shared Property pEnumFonttype As eFontType
        Get
            Return mnEnumFontType
        End Get
        Set(value As eFontType)
            mnEnumFontType = value
        End Set
    End Property
    ''' <summary>
    ''' The GDI font type that EnumFontVariations keeps: TRUETYPE_FONTTYPE for TrueType outlines,
    ''' DEVICE_FONTTYPE for PostScript outlines read through a metric file.
    ''' </summary>
    Public Enum eTemplate
        PFM_or_MetricFile = 2
        Postscript_or_TrueType = 4
    End Enum
    ''' <summary>
    ''' Exposes the shared GDI type of the family currently being processed.
    ''' </summary>
    Public Shared Property pTemplateType As Integer
        Get
            Return mnTemplateType
        End Get
        Set(value As Integer)
            mnTemplateType = value
        End Set
    End Property
    Public ReadOnly Property pFontList As cFontFamilyCollection
        Get
            Return mFonts
        End Get
    End Property
    Public ReadOnly Property pFontCount As Integer
        Get
            Return mnFontCount
        End Get
    End Property
    ''' <summary>
    ''' Window whose DC ReadFonts uses for enumeration; set it before calling ReadFonts.
    ''' </summary>
    Public Property hWnd As IntPtr
        Get
            Return mnHwnd
        End Get
        Set(value As IntPtr)
            mnHwnd = value
        End Set
    End Property
    Public Property FontThrottle As Integer
        Get
            Return mnFontThrottle
        End Get
        Set(value As Integer)
            mnFontThrottle = value
        End Set
    End Property
    Public Property IncludePostScript As Boolean
        Get
            Return mnIncludePostscript
        End Get
        Set(value As Boolean)
            mnIncludePostscript = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to CopyLogFont for every variation copied into a cFontFamily.
    ''' </summary>
    Public Property EnableFontSmoothing As Boolean
        Get
            Return mbEnableFontSmoothing
        End Get
        Set(value As Boolean)
            mbEnableFontSmoothing = value
        End Set
    End Property
    Public Property Logger As cLogger
        Get
            Return _Logger
        End Get
        Set(value As cLogger)
            _Logger = value
        End Set
    End Property
    ''' <summary>
    ''' Opens the font index used by the mFindFile lookups in EnumFontVariations, so the index is
    ''' ready before any enumeration runs.
    ''' </summary>
    Public Sub New()

        Me.msSystemFontFolder = GetSystemFontFolder()
        Me._HiddenFonts = New cHiddenFonts()
        Me.moATM = New cATM()

        Me._FontIndexer.mOpenIndex()

    End Sub
    ''' <summary>
    ''' Call this before ReadFonts to get a fresh list. It also zeroes the total that CountFonts
    ''' built.
    ''' </summary>
    Public Sub ClearFonts()

        'clear the collection
        mFonts.Clear()

        'reset the count
        mnFontCount = 0

    End Sub
    ''' <summary>
    ''' Starts an asynchronous enumeration and returns at once; results arrive only through the
    ''' events.
    ''' </summary>
    Public Sub ReadFonts()

        Dim intRet As Integer = 0
        Dim pLogFont As LOGFONT = GetEmptyLogFont()

        Me.oBW = New BackgroundWorker()
        Me.oBW.WorkerReportsProgress = True

        mnHdc = GetHdc()

        LogInfo("cEnumFonts.ReadFonts() start, mnHDC=" & mnHdc.ToString, True)
        System.Diagnostics.Debug.WriteLine("cEnumFonts.ReadFonts() start")

        ' The hidden-font list and the font registry are refreshed on the calling thread before
        ' the worker starts, so lookups made from the worker see current data.
        mnEnumIndex = 0

        'populate the hiddenfont list
        _HiddenFonts.mRefreshList()

        'refresh the registry
        _FontRegistry.mRefresh(True)

        'enumerate all of the fonts
        AddHandler oBW.DoWork, AddressOf oBW_DoWork
        ' A new worker is created for each run; its handlers are attached here and detached in
        ' oBW_RunWorkerCompleted.
        AddHandler oBW.ProgressChanged, AddressOf oBW_ProgressChanged
        AddHandler oBW.RunWorkerCompleted, AddressOf oBW_RunWorkerCompleted

        ' DoWork runs on a thread-pool thread. ProgressChanged and RunWorkerCompleted are raised
        ' on the synchronization context of the thread that called RunWorkerAsync, such as a UI
        ' thread.
        oBW.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Runs the whole enumeration synchronously on the worker thread. The worker completes only
    ''' when the outer EnumFontFamiliesEx returns, after every nested variation enumeration has
    ''' finished.
    ''' </summary>
    Private Sub oBW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        ' Stored so that the callbacks, which receive no sender, can call ReportProgress.
        Me._BW = sender
        Dim pLogFont As LOGFONT = GetEmptyLogFont()
        Dim intRet As Integer = 0


        ' Raised directly, so its handlers run on the worker thread, unlike the events forwarded
        ' through ReportProgress.
        RaiseEvent FontEnumInit()

        _sCurrentFaceName = ""
        Me.LogInfo("Starting EnumFontFamiliesMain", True)
        cbEnumFontFamiliesExMainDelegate = AddressOf EnumFontFamiliesMain
        intRet = EnumFontFamiliesEx(mnHdc, pLogFont, cbEnumFontFamiliesExMainDelegate, 0, 0)

    End Sub
    ''' <summary>
    ''' Turns the named progress messages from the worker back into this class's events on the
    ''' thread that owns the worker. Names are compared case-insensitively, and unknown names are
    ''' ignored.
    ''' </summary>
    Private Sub oBW_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

        Dim oState As cEnumFontProgressParameters = e.UserState
        Dim sEvent As String = oState.sEventToRaise
        Dim sFaceName As String = oState.sFaceName
        Dim pFontFamily As cFontFamily = oState.oFontFamily
        Dim nCounterIndex As Integer = oState.nCounterIndex
        Dim nFontCount As Integer = oState.nFontCount
        Dim ListIndex As Integer = oState.nListIndex

        Select Case sEvent.ToLower
            Case "FontEnumStart".ToLower
                RaiseEvent FontEnumStart(sFaceName)
            Case "FontEnumEnd".ToLower
                RaiseEvent FontEnumEnd(nCounterIndex, nFontCount)
            Case "FontEnumFamilyCreated".ToLower
                RaiseEvent FontEnumFamilyCreated(pFontFamily, ListIndex)
            Case "FontPassTwoFound".ToLower
                RaiseEvent FontPassTwoFound(pFontFamily, ListIndex)
        End Select

    End Sub
    ''' <summary>
    ''' Detaches the handlers and shows any exception thrown during DoWork in a message box. It then
    ''' releases the window DC with the same handle it was taken from and signals the end of the
    ''' run.
    ''' </summary>
    Private Sub oBW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        RemoveHandler oBW.DoWork, AddressOf oBW_DoWork
        RemoveHandler oBW.ProgressChanged, AddressOf oBW_ProgressChanged
        RemoveHandler oBW.RunWorkerCompleted, AddressOf oBW_RunWorkerCompleted

        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        End If
        oBW.Dispose()

        ReleaseDC(mnHwnd, mnHdc)
        ' Zeroed so that no later call keeps using a released DC.
        mnHdc = IntPtr.Zero

        RaiseEvent FontEnumerationFinished()

    End Sub
    ''' <summary>
    ''' Runs synchronously on the caller's thread with the screen DC, which is released at the end. The
    ''' count is not reset here, so a second call without ClearFonts adds to the first.
    ''' </summary>
    Public Sub CountFonts()

        Dim intRet As Integer = 0

        LogInfo("cEnumFonts.CountFonts() start, mnHDC=" & mnHdc.ToString, True)

        ' Replaces mnHdc with the screen DC; the value logged just above is whatever mnHdc held
        ' before.
        mnHdc = GetDC(IntPtr.Zero)
        Dim LogFont As LOGFONT = GetEmptyLogFont()

        _sCurrentFaceName = ""
        cbEnumFontFamiliesExProcCountDelegate = AddressOf Me.EnumFontFamiliesExProcCount
        ' Synchronous: every call to EnumFontFamiliesExProcCount has happened by the time this
        ' returns.
        intRet = EnumFontFamiliesEx(mnHdc, LogFont, cbEnumFontFamiliesExProcCountDelegate, 0, 0)

        ReleaseDC(IntPtr.Zero, mnHdc)
        mnHdc = IntPtr.Zero

        LogFont = Nothing

        LogInfo("cEnumFonts.CountFonts() end", True)
        LogInfo("mnFontCount=" & mnFontCount, True)

        ' Dropped only after the enumeration ends, because native code holds the delegate until
        ' then.
        cbEnumFontFamiliesExProcCountDelegate = Nothing

    End Sub
    ''' <summary>
    ''' Uses the same face and charset filters as EnumFontFamiliesMain but not the PostScript,
    ''' Arabic Transparent or throttle checks. It also detects repeats by face name alone, so its
    ''' count can differ from the number of families later processed.
    ''' </summary>
    Public Function EnumFontFamiliesExProcCount(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer

        ' This procedure is a callback function
        ' it is called once for each font the
        ' API finds on the system, it returns 1 to continue
        ' enumeration or 0 to stop enumeration.

        Dim sFaceName As String = ""

        sFaceName = StripNull(lpNLF.elfLogFont.lfFaceName)

        Dim nCharset As Byte = lpNLF.elfLogFont.lfCharSet

        ' Only consecutive repeats are caught; a face that comes back after a different face is
        ' counted again.
        If sFaceName = _sCurrentFaceName Then Return 1
        _sCurrentFaceName = sFaceName

        ' GDI type 1 is RASTER_FONTTYPE, and 0 has none of the raster, device or TrueType bits
        ' set.
        If lpFontType = 1 Or lpFontType = 0 Then Return 1  'skip non-trutype/opentype files

        If FontIsVertical(sFaceName) Then Return 1      'skip vertical faces
        If FontIsFarEast(sFaceName) Or sFaceName.ToUpper() = "Marlett".ToUpper Or sFaceName.ToUpper = "VisualUI".ToUpper Then Return 1  'skip Far East fonts
        If Not IsValidCharSet(lpNLF.elfLogFont.lfCharSet) Then Return 1

        'count the font
        mnFontCount = mnFontCount + 1

        Return 1        ' go on to the next font

    End Function
    ''' <summary>
    ''' Main callback, called once for each font GDI reports. It filters the family, reports
    ''' FontEnumStart, runs a nested EnumFontFamiliesEx on the same DC so that EnumFontVariations
    ''' handles each style, and then reports FontEnumEnd. It returns 0, stopping the enumeration,
    ''' only when the throttle is exceeded.
    ''' </summary>
    Public Function EnumFontFamiliesMain(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer

        Dim sFaceName As String = ""
        Dim sFullName As String = ""
        Dim nCharSet As Byte
        Dim sStyle As String = ""
        Dim sRegKey As String = ""
        Dim bIsItalic As Boolean = False
        Dim bIsType1, bIsOpenType As Boolean
        Dim pFontRegistryEntry As cFontRegistryEntry = Nothing
        Dim pLogFont As LOGFONT = New LOGFONT()
        Dim sMsg As String = ""


        ' Recorded before any filter runs, so that EnumFontVariations accepts only variations of
        ' the same GDI type as this family.
        mnTemplateType = lpFontType
        mbEnumerated = False

        sFaceName = StripNull(lpNLF.elfLogFont.lfFaceName)
        sFullName = StripNull(lpNLF.elfFullName)
        nCharSet = lpNLF.elfLogFont.lfCharSet

        If sFaceName.IndexOf("Arial Nova") > -1 Then

            System.Diagnostics.Debug.WriteLine(sFaceName & "|" & sFullName)

        End If

        'when a font has both italic and normal faces
        'and we are enumerating the variations,
        'we could end up here twice (or more).  So
        'bail after the second (or third time)
        If sFaceName = _sCurrentFaceName And sFullName = _sCurrentFullName Then

            sMsg = "EnumFontFamiliesMain: exiting due to sFaceName=_sCurrentFacename & sFullName = sCurrentFullName, sFaceName={0}, sFullName={1}"
            sMsg = String.Format(sMsg, sFaceName, sFullName)
            LogInfo(sMsg, True)

            ' Each early exit still reports FontEnumEnd with the current index and total, so
            ' listeners can advance progress for every callback.
            _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount))
            Return 1
        End If

        ' Both names are stored before filtering, so a rejected family still counts as the last
        ' one seen, and its immediate repeat leaves at the check above.
        _sCurrentFaceName = sFaceName
        _sCurrentFullName = sFullName

        LogInfo("EnumFontFamiliesMain: enumerating " & sFaceName & "|" & sFullName, True)
        If lpFontType = 1 Or lpFontType = 0 Then   'skip non-trutype/opentype files
            _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount))
            LogInfo("EnumFontFamiliesMain: exiting, lpFontType=RASTER_FONTTYPE", True)
            Return 1
        End If
        If FontIsVertical(sFaceName) Then  'skip vertical faces
            LogInfo("EnumFontFamiliesMain: exiting due to FaceIsVertical=True, sFaceName=" & sFaceName, True)
            _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount))
            Return 1
        End If
        If FontIsFarEast(sFaceName) Or sFaceName.ToUpper() = "Marlett".ToUpper Or sFaceName.ToUpper = "VisualUI".ToUpper Then   'skip Far East fonts
            LogInfo("EnumFontFamiliesMain: exiting due to FaceIsFarEast=True, sFaceName=" & sFaceName, True)
            _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount))
            Return 1
        End If
        'NTM_TYPE1
        bIsType1 = (lpNTM.ntmFlags And &H100000) = &H100000
        'NTM_PS_OPENTYPE or NTM_TT_OPENTYPE
        bIsOpenType = (lpNTM.ntmFlags And &H20000) = &H20000 Or (lpNTM.ntmFlags And &H40000) = &H40000

        ' Unlike the other early exits, a rejected charset returns without reporting FontEnumEnd.
        If Not IsValidCharSet(lpNLF.elfLogFont.lfCharSet) Then Return 1

        Debug.Print(sFaceName & "-" & lpNLF.elfLogFont.lfCharSet)


        ' Only families that pass every filter above advance the index.
        mnEnumIndex = mnEnumIndex + 1


        ' Returning 0 ends the outer enumeration. For example, with FontThrottle = 3 the fourth
        ' accepted family makes the index 4 and stops it, and no FontEnumEnd is reported for that
        ' family.
        If mnEnumIndex > mnFontThrottle Then Return 0

        ' With IncludePostScript off, Type 1 faces and PostScript-flavoured OpenType faces are
        ' skipped, while TrueType-flavoured OpenType faces still pass.
        If Not Me.mnIncludePostscript Then
            If bIsType1 Or ((lpNTM.ntmFlags And &H20000) = &H20000) Then
                _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount))
                Return 1
            End If
        End If
        If sFullName = "Arabic Transparent" Or sFaceName = "Arabic Transparent" Then
            _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount))
            Return 1
        End If

        ' The -1 values fill the counter, total and list-index slots, which FontEnumStart does not
        ' use.
        _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumStart", -1, -1, sFaceName, Nothing, -1))

        ' lpFontType is the GDI type mask: 2 is DEVICE_FONTTYPE, 4 is TRUETYPE_FONTTYPE and 6 has
        ' both bits set.
        Select Case lpFontType

            Case 2
                ' A device-type face is handled as Type 1 when NTM_TYPE1 is set, and otherwise as
                ' OpenType when an OpenType flag is set. A face with neither flag gets no
                ' variation pass.
                Select Case True

                    ' A Type 1 face must be found in the font registry, by full name and then by
                    ' face name, before its variations are enumerated; otherwise it is skipped.
                    Case bIsType1
                        'look for a Type1
                        pFontRegistryEntry = _FontRegistry.FindByFontName(sFullName, eFontType.Type1, moATM, sRegKey)
                        If pFontRegistryEntry Is Nothing Then pFontRegistryEntry = _FontRegistry.FindByFontName(sFaceName, eFontType.Type1, moATM, sRegKey)
                        If pFontRegistryEntry IsNot Nothing Then

                            ' Setting the face name and charset in the LOGFONT makes GDI enumerate
                            ' the individual styles of this one family.
                            pLogFont = GetEmptyLogFont()
                            mnEnumFontType = eFontType.Type1
                            pLogFont.lfFaceName = sFaceName
                            pLogFont.lfCharSet = nCharSet

                            Me.cbEnumFontFamiliesExVariationsDelegate = AddressOf Me.EnumFontVariations
                            ' Nested call on the same DC; it returns only after EnumFontVariations
                            ' has seen every style.
                            EnumFontFamiliesEx(mnHdc, pLogFont, cbEnumFontFamiliesExVariationsDelegate, 4, 0)

                        End If

                    Case bIsOpenType

                        mnEnumFontType = eFontType.OpenType
                        pLogFont = GetEmptyLogFont()
                        pLogFont.lfFaceName = sFaceName
                        pLogFont.lfCharSet = nCharSet

                        Me.cbEnumFontFamiliesExVariationsDelegate = AddressOf Me.EnumFontVariations
                        EnumFontFamiliesEx(mnHdc, pLogFont, cbEnumFontFamiliesExVariationsDelegate, 2, 0)

                End Select

            ' Faces with the TrueType bit start their registry search as OpenType when an OpenType
            ' flag is set, and as TrueType otherwise.
            Case 4, 6
                pLogFont = GetEmptyLogFont()
                pLogFont.lfFaceName = sFaceName
                pLogFont.lfCharSet = nCharSet
                If bIsOpenType Then
                    mnEnumFontType = eFontType.OpenType
                Else
                    mnEnumFontType = eFontType.TrueType
                End If

                Me.cbEnumFontFamiliesExVariationsDelegate = AddressOf Me.EnumFontVariations
                EnumFontFamiliesEx(mnHdc, pLogFont, cbEnumFontFamiliesExVariationsDelegate, mnEnumFontType, 0)

            Case 1


        End Select


        ' Reported after the nested enumeration finishes, so listeners see the end only once the
        ' family's variations are in the list.
        _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumEnd", mnEnumIndex, Me.mnFontCount, Nothing))
        Return 1

    End Function
    ''' <summary>
    ''' Variation callback, called once for each style of the current family. It builds a
    ''' cFontFamily from the GDI data and finds the style's source file by searching the registry
    ''' under OpenType, Type 1 and TrueType rules in turn. It then sets the icon and install status,
    ''' and adds the entry to mFonts unless FontExists reports a match.
    ''' </summary>
    Public Function EnumFontVariations(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer

        Dim sFullName As String = ""
        Dim sFaceName As String = ""
        Dim sStyle As String = ""
        Dim bIsItalic, bIsBold As Boolean
        Dim nWeight As Integer
        Dim nOutlineType As fontindex.eFontOutlineType

        Dim eFormat As FontFileFormat

        Dim pFrent As cFontRegistryEntry = Nothing
        Dim pFrentOpenType As cFontRegistryEntry = Nothing
        Dim oTypekitFont As cTypeKitFont = Nothing
        Dim sRegKey As String = ""
        Dim sRegKeyOpenType As String = ""
        Dim bError As Boolean = False
        Dim nItem As Integer
        Dim sMsg As String = Nothing
        Dim sDebug As String
        Dim sDebugTemplate As String = "EnumFontVariations() sFullname={0} | sFaceName={1} | charset={2}"

        Dim pFontIndexRow As fontindex.cFontIndexRow = Nothing
        Dim pFamily As New cFontFamily
        Dim bTypeType1, bTypeTrueType, bTypeOpenTypePS, bFound As Boolean
        Dim eFontType As eFontType

        Dim sFontFile As String = ""
        Dim sMetricFile As String = ""
        Dim sFontExt As String = ""


        ' Checked before anything else, so variations in other charsets are dropped without
        ' logging.
        If Not IsValidCharSet(lpNLF.elfLogFont.lfCharSet) Then Return 1

        sFullName = StripNull(lpNLF.elfFullName)
        sStyle = StripNull(lpNLF.elfStyle)
        sFaceName = StripNull(lpNLF.elfLogFont.lfFaceName)
        bIsItalic = lpNLF.elfLogFont.lfItalic <> 0
        nWeight = lpNLF.elfLogFont.lfWeight
        ' For example, weight 700 counts as bold and 400 does not; any weight above 400, such as
        ' 500, also counts as bold.
        bIsBold = nWeight > 400
        eFontType = mnEnumFontType

        sDebug = String.Format(sDebugTemplate, sFullName, sFaceName, lpNLF.elfLogFont.lfCharSet)
        System.Diagnostics.Debug.Print(sDebug)

        ' Skips variations whose GDI type differs from the family type recorded by
        ' EnumFontFamiliesMain.
        If mnTemplateType <> lpFontType Then Return 1 'continue enumerating
        If sFullName.Length = 0 Or sFaceName.Length = 0 Then Return 1 'continue enumerating
        ' Runs after the empty-name check, so Asc never sees an empty full name. Names that start
        ' with a comma, or whose full name starts with character code 144 or 0, are skipped.
        If Left(sFullName, 1) = "," Or Left(sStyle, 1) = "," Or Asc(Left(sFullName, 1)) = 144 Or Asc(Left(sFullName, 1)) = 0 Then Return 1 'continue enumerating

        ' The defaults describe an installed font with no known file; the registry search below
        ' overwrites them when it finds a match.
        pFamily.pFullName = sFullName
        pFamily.sFaceName = sFaceName
        pFamily.sStyleName = sStyle
        pFamily.bFontItalic = bIsItalic
        pFamily.nFontWeight = nWeight
        pFamily.bFontBold = bIsBold
        pFamily.bInstalled = True
        pFamily.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed
        pFamily.bFileUsed = True
        pFamily.nIcon = eFontDocumentIcon.TVB_QUESTION
        pFamily.sMetricFile = ""
        pFamily.lMetricFileSize = 0
        pFamily.sMetricFileSize = ""
        pFamily.pFontFile = ""
        pFamily.lFontFileSize = 0
        pFamily.sFontFileSize = ""
        pFamily.nCharacterSet = lpNLF.elfLogFont.lfCharSet
        pFamily.lEnumType = lpFontType
        pFamily.pIsTypeKit = False
        pFamily.pIsMicrosoftStore = False

        pFamily.pIsHidden = _HiddenFonts.FontIsHidden(sFaceName, sFullName)

        CopyLogFont(lpNLF, pFamily.tEnumLogFont, mbEnableFontSmoothing)
        CopyNewTextMetric(lpNTM, pFamily.tNewTextMetric)

        ' Tries the registry types in the cycle OpenType, Type 1, TrueType and back to OpenType,
        ' starting from the type chosen by EnumFontFamiliesMain. Each miss moves on to the next
        ' untried type, and the loop ends on a match or once all three flags are set. For example,
        ' starting at TrueType, misses lead to OpenType and then to Type 1, after which all three
        ' types have been tried.
        Do While ((Not bTypeOpenTypePS Or Not bTypeTrueType Or Not bTypeType1) And Not bFound)

            Select Case True
                Case bTypeOpenTypePS And bTypeTrueType And bTypeType1 And Not bFound
                    Exit Do
            End Select

            Select Case eFontType

                Case eFontType.OpenType
                    bTypeOpenTypePS = True

                    ' The lookup uses the full name first and falls back to the face name.
                    pFrent = _FontRegistry.FindByFontName(sFullName, eFontType.OpenType, moATM, sRegKeyOpenType)

                    If pFrent Is Nothing Then
                        pFrent = _FontRegistry.FindByFontName(sFaceName, eFontType.OpenType, moATM, sRegKey)
                    End If

                    If pFrent IsNot Nothing Then

                        pFamily.sIniValue = pFrent.pValue
                        pFamily.sIniEntry = pFrent.pKeyName
                        sRegKeyOpenType = pFrent.pValue
                        pFamily.pIsMicrosoftStore = pFrent.pIsMicrosoftStore
                        pFamily.pRegistrySection = pFrent.pRegistrySection

                        bFound = True

                        ' A registry value without a backslash is a bare file name in the system
                        ' font folder, so x.ttf becomes that folder combined with x.ttf. A value
                        ' containing a backslash is kept as a full path.
                        If sRegKeyOpenType.IndexOf("\") = -1 Then
                            sFontFile = IO.Path.Combine(Me.msSystemFontFolder, sRegKeyOpenType)
                        Else
                            sFontFile = sRegKeyOpenType
                        End If

                        pFamily.nFontType = eFontType.OpenType
                        pFamily.pFontFile = sFontFile
                        pFamily.lFontFileSize = FileSize(sFontFile)
                        pFamily.sFontFileSize = FileSizeString(pFamily.lFontFileSize)
                        pFamily.pIsSystem = oGlobal.pSystemFonts.IsFileSystemFont(sFontFile)

                        ' For a collection file, the entry name is replaced by the key found for
                        ' the file name itself.
                        If IO.Path.GetExtension(sFontFile).ToLower = ".ttc" Then
                            pFamily.sIniEntry = GetFontRegistryKeyByFileName(sFontFile, eFontType.OpenType, Me.moFontRegistry)

                        End If

                        ' The outline type comes from the font index row for the file, not from
                        ' the GDI flags.
                        pFamily.pFontIndexRow = Me._FontIndexer.mFindFile(sFontFile, False, False, bError)
                        pFamily.nOutlineType = pFamily.pFontIndexRow.OutlineType
                        pFamily.nIcon = eFontDocumentIcon.TVB_OPENTYPEO


                    End If

                    ' When no registry entry matches, the face may still be one of the fonts known
                    ' to oGlobal.pTypeKit, matched by full name and face name.
                    If pFrent Is Nothing Then
                        'determine whether its a Typekit Font
                        sMsg = "Checking for TypeKit Font - sFullname=""{0}"", sFaceName=""{1}"""
                        sMsg = String.Format(sMsg, sFullName, sFaceName)
                        LogInfo(sMsg, True)

                        oTypekitFont = oGlobal.pTypeKit.mGetFontByFullName(sFullName, sFaceName)
                        If oTypekitFont IsNot Nothing Then
                            sFontFile = oTypekitFont.pFileName
                            sMsg = "Found TypeKitFont for {0}/{1} - {2}"
                            sMsg = String.Format(sMsg, sFullName, sFaceName, sFontFile)
                            LogInfo(sMsg, True)

                            pFamily.sIniValue = ""
                            pFamily.sIniEntry = ""
                            pFamily.nFontType = eFontType.OpenType
                            pFamily.pFontFile = sFontFile
                            pFamily.lFontFileSize = FileSize(sFontFile)
                            pFamily.sFontFileSize = FileSizeString(pFamily.lFontFileSize)
                            pFamily.pFontIndexRow = Me._FontIndexer.mFindFile(sFontFile, False, False, bError)
                            pFamily.nOutlineType = pFamily.pFontIndexRow.OutlineType
                            pFamily.nIcon = eFontDocumentIcon.TVB_OPENTYPEO
                            pFamily.pIsTypeKit = True
                            bFound = True
                        Else
                            bFound = False
                            sMsg = "Could not match TypeKit Font - sFullname=""{0}"", sFaceName=""{1}"""
                            sMsg = String.Format(sMsg, sFullName, sFaceName)
                            LogInfo(sMsg, True)
                            LogInfo(sMsg, True)

                        End If

                    End If

                    ' A miss records the file as unknown and moves on to Type 1 if that type has
                    ' not been tried yet.
                    If Not bFound Then
                        pFamily.pFontFile = "unknown"
                        If Not bTypeType1 Then
                            eFontType = eFontType.Type1
                        End If
                    End If

                Case eFontType.TrueType

                    ' A GDI type of 0 ends the whole callback here without adding anything.
                    If eFontType = eFontType.TrueType And lpFontType = 0 Then Return 1

                    bTypeTrueType = True
                    sRegKeyOpenType = ""

                    ' Search order: full name, face name, full name plus style, and finally the
                    ' names embedded in font files.
                    pFrent = _FontRegistry.FindByFontName(sFullName, eFontType.TrueType, moATM, sRegKey)
                    If pFrent Is Nothing Then
                        pFrent = _FontRegistry.FindByFontName(sFaceName, eFontType.TrueType, moATM, sRegKey)
                    End If
                    If pFrent Is Nothing Then
                        pFrent = _FontRegistry.FindByFontName(sFullName & " " & sStyle, eFontType.TrueType, moATM, sRegKey)
                    End If

                    If pFrent Is Nothing Then
                        pFrent = _FontRegistry.FindByEmbeddedFontName(sFaceName, sFullName)
                    End If

                    If pFrent IsNot Nothing Then

                        pFamily.sIniValue = pFrent.pValue
                        pFamily.sIniEntry = pFrent.pKeyName
                        sRegKeyOpenType = pFrent.pValue
                        pFamily.pIsMicrosoftStore = pFrent.pIsMicrosoftStore
                        pFamily.pRegistrySection = pFrent.pRegistrySection
                        bFound = True
                        ' Same rule as in the OpenType branch: a value with no backslash names a
                        ' file in the system font folder.
                        If InStr(sRegKeyOpenType, "\") = 0 Then
                            sFontFile = IO.Path.Combine(Me.msSystemFontFolder, sRegKeyOpenType)
                        Else
                            sFontFile = sRegKeyOpenType
                        End If

                        pFamily.nFontType = eFontType.TrueType
                        sFontExt = IO.Path.GetExtension(sFontFile).ToLower
                        Select Case sFontExt
                            Case ".ttf", ".ttc"
                                pFamily.pFontFile = sFontFile.ToLower
                                pFamily.lFontFileSize = FileSize(sFontFile)
                                pFamily.sFontFileSize = FileSizeString(pFamily.lFontFileSize)
                            ' For a .fot file, the same path is recorded as both the font file and
                            ' the metric file.
                            Case ".fot"
                                sMetricFile = sFontFile
                                pFamily.pFontFile = sFontFile
                                pFamily.lFontFileSize = FileSize(sFontFile)
                                pFamily.sFontFileSize = FileSizeString(pFamily.lFontFileSize)
                                pFamily.sMetricFile = sMetricFile.ToLower
                                pFamily.lMetricFileSize = FileSize(sMetricFile)
                                pFamily.sMetricFileSize = FileSizeString(pFamily.lMetricFileSize)
                        End Select
                        pFamily.pFontFile = sFontFile

                        pFamily.pIsSystem = oGlobal.pSystemFonts.IsFileSystemFont(sFontFile)
                        pFamily.pFontIndexRow = Me._FontIndexer.mFindFile(sFontFile, False, False, bError)
                        If sFontExt = ".ttc" Then
                            'fontindex tables are incorrect and
                            'set outline type and file format
                            pFamily.pFontIndexRow.OutlineType = fontindex.eFontOutlineType.TrueTypeCollection
                            pFamily.pFontIndexRow.FileFormat = fontindex.FontFileFormat.fmtTrueTypeCollection
                        End If
                        pFamily.nOutlineType = pFamily.pFontIndexRow.OutlineType


                        ' The icon depends on the index row's file format and outline type.
                        ' TrueType formats get the TrueType icon, or the OpenType TT icon when the
                        ' outlines are PostScript. The OpenType format gets the TT or O OpenType
                        ' icon according to its outlines. fmtNone leaves the question-mark icon
                        ' set at the start.
                        eFormat = pFamily.pFontIndexRow.FileFormat
                        nOutlineType = pFamily.pFontIndexRow.OutlineType
                        Select Case eFormat

                            Case FontFileFormat.fmtNone

                            Case FontFileFormat.fmtTrueType, FontFileFormat.fmtTrueTypeCollection
                                pFamily.nFontType = eFontType.TrueType
                                pFamily.nIcon = eFontDocumentIcon.TVB_TRUETYPE
                                Select Case nOutlineType

                                    Case fontindex.eFontOutlineType.TrueType
                                        pFamily.nIcon = eFontDocumentIcon.TVB_TRUETYPE
                                    Case fontindex.eFontOutlineType.Postscript
                                        pFamily.nIcon = eFontDocumentIcon.TVB_OPENTYPETT
                                End Select

                            Case FontFileFormat.fmtOpenType
                                pFamily.nFontType = eFontType.OpenType
                                Select Case nOutlineType
                                    Case fontindex.eFontOutlineType.TrueType
                                        pFamily.nIcon = eFontDocumentIcon.TVB_OPENTYPETT
                                    Case fontindex.eFontOutlineType.Postscript
                                        pFamily.nIcon = eFontDocumentIcon.TVB_OPENTYPEO
                                End Select

                        End Select


                    Else
                        ' On a miss, OpenType is tried next if it has not been tried yet.
                        pFamily.pFontFile = "unknown"
                        If Not bTypeOpenTypePS Then eFontType = eFontType.OpenType
                    End If

                ' Only the full name is searched here. On a match, the key name rather than the
                ' registry value drives the cATM lookups of the font and metric files, and the
                ' index row is looked up by the metric file.
                Case eFontType.Type1

                    bTypeType1 = True

                    pFrent = _FontRegistry.FindByFontName(sFullName, eFontType.Type1, moATM, sRegKey)

                    If pFrent IsNot Nothing Then

                        sRegKey = pFrent.pKeyName
                        bFound = True

                        pFamily.pFontFile = moATM.GetAdobePfb(sRegKey)
                        pFamily.lFontFileSize = FileSize(pFamily.pFontFile)
                        pFamily.sFontFileSize = FileSizeString(pFamily.lFontFileSize)
                        pFamily.sMetricFile = moATM.GetAdobePFM(sRegKey)
                        pFamily.lMetricFileSize = FileSize(pFamily.sMetricFile)
                        pFamily.sMetricFileSize = FileSizeString(pFamily.lMetricFileSize)
                        pFamily.sIniEntry = sRegKey
                        pFamily.sIniValue = moATM.GetRawINIentry(sRegKey)
                        pFamily.nFontType = eFontType.Type1
                        pFamily.lEnumType = eFontType.PrinterDevice 'ONLY USE THIS IF WE SEE A Printer installed font
                        pFamily.nIcon = eFontDocumentIcon.TVB_TYPE1
                        pFamily.nOutlineType = fontindex.eFontOutlineType.Postscript
                        pFamily.pIsSystem = False
                        sFontFile = pFamily.sMetricFile
                        pFamily.pFontIndexRow = Me._FontIndexer.mFindFile(sFontFile, False, False, bError)

                    Else
                        pFamily.pFontFile = "unknown"
                        ' On a miss, TrueType is tried next if it has not been tried yet.
                        If Not bTypeTrueType Then eFontType = eFontType.TrueType
                    End If

                ' Any other starting type sets all three flags, so the loop ends with nothing
                ' found.
                Case Else
                    'force exit
                    bTypeTrueType = True : bTypeOpenTypePS = True : bTypeType1 = True
            End Select

        Loop

        If Not bFound Then
            pFamily.nIcon = eFontDocumentIcon.TVB_QUESTION
        End If

        pFamily.nOriginalIcon = pFamily.nIcon

        ' Hyphens in Type 1 and OpenType full names become spaces, so Foo-Bold becomes Foo Bold.
        ' This happens after the registry search, which used the original name.
        If pFamily.nFontType = eFontType.Type1 Or pFamily.nFontType = eFontType.OpenType Then
            pFamily.pFullName = pFamily.pFullName.Replace("-", " ")
        End If

        ' A matched entry gets a new Installed status object, while an unmatched one keeps its
        ' existing object with the value changed to InstalledSourceFileUnknown.
        If bFound Then
            pFamily.pInstallStatus = New cFontInstallStatus(cFontInstallStatus.StatusValue.Installed)
        Else
            pFamily.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.InstalledSourceFileUnknown
        End If
        ' Entries that FontExists reports as duplicates are dropped without any event.
        If Not mFonts.FontExists(pFamily) Then

            mFonts.Add(pFamily)
            nItem = mFonts.IndexOf(pFamily)
            'raised after the .add b/c collection may change and
            'item order is important for this event
            If Me._BW.IsBusy Then
                ' While the worker is running, the event is passed through ReportProgress; the
                ' direct RaiseEvent below applies only when the worker is not busy.
                _BW.ReportProgress(0, New cEnumFontProgressParameters("FontEnumFamilyCreated", 0, 0, Nothing, pFamily, nItem))
            Else
                RaiseEvent FontEnumFamilyCreated(pFamily, nItem)
            End If

        End If

        ' Set for every variation that reaches this point, whether it was added or not.
        mbEnumerated = True
        Return 1

    End Function

    ''' <summary>
    ''' Example: a marshalled name Foo followed by null padding returns Foo; an empty input comes
    ''' back empty.
    ''' </summary>
    Private Function StripNull(ByVal pString As String) As String
        '******************************************
        ' - Search for the first Chr$(0) to return up to; if not found InStr() returns 0
        ' - Return the original string if no Chr$(0) is present or, if it is found -> truncate.
        '******************************************

        If InStr(pString, vbNullChar) > 0 Then
            'Return up to the first vbNullchar
            Return Left$(pString, InStr(pString, vbNullChar) - 1)
        Else
            'No null is found - return the original string
            Return pString
        End If

    End Function
    ''' <summary>
    ''' When mnHwnd is zero, GetWindowDC returns a DC for the whole screen.
    ''' </summary>
    Private Function GetHdc() As IntPtr

        Return GetWindowDC(mnHwnd)

    End Function
    Private Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    ''' <summary>
    ''' Accepts the ANSI, default, OEM, symbol, Hebrew, Greek and Thai charsets and the listed CJK
    ''' charsets. Any other charset, such as Russian or Arabic, makes the callers skip that
    ''' callback.
    ''' </summary>
    Private Function IsValidCharSet(ByVal pCharSet As Byte) As Boolean

        Return pCharSet = eCharacterSet.ANSI_CHARSET _
        Or pCharSet = eCharacterSet.HEBREW_CHARSET _
        Or pCharSet = eCharacterSet.GREEK_CHARSET _
        Or pCharSet = eCharacterSet.SYMBOL_CHARSET _
        Or pCharSet = eCharacterSet.DEFAULT_CHARSET _
        Or pCharSet = eCharacterSet.OEM_CHARSET _
        Or pCharSet = eCharacterSet.SHIFTJIS_CHARSET _
        Or pCharSet = eCharacterSet.HANGEUL_CHARSET _
        Or pCharSet = eCharacterSet.GB2312_CHARSET _
        Or pCharSet = eCharacterSet.CHINESEBIG5_CHARSET _
        Or pCharSet = eCharacterSet.THAI_CHARSET

    End Function
    ''' <summary>
    ''' Vertical faces are the @-prefixed variants. The name must be non-empty, because Substring(0,
    ''' 1) needs one character.
    ''' </summary>
    Private Function FontIsVertical(ByVal pFaceName As String) As Boolean


        Return pFaceName.Substring(0, 1) = "@"


    End Function
    Private Function FontIsFarEast(ByVal pFaceName As String) As Boolean
        '======================================================
        ' Returns TRUE if a font - assummed to be of Chinese, Japanese
        ' or Korean origin - has a localised face name
        '======================================================

        Dim FaceName As String = pFaceName.ToLower & ","

        ' On Windows 7 or later no name is excluded here, not even an @-prefixed one, so only
        ' FontIsVertical catches those.
        If mbIsWindows7OrBetter Then Return False

        ' Matching is by substring on the lowercased name plus a comma. SimSun becomes simsun,
        ' which occurs inside @simsun, so the name matches with or without the @, while a name in
        ' none of the lists, such as foo, fails.
        FontIsFarEast = InStr("@Batang, @BatangChe, @Gungsuh, @GungsuhChe, @Gulim, @GulimChe, @Dotum, @DotumChe,".ToLower, FaceName) > 0
        FontIsFarEast = FontIsFarEast Or InStr("@MS Gothic, @MS PGothic, @MS UI Gothic, @MS Mincho, @MS PMincho,".ToLower, FaceName) > 0
        FontIsFarEast = FontIsFarEast Or InStr("@MingLiU, @PMingLiU, @PMingLiU-ExtB, @SimSun, @NSimSun, @SimHei, MingLiU_HKSCS, MingLiU_HKSCS-ExtB, ".ToLower, FaceName) > 0
        FontIsFarEast = FontIsFarEast Or InStr("@Arial Unicode MS,".ToLower, FaceName) > 0
        FontIsFarEast = FontIsFarEast Or InStr("Meiryo, @Malgun Gothic, @Meiryo, @Meiryo Bold, @Meiryo Italic, @Meiryo Bold Italic".ToLower, FaceName) > 0
        FontIsFarEast = FontIsFarEast Or Left(pFaceName, 1) = "@"

        Return FontIsFarEast


    End Function
    ''' <summary>
    ''' Does nothing until a logger is assigned through the Logger property.
    ''' </summary>
    Private Sub LogInfo(ByVal pLine As String, ByVal pNoisy As Boolean)

        If Me._Logger Is Nothing Then Exit Sub
        Me._Logger.WriteLine(pLine, pNoisy)

    End Sub
    '*********************************************************************
    'BEGIN: EVENTS
    '*********************************************************************
    Public Event FontEnumInit()
    ''' <summary>
    ''' During ReadFonts this event, FontEnumEnd and FontEnumFamilyCreated are raised through
    ''' oBW_ProgressChanged, whereas FontEnumInit is raised on the worker thread.
    ''' </summary>
    Public Event FontEnumStart(ByVal pFaceName As String)
    ''' <summary>
    ''' Carries the running family index and the total set by CountFonts.
    ''' </summary>
    Public Event FontEnumEnd(ByVal pEnumIndex As Integer, ByVal pFontCount As Integer)
    Public Event FontEnumFamilyCreated(pFf As cFontFamily, pIndex As Integer)
    Public Event FontPassTwoFound(pFf As cFontFamily, pIndex As Integer)
    ''' <summary>
    ''' Raised after the enumeration DC has been released at the end of a ReadFonts run.
    ''' </summary>
    Public Event FontEnumerationFinished()
    '*********************************************************************
    'END: EVENTS
    '*********************************************************************


End Class
End Namespace
