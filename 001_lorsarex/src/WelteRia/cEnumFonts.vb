' Builds a collection of installed outline font styles by running GDI's EnumFontFamiliesEx at two
' nested levels, then finds each style's font file through the registry. ReadFonts opens a window
' DC and passes each family to EnumFontFamiliesMain. That callback filters the family and starts a
' second, face-specific enumeration that calls EnumFontVariations once per style.
' EnumFontVariations works out the style's file, type and icon and adds a cFontFamily to FontList.
' After the DC is released, FontEnumPass2 matches styles whose type is still Unknown against the
' entries read by cFontRegistry. The callbacks pass state through fields, including the Shared
' template and enum types that the outer callback sets before each inner enumeration, so
' enumerations must not overlap.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Environment
Imports Microsoft.Win32

Namespace WelteRia
Public Class cEnumFonts
    ''' <summary>
    ''' GetWindowDC supplies the DC for GetHdc; each DC taken in this class is handed back with
    ''' ReleaseDC once its enumeration returns.
    ''' </summary>
    <DllImport("user32", EntryPoint:="GetWindowDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
Private Shared Function GetWindowDC(ByVal hwnd As IntPtr) As IntPtr

    End Function
    <DllImport("user32", EntryPoint:="GetDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
Private Shared Function GetDC(ByVal hWnd As IntPtr) As IntPtr

    End Function
    <DllImport("user32", EntryPoint:="ReleaseDC", ExactSpelling:=True, SetLastError:=True)> _
Private Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' CreateDCA with each string marshaled as a VB by-reference ANSI buffer; the DC handle comes
    ''' back as Integer, which is also the type DeleteDC takes.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("gdi32", EntryPoint:="CreateDCA", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Ansi)> _
Public Shared Function CreateDC(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpDriverName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpDeviceName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> _
 ByRef lpOutput As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpInitData As String) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("gdi32", EntryPoint:="DeleteDC", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Ansi)> _
 Public Shared Function DeleteDC(ByVal hdc As Integer) As Boolean
    End Function

    ''' <summary>
    ''' EnumFontFamiliesExA calls the delegate once per matching font. The callback returns nonzero
    ''' to continue and 0 to stop. The LParam given here reaches the callback as lpParam, and the
    ''' flags argument must be 0.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint:="EnumFontFamiliesExA", SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, _
        CallingConvention:=System.Runtime.InteropServices.CallingConvention.StdCall)> _
    Public Shared Function EnumFontFamiliesEx(ByVal hDC As IntPtr, ByRef lpLogFont As LOGFONT, ByVal lpEnumFontFamProc As EnumFontFamiliesExCallbackDelegate, ByVal LParam As Integer, _
            ByVal dw As Integer) As Integer
    End Function

    Public Delegate Function EnumFontFamiliesExCallbackDelegate(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpParam As Integer) As Integer

    ''' <summary>
    ''' Each callback is held in a field while its enumeration runs, so the delegate stays reachable
    ''' while unmanaged GDI holds a pointer to it; ReadFonts and CountFonts set their own field back
    ''' to Nothing afterwards.
    ''' </summary>
    Public cbEnumFontFamiliesExProcCountDelegate As EnumFontFamiliesExCallbackDelegate
    Public cbEnumFontFamiliesExMainDelegate As EnumFontFamiliesExCallbackDelegate
    Public cbEnumFontFamiliesExVariationsDelegate As EnumFontFamiliesExCallbackDelegate

    Private mfonts As cFontFamilyCollection
    ''' <summary>
    ''' Only the counting callbacks raise mnFontCount, and ReadFonts never changes it. FontEnumEnd
    ''' therefore reports the total from an earlier CountFonts, or 0 after construction or
    ''' ClearFonts.
    ''' </summary>
    Private mnFontCount As Integer
    ''' <summary>
    ''' Upper limit on the number of valid-charset families EnumFontFamiliesMain will process in one
    ''' ReadFonts run.
    ''' </summary>
    Private mnFontThrottle As Integer
    Private moForm As Form
    Private mnIncludePostscript As Boolean
    Private mbEnableFontSmoothing As Boolean
    Private mcTTF As cTrueTypeInfo
    ''' <summary>
    ''' The outer enumeration uses this DC, and the nested enumerations started inside
    ''' EnumFontFamiliesMain reuse it, so it must stay valid until the outer call returns.
    ''' </summary>
    Private mnHdc As IntPtr
    Private mnHwnd As IntPtr

    Private msPrinterName As String
    ''' <summary>
    ''' Counts the families that passed the character set check in the current ReadFonts run; it is
    ''' compared with mnFontThrottle.
    ''' </summary>
    Private mnEnumIndex As Integer
    Private msFontRegKey As String
    Private msType1FontRegKey As String
    ''' <summary>
    ''' Shared flags passed between the two callbacks. EnumFontFamiliesMain clears mbEnumerated and
    ''' sets the template type for each family, and it sets the enum type before each nested call.
    ''' EnumFontVariations reads them and sets mbEnumerated. Because they are Shared, every instance
    ''' sees the same values.
    ''' </summary>
    Private Shared mbEnumerated As Boolean = False
    Private Shared mnEnumFontType As FontType
    Private Shared mnTemplateType As Integer
    Private msSystemFontFolder As String

    Private moATM As cATM

    ''' <summary>
    ''' Shared counter raised for each style that reaches the add step, across all instances and
    ''' runs; nothing resets it.
    ''' </summary>
    Shared nFontKey As Integer = 0
    ''' <summary>
    ''' FontEnumEnd is raised for every family reaching EnumFontFamiliesMain except those dropped
    ''' for character set or by the throttle. FontEnumStart is raised only for families that pass
    ''' every filter.
    ''' </summary>
    Public Event FontEnumStart(ByVal pFaceName As String)
    Public Event FontEnumEnd(ByVal pEnumIndex As Integer, ByVal pFontCount As Integer)
    ''' <summary>
    ''' FontEnumFamilyCreated carries each newly added style with its index in FontList;
    ''' FontPassTwoFound carries a style whose file FontEnumPass2 resolved.
    ''' </summary>
    Public Event FontEnumFamilyCreated(ByVal pFf As cFontFamily, ByVal pIndex As Integer)

    Public Event FontPassTwoFound(ByVal pFf As cFontFamily, ByVal pIndex As Integer)

    Private _Logger As cLogger

    Public Shared Property pEnumerated() As Boolean
        Get
            Return mbEnumerated
        End Get
        Set(ByVal Value As Boolean)
            mbEnumerated = Value
        End Set
    End Property

    Public Shared Property pEnumFonttype() As FontType
        Get
            Return mnEnumFontType
        End Get
        Set(ByVal value As FontType)
            mnEnumFontType = value
        End Set
    End Property

    Public Shared Property pTemplateType() As Integer
        Get
            Return mnTemplateType
        End Get
        Set(ByVal value As Integer)
            mnTemplateType = value
        End Set
    End Property


    Public ReadOnly Property FontList() As cFontFamilyCollection
        Get
            Return mfonts
        End Get
    End Property
    Public ReadOnly Property FontCount() As Integer
        Get
            Return mnFontCount
        End Get
    End Property
    ''' <summary>
    ''' GetHdc reads this when ReadFonts starts, so set it before ReadFonts; the DC is later
    ''' released against this same handle.
    ''' </summary>
    Public Property hWnd() As IntPtr
        Get
            Return mnHwnd
        End Get
        Set(ByVal Value As IntPtr)
            mnHwnd = Value
        End Set
    End Property
    Public Property FontThrottle() As Integer
        Get
            Return mnFontThrottle
        End Get
        Set(ByVal Value As Integer)
            mnFontThrottle = Value
        End Set
    End Property
    ''' <summary>
    ''' When False, EnumFontFamiliesMain skips Type 1 families and families flagged as PostScript
    ''' OpenType.
    ''' </summary>
    Public Property IncludePostScript() As Boolean
        Get
            Return mnIncludePostscript
        End Get
        Set(ByVal Value As Boolean)
            mnIncludePostscript = Value
        End Set
    End Property
    ''' <summary>
    ''' Decides the lfQuality that CopyLogFont writes into each style's copied ENUMLOGFONT: 4 when
    ''' True, 2 when False.
    ''' </summary>
    Public Property EnableFontSmoothing() As Boolean
        Get
            Return mbEnableFontSmoothing
        End Get
        Set(ByVal Value As Boolean)
            mbEnableFontSmoothing = Value
        End Set
    End Property

    Public Property Logger() As cLogger
        Get
            Return _Logger
        End Get
        Set(ByVal value As cLogger)
            _Logger = value
        End Set
    End Property

    ''' <summary>
    ''' The defaults leave throttling effectively off at 99999 families and exclude PostScript. The
    ''' registry keys are chosen by platform, and on any platform other than Win32Windows or Win32NT
    ''' both key fields stay Nothing.
    ''' </summary>
    Sub New()
        mfonts = New cFontFamilyCollection
        mnFontCount = 0
        mnFontThrottle = 99999
        mnIncludePostscript = False
        mbEnableFontSmoothing = True
        mcTTF = New cTrueTypeInfo
        mnHdc = Nothing
        mnHwnd = Nothing
        mnEnumIndex = 0
        _Logger = Nothing

        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32Windows
                ' Registry entries for Windows 9x
                msFontRegKey = "software\microsoft\windows\currentversion\fonts"
                msType1FontRegKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"
            Case PlatformID.Win32NT
                ' Registry entries for Windows NT
                msFontRegKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
                msType1FontRegKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
        End Select

        msSystemFontFolder = GetSystemFontFolder()

        moATM = New cATM

    End Sub
    ''' <summary>
    ''' Empties the collection and the count; the Shared fields and nFontKey keep their values.
    ''' </summary>
    Public Sub ClearFonts()
        mfonts.Clear()
        mnFontCount = 0
    End Sub
    ''' <summary>
    ''' Order matters. The DC is taken first, and the outer enumeration runs every nested per-face
    ''' enumeration on that same DC. Only after it returns is the DC released and the registry pass
    ''' run. mnEnumIndex is reset so the throttle applies per run, but FontList is not cleared, so a
    ''' repeated run relies on FontExists to keep out duplicates.
    ''' </summary>
    Public Sub ReadFonts()
        Dim lpLogFont As LOGFONT
        Dim nRes As Integer = 0
        lpLogFont = GetEmptyLogFont()
        mnHdc = GetHdc()
        LogInfo("cEnumFonts.ReadFonts() start, mnHDC=" & mnHdc.ToString, True)
        mnEnumIndex = 0
        cbEnumFontFamiliesExMainDelegate = AddressOf EnumFontFamiliesMain
        nRes = EnumFontFamiliesEx(mnHdc, lpLogFont, cbEnumFontFamiliesExMainDelegate, 0, 0)
        ReleaseDC(mnHwnd, mnHdc)
        FontEnumPass2()
        LogInfo("cEnumFonts.ReadFonts() end", True)
        lpLogFont = Nothing
        cbEnumFontFamiliesExMainDelegate = Nothing
    End Sub
    ''' <summary>
    ''' Counts on a screen DC from GetDC(0), not the window DC. It adds to mnFontCount without
    ''' resetting it, so successive calls accumulate unless ClearFonts runs in between.
    ''' </summary>
    Public Sub CountFonts()
        Dim lpLogFont As LOGFONT
        Dim nRes As Integer = 0
        LogInfo("cEnumFonts.CountFonts() start, mnHDC=" & mnHdc.ToString, True)
        mnHdc = GetDC(IntPtr.Zero)
        lpLogFont = GetEmptyLogFont()

        cbEnumFontFamiliesExProcCountDelegate = AddressOf EnumFontFamiliesExProcCount
        nRes = EnumFontFamiliesEx(mnHdc, lpLogFont, cbEnumFontFamiliesExProcCountDelegate, 0, 0)
        ReleaseDC(IntPtr.Zero, mnHdc)

        lpLogFont = Nothing
        LogInfo("cEnumFonts.CountFonts() end", True)
        LogInfo("mnFontCount=" & mnFontCount, True)
        cbEnumFontFamiliesExProcCountDelegate = Nothing
    End Sub

    ''' <summary>
    ''' Font types 0 and 1 are skipped; every other entry with a valid character set adds one. It
    ''' always returns 1, so the enumeration visits every font.
    ''' </summary>
    Public Function EnumFontFamiliesExProcCount(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer
        ' skip raster fonts
        If lpFontType = 1 Or lpFontType = 0 Then
            Return 1
        End If
        If IsValidCharSet(lpNLF.elfLogFont.lfCharSet) Then
            mnFontCount = mnFontCount + 1
        End If
        Return 1
    End Function
    ' Enumeration Function - Enumerate through the fonts installed in the system.
    Public Function EnumFontFamiliesMain(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer
        ' Per-family callback. It filters the family, sets the Shared enum type and starts a
        ' nested EnumFontFamiliesEx for this face name only, whose callbacks go to
        ' EnumFontVariations. Returning 1 continues the outer enumeration and 0 stops it.
        Dim bIsOpenType As Boolean
        Dim bIsType1 As Boolean
        Dim bFound As Boolean
        Dim lpLogFont As LOGFONT
        Dim sFaceName As String
        Dim sFullName As String
        Dim sAdobeName As String = ""
        Dim sType As String
        Dim bKeepGoing As Boolean

        bFound = False
        cbEnumFontFamiliesExVariationsDelegate = AddressOf EnumFontVariations
        lpLogFont = GetEmptyLogFont()
        ' EnumFontVariations compares the type recorded here with each style's own type, so it
        ' keeps only styles of the same type as this family entry.
        mnTemplateType = lpFontType
        mbEnumerated = False
        ' GDI returns the names as fixed-length buffers padded with nulls, so each is cut at its
        ' first null.
        sFaceName = StripNull(lpNLF.elfLogFont.lfFaceName)
        sFullName = StripNull(lpNLF.elfFullName)

        Console.Write(sFaceName & vbCrLf)
        If lpFontType = 1 Or lpFontType = 0 Then
            ' skip non-outline fonts
            RaiseEvent FontEnumEnd(mnEnumIndex, mnFontCount)
            Return 1
        End If
        ' NTM_TYPE1
        bIsType1 = (lpNTM.ntmFlags And &H100000) = &H100000
        ' NTM_PS_OPENTYPE or NTM_TT_OPENTYPE
        bIsOpenType = ((lpNTM.ntmFlags And &H20000) = &H20000 Or (lpNTM.ntmFlags And &H40000) = &H40000)

        If Not IsValidCharSet(lpNLF.elfLogFont.lfCharSet) Then
            Return 1
        End If

        ' The throttle counts only families past the character set check. With FontThrottle = 10,
        ' the eleventh such family returns 0 and ends the outer enumeration without raising
        ' FontEnumEnd.
        mnEnumIndex = mnEnumIndex + 1
        If mnEnumIndex > mnFontThrottle Then
            Return 0
        End If
        ' Names starting with @ are the vertical variants of a family and are skipped here.
        If sFaceName.IndexOf("@") = 0 Then
            RaiseEvent FontEnumEnd(mnEnumIndex, mnFontCount)
            Return 1
        End If

        ' Both Marlett and VisualUI are compared case-insensitively, since both sides are
        ' upper-cased.
        If FontIsFarEast(sFaceName) Or sFaceName.ToUpper = "Marlett".ToUpper Or sFaceName.ToUpper = "VisualUI".ToUpper Then
            RaiseEvent FontEnumEnd(mnEnumIndex, mnFontCount)
            Return 1
        End If

        If Not mnIncludePostscript Then
            ' &H20000 is the PostScript OpenType flag named above, so with PostScript excluded
            ' only TrueType-outline OpenType families go on.
            If bIsType1 Or (lpNTM.ntmFlags And &H20000) = &H20000 Then
                RaiseEvent FontEnumEnd(mnEnumIndex, mnFontCount)
                Return 1
            End If
        End If

        If sFullName = "Arabic Transparent" Or sFaceName = "Arabic Transparent" Then
            RaiseEvent FontEnumEnd(mnEnumIndex, mnFontCount)
            Return 1
        End If

        RaiseEvent FontEnumStart(sFaceName)
        ' Select Case based on the information passed to us by EnumFontFamiliesEx:

        Select Case lpFontType
            Case 2 ' Device font
                sType = "device"
                bKeepGoing = True
                ' bKeepGoing is True, so these tests pick the Type 1 branch when the family is
                ' Type 1 and otherwise the OpenType branch when it is OpenType; a device font that
                ' is neither gets no nested enumeration.
                If bKeepGoing = bIsType1 Then
                    ' Type 1 lookups try the full name first and fall back to the face name; the
                    ' code treats the value "unknown" as not found.
                    sAdobeName = GetFontRegistryEntry(sFullName, FontType.Type1, moATM)
                    If sAdobeName = "unknown" Then
                        sAdobeName = GetFontRegistryEntry(sFaceName, FontType.Type1, moATM)
                    End If
                    If sAdobeName <> "unknown" Then
                        mnEnumFontType = FontType.Type1
                        lpLogFont.lfFaceName = sFaceName
                        ' mnEnumFontType is set before the nested call because EnumFontVariations
                        ' starts its registry search with that type; EnumFontVariations does not
                        ' read the LParam value passed here.
                        EnumFontFamiliesEx(mnHdc, lpLogFont, cbEnumFontFamiliesExVariationsDelegate, 4, 0)
                    End If
                ElseIf bKeepGoing = bIsOpenType Then
                    sAdobeName = GetFontRegistryEntry(sFullName, FontType.OpenType, moATM)
                    If sAdobeName.Length > 0 And sAdobeName <> "unknown" Then
                        mnEnumFontType = FontType.OpenType
                        lpLogFont.lfFaceName = sFaceName
                        EnumFontFamiliesEx(mnHdc, lpLogFont, cbEnumFontFamiliesExVariationsDelegate, 2, 0)
                    End If
                End If

            ' Type 4 is TrueType and 6 is TrueType combined with the device bit; both enumerate
            ' their styles starting from the TrueType registry lookup.
            Case 4, 6 ' TrueType font
                lpLogFont.lfFaceName = sFaceName
                sType = "TrueType, device"
                mnEnumFontType = FontType.TrueType
                EnumFontFamiliesEx(mnHdc, lpLogFont, cbEnumFontFamiliesExVariationsDelegate, 1, 0)

            Case 1 ' Raster font
                sType = "raster"

            Case Else
                sType = "something else"
        End Select

        RaiseEvent FontEnumEnd(mnEnumIndex, mnFontCount)
        Return 1
    End Function
    ' Enumeration Function - Enumerate variations of a font family
    Public Function EnumFontVariations(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer

        ' Per-style callback for the nested enumeration. It builds a cFontFamily from the style,
        ' then searches the registry for its file, starting with mnEnumFontType and moving through
        ' the other types until one matches or all three are tried. It adds the result to FontList
        ' unless an equal entry exists, and it always returns 1, so every style of the face is
        ' visited.
        Dim bBold As Boolean
        Dim bItalic As Boolean
        Dim bFound As Boolean = False
        Dim bTriedOpenType As Boolean = False
        Dim bTriedTrueType As Boolean = False
        Dim bTriedType1 As Boolean = False
        Dim eFontFormat As FontFileFormat
        Dim lEnumType As FontType
        Dim lFontWeight As Long
        Dim nIndex As Integer
        Dim eOutline As FontOutlineType
        Dim oFf As cFontFamily
        Dim sExt As String
        Dim sFaceName As String
        Dim sFontFile As String
        Dim sFullName As String
        Dim sIniEntry As String
        Dim sRegValue As String
        Dim sKey As String
        Dim sMetricFile As String
        Dim sStyleName As String

        oFf = New cFontFamily
        If Not IsValidCharSet(lpNLF.elfLogFont.lfCharSet) Then
            Return 1
        End If
        sFullName = StripNull(lpNLF.elfFullName)
        sStyleName = StripNull(lpNLF.elfStyle)
        sFaceName = StripNull(lpNLF.elfLogFont.lfFaceName)
        bItalic = (lpNLF.elfLogFont.lfItalic <> 0)
        lFontWeight = lpNLF.elfLogFont.lfWeight
        ' heavier than FW_NORMAL
        bBold = (lFontWeight > 400)
        lEnumType = mnEnumFontType
        ' A style whose font type differs from the family's template type is dropped before
        ' anything is added.
        If mnTemplateType <> lpFontType Then
            EnumFontVariations = 1
            Exit Function
        End If
        ' Skip the odd names the API sometimes returns
        If sFullName = "" OrElse (Left(sFullName, 1) = "," Or Left(sStyleName, 1) = "," Or Asc(Left(sFullName, 1)) = 144 Or Asc(Left(sFullName, 1)) = 0) Then
            EnumFontVariations = 1
            Exit Function
        End If

        If mnEnumFontType = FontType.TrueType Then
            sFontFile = GetFontRegistryEntry(sFullName, FontType.TrueType, moATM)
        End If

        oFf.sFullName = sFullName
        oFf.sFaceName = sFaceName
        oFf.sStyleName = sStyleName
        oFf.bFontItalic = bItalic
        oFf.nFontWeight = lFontWeight
        oFf.bFontBold = bBold
        oFf.bInstalled = True
        oFf.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed
        oFf.bFileUsed = True
        oFf.nIcon = FontDocumentIcon.TVB_QUESTION
        oFf.sMetricFile = ""
        oFf.lMetricFileSize = 0
        oFf.sMetricFileSize = ""
        oFf.sFontFile = ""
        oFf.lFontFileSize = 0
        oFf.sFontFileSize = ""
        oFf.nCharacterSet = CType(lpNLF.elfLogFont.lfCharSet, CharacterSet)
        oFf.lEnumType = CType(lpFontType, FontType)
        ' The copy carries the quality chosen by CopyLogFont from the smoothing option, not the
        ' quality GDI reported.
        CopyLogFont(lpNLF, oFf.tENUMLOGFONT)

        If sFaceName = "DinerFat" Or sFaceName = "DinerObese" Then
            Console.Write("DinerFat - variations " & lpFontType & " " & vbCr)
        End If

        If sFullName = "Arabic Transparent" Or sFaceName = "Arabic Transparent" Then
            EnumFontVariations = 1
            Exit Function
        End If

        ' Try each font type in turn until the font is found in the registry
        While (Not bTriedOpenType Or Not bTriedTrueType Or Not bTriedType1) And Not bFound
            If bTriedOpenType And bTriedTrueType And bTriedType1 And Not bFound Then
                Exit While
            End If
            Select Case lEnumType
                Case FontType.OpenType
                    bTriedOpenType = True
                    sRegValue = GetFontRegistryEntry(sFullName, FontType.OpenType, moATM)
                    If sRegValue <> "unknown" And sRegValue <> "" Then
                        oFf.sIniValue = sRegValue
                        ' A registry value without a backslash is a file name in the system font
                        ' folder, so "x.otf" is joined to that folder's path; a value containing a
                        ' backslash is used as the full path.
                        If InStr(sRegValue, "\") = 0 Then
                            sFontFile = Path.Combine(msSystemFontFolder, sRegValue)
                        Else
                            sFontFile = sRegValue
                        End If
                        ' mcTTF is pointed at this file before its OutlineType is read for the
                        ' style.
                        mcTTF.TrueTypeFile = sFontFile
                        oFf.nFontType = FontType.OpenType
                        oFf.sFontFile = sFontFile.ToLower
                        oFf.lFontFileSize = FileSize(sFontFile)
                        oFf.sFontFileSize = FileSizeString(oFf.lFontFileSize)
                        oFf.sIniEntry = sFullName & " (OpenType)"
                        oFf.sIniValue = sRegValue
                        oFf.nOutlineType = mcTTF.OutlineType
                        oFf.nIcon = FontDocumentIcon.TVB_OPENTYPEO
                        bFound = True
                    Else
                        oFf.sFontFile = "unknown"
                        If Not bTriedType1 Then
                            lEnumType = FontType.Type1
                        End If
                    End If

                Case FontType.TrueType
                    ' A style reported with font type 0 leaves the callback here and is never
                    ' added.
                    If lEnumType = FontType.TrueType And lpFontType = 0 Then
                        EnumFontVariations = 1
                        Exit Function
                    End If
                    bTriedTrueType = True
                    ' Three registry names are tried in order: the full name, the face name, then
                    ' the full name plus the style name. sIniEntry follows the name being tried,
                    ' so the name that matched is the one stored on the font.
                    sIniEntry = sFullName & " (TrueType)"
                    sRegValue = GetFontRegistryEntry(sFullName, FontType.TrueType, moATM)
                    If sRegValue = "unknown" Then
                        sIniEntry = sFaceName & " (TrueType)"
                        sRegValue = GetFontRegistryEntry(sFaceName, FontType.TrueType, moATM)
                        If sRegValue = "unknown" Then
                            sIniEntry = sFullName & " " & sStyleName
                            sRegValue = GetFontRegistryEntry(sFullName & " " & sStyleName, FontType.TrueType, moATM)
                        End If
                    End If
                    If sRegValue <> "unknown" Then
                        oFf.nFontType = FontType.TrueType
                        oFf.sIniEntry = sIniEntry
                        oFf.sIniValue = sRegValue
                        bFound = True
                        ' Errors between here and On Error GoTo 0 are passed over, so a failing
                        ' path or size step still leaves the style marked as found.
                        On Error Resume Next
                        If InStr(sRegValue, "\") = 0 Then
                            sFontFile = Path.Combine(msSystemFontFolder, sRegValue)
                        Else
                            sFontFile = sRegValue
                        End If
                        ' The extension is the last three characters, lower-cased; any extension
                        ' other than ttf, ttc or fot gets no file size here.
                        sExt = LCase(Right(sFontFile, 3))
                        Select Case sExt
                            Case "ttf", "ttc"
                                oFf.sFontFile = sFontFile.ToLower
                                oFf.lFontFileSize = FileSize(sFontFile)
                                oFf.sFontFileSize = FileSizeString(oFf.lFontFileSize)
                            ' For a .fot entry the same path is recorded as both the font file and
                            ' the metric file.
                            Case "fot"
                                sMetricFile = sFontFile
                                oFf.sFontFile = sFontFile
                                oFf.lFontFileSize = FileSize(sFontFile)
                                oFf.sFontFileSize = FileSizeString(oFf.lFontFileSize)
                                oFf.sMetricFile = LCase(sMetricFile)
                                oFf.lMetricFileSize = FileSize(sMetricFile)
                                oFf.sMetricFileSize = FileSizeString(oFf.lMetricFileSize)
                        End Select
                        ' The stored path is lower-cased for every extension, replacing whatever
                        ' the branches above set.
                        oFf.sFontFile = LCase(sFontFile)
                        On Error GoTo 0
                        mcTTF.TrueTypeFile = oFf.sFontFile
                        eFontFormat = mcTTF.FileFormat
                        eOutline = mcTTF.OutlineType
                        oFf.nOutlineType = eOutline
                        ' TrueType and collection files get the TrueType icon, or the OpenType-TT
                        ' icon when their outline is PostScript. OpenType files become OpenType
                        ' with the OpenType-TT or OpenType-O icon according to their outline. Any
                        ' other format leaves the type as TrueType and the icon unchanged.
                        Select Case eFontFormat
                            Case FontFileFormat.TrueType, FontFileFormat.TrueTypeCollection
                                oFf.nFontType = FontType.TrueType
                                oFf.nIcon = FontDocumentIcon.TVB_TRUETYPE
                                Select Case eOutline
                                    Case FontOutlineType.TrueType
                                        oFf.nIcon = FontDocumentIcon.TVB_TRUETYPE
                                    Case FontOutlineType.Postscript
                                        oFf.nIcon = FontDocumentIcon.TVB_OPENTYPETT
                                End Select
                            Case FontFileFormat.OpenType
                                oFf.nFontType = FontType.OpenType
                                Select Case eOutline
                                    Case FontOutlineType.TrueType
                                        oFf.nIcon = FontDocumentIcon.TVB_OPENTYPETT
                                    Case FontOutlineType.Postscript
                                        oFf.nIcon = FontDocumentIcon.TVB_OPENTYPEO
                                End Select
                        End Select
                    Else
                        oFf.sFontFile = "unknown"
                        If Not bTriedOpenType Then
                            lEnumType = FontType.OpenType
                        End If
                    End If

                Case FontType.Type1
                    bTriedType1 = True
                    sIniEntry = sFullName
                    ' The Type 1 lookup uses the full name only; the PFB and PFM paths and the raw
                    ' INI line come from cATM for that same name.
                    sFontFile = GetFontRegistryEntry(sIniEntry, FontType.Type1, moATM)
                    If sFontFile.Length > 0 And sFontFile <> "unknown" Then
                        oFf.sFontFile = moATM.GetAdobePfb(sIniEntry)
                        oFf.lFontFileSize = FileSize(oFf.sFontFile)
                        oFf.sFontFileSize = FileSizeString(oFf.lFontFileSize)
                        oFf.sMetricFile = moATM.GetAdobePFM(sIniEntry)
                        oFf.lMetricFileSize = FileSize(oFf.sMetricFile)
                        oFf.sMetricFileSize = FileSizeString(oFf.lMetricFileSize)
                        oFf.sIniEntry = sIniEntry
                        oFf.sIniValue = moATM.GetRawINIentry(sIniEntry)
                        oFf.nFontType = FontType.Type1
                        ' For Type 1 styles, lEnumType is overwritten with PrinterDevice,
                        ' replacing the GDI type stored earlier.
                        oFf.lEnumType = FontType.PrinterDevice
                        oFf.nIcon = FontDocumentIcon.TVB_TYPE1
                        oFf.nOutlineType = FontOutlineType.Postscript
                        bFound = True
                    Else
                        oFf.sFontFile = "unknown"
                        If Not bTriedTrueType Then
                            lEnumType = FontType.TrueType
                        End If
                    End If

                ' Any other starting type marks all three types as tried, so the loop ends after
                ' one round with nothing found.
                Case Else
                    bTriedTrueType = True
                    bTriedOpenType = True
                    bTriedType1 = True
            End Select
        End While

        If Not bFound Then
            oFf.nIcon = FontDocumentIcon.TVB_QUESTION
        End If
        ' nOriginalIcon records the icon chosen here, including the question icon for unresolved
        ' styles.
        oFf.nOriginalIcon = oFf.nIcon
        If oFf.nFontType = FontType.Type1 Or oFf.nFontType = FontType.OpenType Then
            ' For example, "Foo-Bold" becomes "Foo Bold" for Type 1 and OpenType styles.
            oFf.sFullName = oFf.sFullName.Replace("-", " ")
        End If
        oFf.nInstallStatus = New FontInstallStatus(FontInstallStatus.StatusValue.Installed)

        nFontKey = nFontKey + 1
        sKey = "font" & nFontKey.ToString

        ' A style that FontExists reports is dropped without any event; for an added style,
        ' IndexOf gives its position for FontEnumFamilyCreated.
        If Not mfonts.FontExists(oFf) Then
            mfonts.Add(oFf)
            nIndex = mfonts.IndexOf(oFf)
            RaiseEvent FontEnumFamilyCreated(oFf, nIndex)
        End If
        ' mbEnumerated is set whether or not the style was added, since it only records that a
        ' style callback completed.
        mbEnumerated = True
        EnumFontVariations = 1
    End Function

    ''' <summary>
    ''' For example, "Arial" followed by padding nulls becomes "Arial"; a string without a null is
    ''' returned unchanged.
    ''' </summary>
    Private Function StripNull(ByVal pString As String) As String
        If InStr(pString, vbNullChar) > 0 Then
            StripNull = Left(pString, InStr(pString, vbNullChar) - 1)
        Else
            StripNull = pString
        End If
    End Function
    ''' <summary>
    ''' Returns the DC of the window in mnHwnd; the caller must release it with ReleaseDC using the
    ''' same window handle.
    ''' </summary>
    Private Function GetHdc() As IntPtr
        Dim hwnd As IntPtr

        hwnd = GetWindowDC(mnHwnd)
        Return hwnd

    End Function

    Private Sub CopyLogFont(ByVal s As ENUMLOGFONT, ByRef d As ENUMLOGFONT)
        ' Copies an ENUMLOGFONT structure, setting the quality from the smoothing option.
        d.elfFullName = s.elfFullName
        d.elfStyle = s.elfStyle
        d.elfLogFont.lfHeight = s.elfLogFont.lfHeight
        d.elfLogFont.lfWidth = s.elfLogFont.lfWidth
        d.elfLogFont.lfEscapement = s.elfLogFont.lfEscapement
        d.elfLogFont.lfOrientation = s.elfLogFont.lfOrientation
        d.elfLogFont.lfWeight = s.elfLogFont.lfWeight
        d.elfLogFont.lfItalic = s.elfLogFont.lfItalic
        d.elfLogFont.lfUnderline = s.elfLogFont.lfUnderline
        d.elfLogFont.lfStrikeOut = s.elfLogFont.lfStrikeOut
        d.elfLogFont.lfCharSet = s.elfLogFont.lfCharSet
        d.elfLogFont.lfOutPrecision = s.elfLogFont.lfOutPrecision
        d.elfLogFont.lfClipPrecision = s.elfLogFont.lfClipPrecision
        ' lfQuality is first copied and then always replaced by the smoothing choice, so the value
        ' GDI reported does not survive.
        d.elfLogFont.lfQuality = s.elfLogFont.lfQuality
        If mbEnableFontSmoothing Then
            d.elfLogFont.lfQuality = 4  ' antialiased quality
        Else
            d.elfLogFont.lfQuality = 2  ' proof quality
        End If
        d.elfLogFont.lfPitchAndFamily = s.elfLogFont.lfPitchAndFamily
        d.elfLogFont.lfFaceName = s.elfLogFont.lfFaceName
    End Sub

    ''' <summary>
    ''' Only these four values pass; any other value, such as 3, is rejected by every callback that
    ''' checks the character set.
    ''' </summary>
    Private Function IsValidCharSet(ByVal pCharSet As Byte) As Boolean
        ' ANSI, symbol, default and OEM character sets
        Return pCharSet = 0 Or pCharSet = 2 Or pCharSet = 1 Or pCharSet = 255

    End Function

    Private Function FontIsFarEast(ByVal pFaceName As String) As Boolean
        Dim sLcase As String
        Dim bok As Boolean

        ' Each list entry ends with a comma, so the name is matched with a comma appended.
        sLcase = pFaceName.ToLower & ","
        ' Matching is by substring. "gulim," is found inside "@gulim,", so the plain name matches
        ' too, as does any name that ends one of the entries, such as "Gothic". The last Vista
        ' entry has no trailing comma, but the final test catches names starting with @ anyway.
        bok = InStr("@Batang, @BatangChe, @Gungsuh, @GungsuhChe, @Gulim, @GulimChe, @Dotum, @DotumChe,".ToLower, sLcase) > 0
        bok = bok Or InStr("@MS Gothic, @MS PGothic, @MS UI Gothic, @MS Mincho, @MS PMincho,".ToLower, sLcase) > 0
        bok = bok Or InStr("@MingLiU, @PMingLiU, @PMingLiU-ExtB, @SimSun, @NSimSun, @SimHei, MingLiU_HKSCS, MingLiU_HKSCS-ExtB, ".ToLower, sLcase) > 0
        bok = bok Or InStr("@Arial Unicode MS,".ToLower, sLcase) > 0
        'Vista fonts
        bok = bok Or InStr("Meiryo, @Malgun Gothic, @Meiryo, @Meiryo Bold, @Meiryo Italic, @Meiryo Bold Italic".ToLower, sLcase) > 0
        bok = bok Or Left(pFaceName, 1) = "@" ' Vertical fonts start with @
        Return bok


    End Function

    ''' <summary>
    ''' Does nothing when no logger is set, so callers can log without checking.
    ''' </summary>
    Private Sub LogInfo(ByVal pLine As String, ByVal pNoisy As Boolean)
        ' Just a shorthand dev aid.
        If _Logger Is Nothing Then
        Else
            _Logger.WriteLine(pLine, pNoisy)
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. Files already claimed by a resolved style are marked first, so font
    ''' names are read only for the remaining TrueType registry entries. Only then are unresolved
    ''' styles searched by full name and face name.
    ''' </summary>
    Private Sub FontEnumPass2()
        ' Match fonts whose type is still unknown against the registry entries
        Dim oFf As New cFontFamily
        Dim [oF] As cFontRegistryEntry
        Dim oReg As New cFontRegistry
        Dim sFontFile As String
        Dim ofre As cFontRegistryEntry

        LogInfo("FontEnumPass2() start", True)
        LogInfo("FontEnumPass2() reading Registry", True)
        oReg.ReadRegistry()
        For Each oFf In Me.FontList
            If oFf.nFontType <> FontType.Unknown Then
                ' Each style whose nFontType is not Unknown marks the registry entry for its file
                ' as matched.
                oReg.MarkMatch(oFf.sFontFile)
            End If
        Next
        For Each [oF] In oReg
            If Not [oF].pIsMatched And [oF].pIsTrueType Then
                LogInfo("FontEnumPass2() reading font data for " & [oF].pValue, True)
                ' ReadFontNames runs only for entries that are not yet matched and are flagged
                ' TrueType.
                [oF].ReadFontNames()
            End If
        Next
        For Each oFf In Me.FontList
            If oFf.nFontType = FontType.Unknown Then
                LogInfo("FontEnumPass2() searching for match for " & oFf.sFullName, True)
                ' A match copies the file, type, outline, icon and registry key and value from the
                ' entry and marks the style installed; without a match the style is left as it
                ' was.
                ofre = oReg.FindByFontName(oFf.sFullName, oFf.sFaceName)
                If Not ofre Is Nothing Then
                    LogInfo("FontEnumPass2() found match for " & oFf.sFullName & "," & ofre.pValue, True)
                    sFontFile = ofre.pValue
                    oFf.sFontFile = sFontFile
                    oFf.lFontFileSize = FileSize(sFontFile)
                    oFf.sFontFileSize = FileSizeString(oFf.lFontFileSize)
                    oFf.nFontType = ofre.nFontType
                    oFf.nOutlineType = ofre.OutlineType
                    oFf.nIcon = ofre.nIcon
                    oFf.nOriginalIcon = ofre.nIcon
                    oFf.sIniEntry = ofre.pKeyName
                    oFf.sIniValue = ofre.pValue
                    oFf.nInstallStatus = New FontInstallStatus(FontInstallStatus.StatusValue.Installed)
                    RaiseEvent FontPassTwoFound(oFf, Me.FontList.IndexOf(oFf))
                Else
                    LogInfo("FontEnumPass2() not found match for " & oFf.sFullName, True)
                End If
            End If
        Next
        LogInfo("FontEnumPass2() end", True)
    End Sub

    ''' <summary>
    ''' Counts every callback, with no font type or character set check, unlike
    ''' EnumFontFamiliesExProcCount.
    ''' </summary>
    Public Function oldEnumFontFamProcCount(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByRef lpLParam As Integer) As Integer
        mnFontCount = mnFontCount + 1
        Return 1
    End Function

End Class
End Namespace
