' Models one font as a property record, keeps such records in a sortable list, and manages the
' folder used for font groups. cFontFamily stores names, file paths, sizes, flags and parsed font
' info; EnumSingleFont asks GDI to enumerate the font by full name, then by face name, and the
' callback copies the returned LOGFONT into tENUMLOGFONT, which sPitchAndFamily later reads.
' cFontFamilyCollection holds these records, blanks slots instead of removing them so positions
' stay fixed, and sorts them with the nested comparer classes. cFontGroup keeps the font group
' folder path in the application settings and builds a default folder tree when the stored path is
' empty or missing.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Text
Imports System.Text

Namespace WelteRia
  Public Class cFontStringData
    Public Vendor As String = ""
    Public VendorURL As String = ""
    Public Designer As String = ""
    Public DesignerURL As String = ""
    Public Description As String = ""
    Public Copyright As String = ""
    Public Trademark As String = ""
    Public License As String = ""
    Public Version As String = ""
    Public Embedding As String = ""
    Public ReadOnly Property CopyrightTrademark(ByVal pDelimiter As String) As String
      Get
        Dim s As String = ""
        Dim sCopy As String = Copyright
        Dim sTM As String = Trademark
        s = sCopy
        ' IIf evaluates both branches and returns Object, which the &= concatenation turns back
        ' into a string; the non-short-circuit And is harmless here because both operands are
        ' plain length tests.
        s &= IIf(((sCopy.Length > 0) And (sTM.Length > 0)), pDelimiter, "")
        s &= sTM
        Return s
      End Get
    End Property
  End Class

  ''' <summary>
  ''' One font's record: identity (names, type, style), file locations and sizes, install and UI
  ''' bookkeeping, plus optional parsed TrueType, Type 1 and string data that stay Nothing until
  ''' assigned.
  ''' </summary>
  Public Class cFontFamily : Implements ICloneable
    ''' <summary>
    ''' Decides the lfQuality that CopyLogFont writes; no code in this class assigns it, so it keeps
    ''' its initial True and the smoothing value is used.
    ''' </summary>
    Private mbEnableFontSmoothing As Boolean = True
    Private mnHdc As IntPtr
    Private mnHwnd As IntPtr
    Private Const FR_PRIVATE As Integer = &H10


    Private _FullName As String = ""
    Private _FaceName As String = ""
    Private _FontType As FontType = FontType.Unknown
    Private _OutlineType As FontOutlineType
    Private _IniEntry As String = ""
    Private _IniValue As String = ""
    Private _StyleName As String = ""
    Private _FontItalic As Boolean = False
    Private _FontBold As Boolean = False
    ''' <summary>
    ''' Starts at 400, which is the value reported until a caller sets the weight.
    ''' </summary>
    Private _FontWeight As Long = 400
    Private _FontFile As String = ""
    Private _FontFileSize As Long = 0
    Private _FontFileSizeS As String = ""
    Private _CharacterSet As CharacterSet = CharacterSet.ANSI_CHARSET

    Private _MetricFile As String = ""
    Private _MetricFileSize As Long = 0
    Private _MetricFileSizeS As String = ""
    Private _Continue As Boolean = False
    Private _Target As String = ""
    Private _CanDelete As Boolean = False
    Private _CopyFile As Boolean = False
    Private _DestFile As String = ""
    Private _DestFile2 As String = ""
    Private _Success As Integer = 0
    Private _FontManagerResult As FontManagerResult = New FontManagerResult
    ''' <summary>
    ''' Starts at -1 so a record that was never placed in a list view can be told apart from one at
    ''' index 0.
    ''' </summary>
    Private _nListViewIndex As Integer = -1
    Private _Installed As Boolean
    Private _RecentlyInstalled As Boolean = False
    Private _FileUsed As Boolean = False
    Private _Icon As FontDocumentIcon
    Private _OriginalIcon As FontDocumentIcon
    Private _LvIndex As Integer
    Private _Note As String
    Private _TempInstallOK As Boolean
    Private _EnumType As FontType

    Private _GdiFont As Font
    Private _PfcIndex As Integer
    Private _RefreshInfo As Boolean = True
    Private _HasLogFont As Boolean = False
    Private _InstallStatus As FontInstallStatus = New FontInstallStatus(FontInstallStatus.StatusValue.NotInstalled)

    ''' <summary>
    ''' Written by EnumFontUninstalled through CopyLogFont; it stays all-default until an
    ''' enumeration succeeds, and sPitchAndFamily reads its lfPitchAndFamily.
    ''' </summary>
    Public tENUMLOGFONT As ENUMLOGFONT
    Private _ttfInfo As cTrueTypeInfo = Nothing
    Private _type1Info As cTypeOneInfo = Nothing
    Private _FontStringData As cFontStringData = Nothing
    ''' <summary>
    ''' Declared with upper bound 255, so it holds 256 cUnicodeMap slots, all Nothing until filled.
    ''' </summary>
    Private _CharacterMap(255) As cUnicodeMap


    Private Declare Function GetWindowDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function DeleteDC Lib "gdi32" (ByVal hdc As Integer) As Boolean
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
    Private Declare Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExA" (ByVal lpFileName As String, ByVal fl As Integer, _
                                                               ByVal pdv As IntPtr) As Integer
    Private Declare Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExA" (ByVal lpFileName As String, ByVal fl As Integer, _
                                                                  ByVal pdv As IntPtr) As Integer
    ''' <summary>
    ''' ANSI entry point: GDI calls the delegate once for each font it enumerates and stops early if
    ''' the delegate returns 0; the integer returned is the last value the delegate gave back.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="EnumFontFamiliesA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function EnumFontFamilies(ByVal hDC As IntPtr, ByVal lpszFamily As String, _
                                            ByVal lpEnumFontFamProc As CallBack, ByVal _
                                            LParam As Integer) As Integer
    End Function
    ''' <summary>
    ''' Signature GDI invokes for each enumerated font; the structures arrive ByRef, so the callback
    ''' sees GDI's data directly.
    ''' </summary>
    Public Delegate Function CallBack(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByRef lpParam As FontType) As Integer


    Public Sub SetFontDocumentIcon()
    End Sub

    Public Property pCharacterMap() As System.Array
      Get
        Return _CharacterMap
      End Get
      Set(ByVal Value As System.Array)
        ' The CType only succeeds for a cUnicodeMap array; assigning any other array type throws
        ' InvalidCastException.
        _CharacterMap = CType(Value, cUnicodeMap())
      End Set
    End Property

    ''' <summary>
    ''' Turns the family bits of the enumerated LOGFONT into a display label; a symbol character set
    ''' overrides the bits and yields "Symbol".
    ''' </summary>
    Public ReadOnly Property sPitchAndFamily() As String
      Get
        Dim s As String = ""
        Dim nPF As FontPitchAndFamily = CType(tENUMLOGFONT.elfLogFont.lfPitchAndFamily, FontPitchAndFamily)
        If _CharacterSet = CharacterSet.SYMBOL_CHARSET Then Return "Symbol"
        ' Each Case tests whether all bits of one family flag are set, and the first match wins,
        ' so changing the order can change the label whenever one flag's bits include another's;
        ' when nothing matches, the result stays "".
        Select Case True
          Case (nPF And FontPitchAndFamily.FF_DECORATIVE) = FontPitchAndFamily.FF_DECORATIVE
            s = "Decorative"
          Case (nPF And FontPitchAndFamily.FF_MODERN) = FontPitchAndFamily.FF_MODERN
            s = "Monospaced"
          Case (nPF And FontPitchAndFamily.FF_ROMAN) = FontPitchAndFamily.FF_ROMAN
            s = "Serif"
          Case (nPF And FontPitchAndFamily.FF_SWISS) = FontPitchAndFamily.FF_SWISS
            s = "Sans Serif"
          Case (nPF And FontPitchAndFamily.FF_SCRIPT) = FontPitchAndFamily.FF_SCRIPT
            s = "Script"
          Case (nPF And FontPitchAndFamily.DEFAULT_PITCH) = 0
            s = ""
        End Select
        Return s
      End Get
    End Property

    Public ReadOnly Property bDrawWin32() As Boolean
      Get
        Dim bDW As Boolean
        ' And binds tighter than Or, so this reads as Type1 Or (OpenType And PostScript): every
        ' Type 1 font qualifies, but an OpenType font does only when its outline type is
        ' PostScript.
        bDW = nFontType = FontType.Type1 Or nFontType = FontType.OpenType And nOutlineType = FontOutlineType.PostScript
        Return bDW
      End Get
    End Property

    Public Property nCharacterSet() As CharacterSet
      Get
        Return _CharacterSet
      End Get
      Set(ByVal Value As CharacterSet)
        _CharacterSet = Value
      End Set
    End Property

    Public Property oFontStringData() As cFontStringData
      Get
        Return _FontStringData
      End Get
      Set(ByVal Value As cFontStringData)
        _FontStringData = Value
      End Set
    End Property

    Public Property oTrueTypeInfo() As cTrueTypeInfo
      Get
        Return _ttfInfo
      End Get
      Set(ByVal Value As cTrueTypeInfo)
        _ttfInfo = Value
      End Set
    End Property

    Public Property oType1Info() As cTypeOneInfo
      Get
        Return _type1Info
      End Get
      Set(ByVal Value As cTypeOneInfo)
        _type1Info = Value
      End Set
    End Property

    Public Property nListViewIndex() As Integer
      Get
        Return _nListViewIndex
      End Get
      Set(ByVal Value As Integer)
        _nListViewIndex = Value
      End Set
    End Property

    Public Property FontManagerResult() As FontManagerResult
      Get
        Return _FontManagerResult
      End Get
      Set(ByVal Value As FontManagerResult)
        _FontManagerResult = Value
      End Set
    End Property

    Public Property nPfcIndex() As Integer
      Get
        Return _PfcIndex
      End Get
      Set(ByVal Value As Integer)
        _PfcIndex = Value
      End Set
    End Property

    Public Property sFullName() As String
      Get
        Return _FullName
      End Get
      Set(ByVal Value As String)
        _FullName = CStr(Value)
      End Set
    End Property

    Public Property sFaceName() As String
      Get
        Return _FaceName
      End Get
      Set(ByVal Value As String)
        _FaceName = CStr(Value)
      End Set
    End Property

    Public Property nFontType() As FontType
      Get
        Return _FontType
      End Get
      Set(ByVal Value As FontType)
        _FontType = Value
      End Set
    End Property

    Public Property nInstallStatus() As FontInstallStatus
      Get
        Return _InstallStatus
      End Get
      Set(ByVal Value As FontInstallStatus)
        _InstallStatus = Value
      End Set
    End Property

    Public Property nOutlineType() As FontOutlineType
      Get
        Return _OutlineType
      End Get
      Set(ByVal Value As FontOutlineType)
        _OutlineType = CType(Value, FontOutlineType)
      End Set
    End Property

    Public Property sIniEntry() As String
      Get
        Return _IniEntry
      End Get
      Set(ByVal Value As String)
        _IniEntry = CStr(Value)
      End Set
    End Property

    Public Property sIniValue() As String
      Get
        Return _IniValue
      End Get
      Set(ByVal Value As String)
        _IniValue = CStr(Value)
      End Set
    End Property

    Public Property sStyleName() As String
      Get
        Return _StyleName
      End Get
      Set(ByVal Value As String)
        _StyleName = CStr(Value)
      End Set
    End Property

    Public Property bFontItalic() As Boolean
      Get
        Return _FontItalic
      End Get
      Set(ByVal Value As Boolean)
        _FontItalic = CBool(Value)
      End Set
    End Property

    Public Property bFontBold() As Boolean
      Get
        Return _FontBold
      End Get
      Set(ByVal Value As Boolean)
        _FontBold = CBool(Value)
      End Set
    End Property

    Public Property nFontWeight() As Long
      Get
        Return _FontWeight
      End Get
      Set(ByVal Value As Long)
        _FontWeight = CLng(Value)
      End Set
    End Property

    Public Property sFontFile() As String
      Get
        Return _FontFile
      End Get
      Set(ByVal Value As String)
        _FontFile = CStr(Value)
      End Set
    End Property

    Public Property lFontFileSize() As Long
      Get
        Return _FontFileSize
      End Get
      Set(ByVal Value As Long)
        _FontFileSize = CLng(Value)
      End Set
    End Property

    Public Property sFontFileSize() As String
      Get
        Return _FontFileSizeS
      End Get
      Set(ByVal Value As String)
        _FontFileSizeS = CStr(Value)
      End Set
    End Property

    Public Property sMetricFile() As String
      Get
        Return _MetricFile
      End Get
      Set(ByVal Value As String)
        _MetricFile = CStr(Value)
      End Set
    End Property

    Public Property lMetricFileSize() As Long
      Get
        Return _MetricFileSize
      End Get
      Set(ByVal Value As Long)
        _MetricFileSize = CLng(Value)
      End Set
    End Property

    Public Property sMetricFileSize() As String
      Get
        Return _MetricFileSizeS
      End Get
      Set(ByVal Value As String)
        _MetricFileSizeS = CStr(Value)
      End Set
    End Property

    Public Property bContinue() As Boolean
      Get
        Return _Continue
      End Get
      Set(ByVal Value As Boolean)
        _Continue = CBool(Value)
      End Set
    End Property

    Public Property sTarget() As String
      Get
        Return _Target
      End Get
      Set(ByVal Value As String)
        _Target = CStr(Value)
      End Set
    End Property

    Public Property bCanDelete() As Boolean
      Get
        Return _CanDelete
      End Get
      Set(ByVal Value As Boolean)
        _CanDelete = CBool(Value)
      End Set
    End Property

    Public Property bCopyFile() As Boolean
      Get
        Return _CopyFile
      End Get
      Set(ByVal Value As Boolean)
        _CopyFile = CBool(Value)
      End Set
    End Property

    Public Property sDestFile() As String
      Get
        Return _DestFile
      End Get
      Set(ByVal Value As String)
        _DestFile = CStr(Value)
      End Set
    End Property

    Public Property sDestFile2() As String
      Get
        Return _DestFile2
      End Get
      Set(ByVal Value As String)
        _DestFile2 = CStr(Value)
      End Set
    End Property

    Public Property nSuccess() As Integer
      Get
        Return _Success
      End Get
      Set(ByVal Value As Integer)
        _Success = CInt(Value)
      End Set
    End Property

    Public Property bInstalled() As Boolean
      Get
        Return _Installed
      End Get
      Set(ByVal Value As Boolean)
        _Installed = CBool(Value)
      End Set

    End Property

    Public Property bRecentlyInstalled() As Boolean
      Get
        Return _RecentlyInstalled
      End Get
      Set(ByVal Value As Boolean)
        _RecentlyInstalled = CBool(Value)
      End Set
    End Property

    Public Property bFileUsed() As Boolean
      Get
        Return _FileUsed
      End Get
      Set(ByVal Value As Boolean)
        _FileUsed = CBool(Value)
      End Set
    End Property

    Public Property nIcon() As FontDocumentIcon
      Get
        Return _Icon
      End Get
      Set(ByVal Value As FontDocumentIcon)
        _Icon = CType(Value, FontDocumentIcon)
      End Set
    End Property

    Public Property nOriginalIcon() As FontDocumentIcon
      Get
        Return _OriginalIcon
      End Get
      Set(ByVal Value As FontDocumentIcon)
        _OriginalIcon = CType(Value, FontDocumentIcon)
      End Set
    End Property

    Public Property nLvIndex() As Integer
      Get
        Return _LvIndex
      End Get
      Set(ByVal Value As Integer)
        _LvIndex = CInt(Value)
      End Set
    End Property

    Public Property sNote() As String
      Get
        Return _Note
      End Get
      Set(ByVal Value As String)
        _Note = CStr(Value)
      End Set
    End Property

    Public Property bTempInstallOK() As Boolean
      Get
        Return _TempInstallOK
      End Get
      Set(ByVal Value As Boolean)
        _TempInstallOK = CBool(Value)
      End Set
    End Property

    Public Property lEnumType() As FontType
      Get
        Return _EnumType
      End Get
      Set(ByVal Value As FontType)
        _EnumType = Value
      End Set
    End Property

    Public Property GdiFont() As Font
      Get
        Return _GdiFont
      End Get
      Set(ByVal Value As Font)
        _GdiFont = Value
      End Set
    End Property

    Public Property bRefreshInfo() As Boolean
      Get
        Return _RefreshInfo
      End Get
      Set(ByVal Value As Boolean)
        _RefreshInfo = CBool(Value)
      End Set
    End Property

    Public Property bHasLogFont() As Boolean
      Get
        Return _HasLogFont
      End Get
      Set(ByVal Value As Boolean)
        _HasLogFont = CBool(Value)
      End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Looks up the given font through GDI so the callback can fill this object's tENUMLOGFONT. It
    ''' returns the enumeration result, with 0 treated as "not found by full name".
    ''' </summary>
    Private Function EnumSingleFont(ByVal pFontFamily As cFontFamily) As Integer

      Dim sFN As String
      Dim sFace As String
      Dim nFT As FontType
      Dim lFR As Integer

      ' A DC is taken on every call and handed to ReleaseDC before returning, so no handle is kept
      ' between calls.
      mnHdc = GetHdc()

      sFN = pFontFamily.sFullName
      sFace = pFontFamily.sFaceName
      nFT = pFontFamily.nFontType

      lFR = 0
      ' The full name is tried first; nFT is handed over as the callback's extra parameter.
      lFR = cFontFamily.EnumFontFamilies(mnHdc, sFN, AddressOf EnumFontUninstalled, nFT)

      ' Only a zero result triggers the second lookup by face name, so a font whose full name GDI
      ' does not recognise still gets a chance to match.
      If lFR = CInt(0) Then
        lFR = cFontFamily.EnumFontFamilies(mnHdc, sFace, AddressOf EnumFontUninstalled, nFT)

      End If

      ReleaseDC(mnHwnd, mnHdc)

      Return lFR

    End Function

    ''' <summary>
    ''' Callback for EnumSingleFont. It always returns 1, so enumeration never stops early, and
    ''' every accepted font overwrites tENUMLOGFONT, which leaves the last one GDI reports.
    ''' </summary>
    Private Function EnumFontUninstalled(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, _
      ByVal lpFontType As Integer, ByRef lpLParam As FontType) As Integer

      Dim bStyleIsItalic As Boolean
      Dim bStyleIsBold As Boolean
      Dim sFace As String
      Dim sStyle As String

      sFace = modUtility.StripNull(lpNLF.elfLogFont.lfFaceName)
      sStyle = modUtility.StripNull(lpNLF.elfFullName)

      ' Font types 0 and 1 are skipped without touching tENUMLOGFONT, but 1 is still returned so
      ' GDI continues to the next font.
      If (lpFontType = 1 Or lpFontType = 0) Then
        Return 1
      End If

      bStyleIsBold = (lpNTM.ntmFlags And &H100000) = &H100000
      bStyleIsItalic = (lpNTM.ntmFlags And &H20000) = &H20000 Or (lpNTM.ntmFlags And &H40000) = &H40000

      ' Passing the field ByRef makes CopyLogFont write straight into this instance's
      ' tENUMLOGFONT.
      CopyLogFont(lpNLF, Me.tENUMLOGFONT)

      Return 1

    End Function

    ''' <summary>
    ''' Copies an ENUMLOGFONT field by field into d, except that lfQuality is replaced according to
    ''' mbEnableFontSmoothing instead of keeping the source value.
    ''' </summary>
    Private Sub CopyLogFont(ByVal s As ENUMLOGFONT, ByRef d As ENUMLOGFONT)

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
      d.elfLogFont.lfQuality = s.elfLogFont.lfQuality

      ' This overrides the lfQuality copied just above: 4 when smoothing is on, 2 otherwise.
      If (mbEnableFontSmoothing) Then
        d.elfLogFont.lfQuality = 4
      Else
        d.elfLogFont.lfQuality = 2
      End If

      d.elfLogFont.lfPitchAndFamily = s.elfLogFont.lfPitchAndFamily
      d.elfLogFont.lfFaceName = s.elfLogFont.lfFaceName

    End Sub

    ''' <summary>
    ''' While mnHwnd is IntPtr.Zero, GetWindowDC returns a device context for the whole screen;
    ''' EnumSingleFont hands it back through ReleaseDC with the same handle.
    ''' </summary>
    Private Function GetHdc() As IntPtr
      Dim lHDC As IntPtr
      lHDC = cFontFamily.GetWindowDC(mnHwnd)
      Return lHDC
    End Function

    ''' <summary>
    ''' Orders records by the folder part of sFontFile only, ignoring case, so files in the same
    ''' directory compare equal and keep no defined order among themselves under ArrayList.Sort.
    ''' </summary>
    Class SortFilePathAscendingHelper
      Implements IComparer
      Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(a, cFontFamily)
        Dim cFont2 As cFontFamily = CType(b, cFontFamily)
        ' GetDirectoryName returns Nothing for an empty or root path, and String.Compare places
        ' Nothing before any string.
        Dim s1 As String = Path.GetDirectoryName(cFont1.sFontFile)
        Dim s2 As String = Path.GetDirectoryName(cFont2.sFontFile)
        Dim l1 As Integer = 0
        l1 = String.Compare(s1, s2, True)
        Return l1
      End Function
    End Class

    ''' <summary>
    ''' Compares the whole sFontFile path, not only the folder, ignoring case, and negates the
    ''' result so larger paths sort first.
    ''' </summary>
    Class SortFilePathDecendingHelper
      Implements IComparer
      Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(a, cFontFamily)
        Dim cFont2 As cFontFamily = CType(b, cFontFamily)
        Dim s1 As String = cFont1.sFontFile
        Dim s2 As String = cFont2.sFontFile
        Dim l1 As Integer = 0
        l1 = String.Compare(s1, s2, True)
        Return -l1
      End Function
    End Class

    ''' <summary>
    ''' Orders by file name without its folder, ignoring case; "b.ttf" in one folder comes before
    ''' "C.TTF" in another.
    ''' </summary>
    Class SortFileNameAscendingHelper
      Implements IComparer
      Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(a, cFontFamily)
        Dim cFont2 As cFontFamily = CType(b, cFontFamily)
        Dim s1 As String = Path.GetFileName(cFont1.sFontFile)
        Dim s2 As String = Path.GetFileName(cFont2.sFontFile)
        Dim l1 As Integer = 0
        l1 = String.Compare(s1, s2, True)
        Return l1
      End Function
    End Class

    Class SortFileNameDescendingHelper
      Implements IComparer
      Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(a, cFontFamily)
        Dim cFont2 As cFontFamily = CType(b, cFontFamily)
        Dim s1 As String = Path.GetFileName(cFont1.sFontFile)
        Dim s2 As String = Path.GetFileName(cFont2.sFontFile)
        Dim l1 As Integer = 0
        l1 = String.Compare(s1, s2, True)
        Return -l1
      End Function
    End Class

    ''' <summary>
    ''' Orders by face name ignoring case; the collection's parameterless Sort uses this comparer.
    ''' </summary>
    Class SortFaceNameAscendingHelper
      Implements IComparer
      Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(A, cFontFamily)
        Dim cFont2 As cFontFamily = CType(B, cFontFamily)
        Return String.Compare(cFont1.sFaceName, cFont2.sFaceName, True)
      End Function
    End Class

    Class SortFaceNameDescendingHelper
      Implements IComparer
      Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(A, cFontFamily)
        Dim cFont2 As cFontFamily = CType(B, cFontFamily)
        Return -String.Compare(cFont1.sFaceName, cFont2.sFaceName, True)
      End Function
    End Class

    ''' <summary>
    ''' Orders by full name ignoring case; the descending variant below negates the same comparison.
    ''' </summary>
    Class SortFullNameAscendingHelper
      Implements IComparer
      Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(a, cFontFamily)
        Dim cFont2 As cFontFamily = CType(b, cFontFamily)
        Dim l1 As Integer = 0
        l1 = String.Compare(cFont1.sFullName, cFont2.sFullName, True)
        Return l1
      End Function
    End Class

    Class SortFullNameDescendingHelper
      Implements IComparer
      Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim cFont1 As cFontFamily = CType(a, cFontFamily)
        Dim cFont2 As cFontFamily = CType(b, cFontFamily)
        Dim l1 As Integer = 0
        l1 = String.Compare(cFont1.sFullName, cFont2.sFullName, True)
        Return -l1
      End Function
    End Class


    ''' <summary>
    ''' Factory for the face-name ascending comparer; each call returns a new instance.
    ''' </summary>
    Public Shared Function xSortFaceNameAscending() As System.Collections.IComparer
      Return New SortFaceNameAscendingHelper
    End Function

    Public Shared Function SortFaceNameDescending() As System.Collections.IComparer
      Return New SortFaceNameDescendingHelper
    End Function

    ''' <summary>
    ''' Shares every reference field with the source, including _InstallStatus, so a status change
    ''' made through the copy is visible in the original.
    ''' </summary>
    Public Function Shallowcopy() As Object
      Return Me.MemberwiseClone()
    End Function

    ''' <summary>
    ''' Member-wise copy in which only the install status is rebuilt as a new object; the parsed
    ''' info, string data, manager result, character map array and GdiFont stay shared with the
    ''' source.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
      Dim pFC As cFontFamily = CType(Me.MemberwiseClone, cFontFamily)
      ' Rebuilding from NumericValue gives the clone its own status object, so changing one
      ' record's status does not affect the other.
      pFC._InstallStatus = New FontInstallStatus(_InstallStatus.NumericValue)
      ' These assignments keep the same references MemberwiseClone already copied, so both records
      ' point at the same info objects.
      pFC._ttfInfo = _ttfInfo
      pFC._type1Info = _type1Info
      pFC._FontStringData = _FontStringData
      pFC._FontManagerResult = _FontManagerResult
      Return pFC
    End Function
  End Class


  ''' <summary>
  ''' Typed list of cFontFamily records built on CollectionBase; the Sort overloads work on
  ''' InnerList directly.
  ''' </summary>
  Public Class cFontFamilyCollection : Inherits CollectionBase
    ''' <summary>
    ''' Returns the position of the new item, which is the item count before the call.
    ''' </summary>
    Public Function Add(ByVal pItem As cFontFamily) As Integer
      Dim lIndex As Integer = MyBase.List.Add(pItem)
      Return lIndex
    End Function

    ''' <summary>
    ''' Blanks the slot instead of removing it, so Count and the indexes of all other items stay the
    ''' same; an item that is not found leaves the list unchanged.
    ''' </summary>
    Public Sub Remove(ByVal pItem As cFontFamily)
      Dim lIndex As Integer = IndexOf(pItem)
      If lIndex > -1 Then
        ' IndexOf finds the first matching slot through Equals, so if the same record sits in
        ' several slots only the first is blanked.
        MyBase.List(lIndex) = New cFontFamily
      End If
    End Sub

    Public Function Contains(ByVal pItem As cFontFamily) As Boolean
      Contains = MyBase.List.Contains(pItem)
    End Function

    Public Function IndexOf(ByVal pItem As cFontFamily) As Integer
      IndexOf = MyBase.List.IndexOf(pItem)
    End Function

    Default Public Property Item(ByVal index As Integer) As cFontFamily
      Get
        Return CType(MyBase.List.Item(index), cFontFamily)
      End Get
      Set(ByVal Value As cFontFamily)
        MyBase.List.Item(index) = Value
      End Set
    End Property

    ''' <summary>
    ''' True when any record has the same face name and font file, both compared case-sensitively;
    ''' the loop stops at the first match, and an empty list returns False.
    ''' </summary>
    Public Function FontExists(ByVal pItem As cFontFamily) As Boolean
      Dim Found As Boolean
      Dim pFamily As cFontFamily
      Dim bChecked As Boolean
      For Each pFamily In MyBase.List
        ' Found is overwritten on each pass, so the value returned is the one from the record that
        ' ended the loop.
        Found = (pFamily.sFaceName = pItem.sFaceName) And (pFamily.sFontFile = pItem.sFontFile)
        bChecked = Found
        If bChecked = True Then Exit For
      Next

      Return Found

    End Function

    ''' <summary>
    ''' True when any record's font file equals pPath, ignoring case through ToLower;
    ''' "C:\Fonts\A.TTF" matches "c:\fonts\a.ttf", but differently written forms of the same path do
    ''' not.
    ''' </summary>
    Public Function FontExists(ByVal pPath As String) As Boolean
      Dim bFound As Boolean = False
      Dim pFamily As cFontFamily
      Dim bDone As Boolean
      For Each pFamily In MyBase.List
        bFound = pFamily.sFontFile.ToLower = pPath.ToLower
        bDone = bFound
        If bDone = True Then Exit For
      Next

      Return bFound
    End Function

    ''' <summary>
    ''' Replaces the record at the given position with a blank cFontFamily, as Remove does; pIndex
    ''' must convert to an Integer within range, or CInt or the list indexer throws.
    ''' </summary>
    Public Function ClearEntry(ByVal pIndex As Object) As Boolean
      List.Item(CInt(pIndex)) = New cFontFamily
    End Function
    ''' <summary>
    ''' Default ordering by face name, ascending and ignoring case.
    ''' </summary>
    Public Sub Sort()
      Me.InnerList.Sort(New cFontFamily.SortFaceNameAscendingHelper)
    End Sub

    ''' <summary>
    ''' Sorts the whole list with a caller-supplied comparer, such as the helpers nested in
    ''' cFontFamily; every item must be a cFontFamily for those helpers' casts to succeed.
    ''' </summary>
    Public Sub Sort(ByVal cmp As IComparer)
      Me.InnerList.Sort(cmp)
    End Sub

    ''' <summary>
    ''' Sorts only Count items starting at index, leaving the rest in place; the range must lie
    ''' inside the list.
    ''' </summary>
    Public Sub Sort(ByVal index As Integer, ByVal Count As Integer, ByVal cmp As IComparer)
      Me.InnerList.Sort(index, Count, cmp)
    End Sub

  End Class

  ''' <summary>
  ''' Keeps the font group root folder in sync with the FontGroupFolder setting; InitFontGroup
  ''' should run before pPath is read, or the path stays Nothing.
  ''' </summary>
  Public Class cFontGroup
    Private _Path As String
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Loads the stored path into _Path first; if it is empty or missing on disk,
    ''' CreateDefaultFolder tries to set up and store a default, and on failure _Path keeps the
    ''' invalid value.
    ''' </summary>
    Public Sub InitFontGroup()
      _Path = modGlobals.oGlobal.Settings.GetString(SettingKey.FontGroupFolder)
      If Me.pIsValid = False Then Call CreateDefaultFolder()
    End Sub
    ''' <summary>
    ''' Setting the path also writes it to the settings, so pIsValid, which reads the settings
    ''' rather than _Path, sees the new value at once.
    ''' </summary>
    Public Property pPath() As String
      Get
        Return _Path
      End Get
      Set(ByVal Value As String)
        _Path = CStr(Value)
        modGlobals.oGlobal.Settings.SetValue(SettingKey.FontGroupFolder, Value)
      End Set
    End Property

    ''' <summary>
    ''' Checks the stored setting, not _Path: it is valid only when the setting is non-empty and
    ''' names an existing directory, and any exception while reading makes it invalid.
    ''' </summary>
    Public ReadOnly Property pIsValid() As Boolean
      Get
        Dim bFound As Boolean = False
        Dim bPathExists As Boolean = False
        Dim bOK As Boolean = True
        Dim sPath As String = ""
        Try
          sPath = modGlobals.oGlobal.Settings.GetString(SettingKey.FontGroupFolder)
          If sPath.Length > 0 Then
            bPathExists = Directory.Exists(sPath)
          End If
        Catch ex As Exception
          sPath = ""
          bPathExists = False
        End Try
        ' An empty path never reaches Directory.Exists, so bPathExists stays False and the result
        ' is False.
        bOK = bPathExists And (sPath.Length > 0)
        Return bOK
      End Get
    End Property

    ''' <summary>
    ''' Does nothing when the stored folder is already valid. Otherwise it points the setting at the
    ''' default folder under the user's application data, creating that folder and four category
    ''' subfolders when it does not yet exist.
    ''' </summary>
    Public Sub CreateDefaultFolder()
      If pIsValid = True Then Exit Sub

      Dim sPath As String
      Dim sDefPath As String
      ' Builds <ApplicationData>\<ProductName>\Font Groups; the subfolders below become, for
      ' example, <ApplicationData>\<ProductName>\Font Groups\Serif.
      sDefPath = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), Windows.Forms.Application.ProductName)
      sDefPath = Path.Combine(sDefPath, "Font Groups")
      ' When the default folder already exists, nothing is created and the setting is pointed at it.
      If System.IO.Directory.Exists(sDefPath) = True Then
        pPath = sDefPath
        Exit Sub
      End If
      ' pPath is assigned only after all five directories are created, so a failure partway leaves
      ' the setting unchanged while keeping any folders already made.
      Try
        Directory.CreateDirectory(sDefPath)
        sPath = Path.Combine(sDefPath, "Serif")
        Directory.CreateDirectory(sPath)
        sPath = Path.Combine(sDefPath, "Sans Serif")
        Directory.CreateDirectory(sPath)
        sPath = Path.Combine(sDefPath, "Decorative")
        Directory.CreateDirectory(sPath)
        sPath = Path.Combine(sDefPath, "Dingbats")
        Directory.CreateDirectory(sPath)
        pPath = sDefPath
      Catch ex As Exception
        Dim sMsg As String = sDefPath & vbNewLine & vbNewLine
        sMsg &= "Could not create this folder..." & vbNewLine & vbNewLine
        sMsg &= ex.Message
        MsgBox(sMsg, MsgBoxStyle.Exclamation, modGlobals.oGlobal.appName)
      End Try

    End Sub



  End Class

End Namespace
