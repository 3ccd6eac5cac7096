Option Explicit On
Option Infer Off
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Namespace lorsarex

''' <summary>
''' Values are implicit, starting at 0 in declaration order. Inserting or reordering members changes
''' the number behind each name.
''' </summary>
Public Enum AdminSettingKey
    UserName
    LicenseKey
    UsageCount
    InstallDate
    LastDateUsed
    DaysUsed
End Enum

Public Enum FontInstallTargetOption As Integer
    nSystemFolder = &H0
    nOtherFolder = &H1
    nLeaveInPlace = &H2
End Enum

Public Enum FontUninstallTargetOption As Integer
    nDeleteFonts = &H0
    nCopyFonts = &H1
    nMoveFonts = &H2
    nLeaveInPlace = &H3
    nCopyOnly = &H4
    nMoveOnly = &H5
End Enum

''' <summary>
''' This mirrors the Win32 LOGFONT and is passed to native code, so field order and sizes must not
''' change. CharSet.Auto selects the Unicode form on Windows NT.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
Public Structure LOGFONT
    Public lfHeight As Integer
    Public lfWidth As Integer
    Public lfEscapement As Integer
    Public lfOrientation As Integer
    Public lfWeight As Integer
    Public lfItalic As Byte
    Public lfUnderline As Byte
    Public lfStrikeOut As Byte
    Public lfCharSet As Byte
    Public lfOutPrecision As Byte
    Public lfClipPrecision As Byte
    Public lfQuality As Byte
    Public lfPitchAndFamily As Byte
    ''' <summary>
    ''' 32 is the native face-name buffer. It holds at most 31 characters plus the terminating null,
    ''' and longer names are cut.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public lfFaceName As String
End Structure

<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
Public Structure ENUMLOGFONTEX
    Public elfLogFont As LOGFONT
    ''' <summary>
    ''' These are fixed Char arrays, not strings, so trailing nulls must be trimmed before display.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> Public elfFullName() As Char
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Public elfStyle() As Char
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Public elfScript() As Char
End Structure

<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
Public Structure ENUMLOGFONT
    Public elfLogFont As LOGFONT
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public elfFullName As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public elfStyle As String
End Structure

''' <summary>
''' fsUsb holds 128 Unicode-subset bits in four Integers, and fsCsb holds 64 code-page bits in two.
''' </summary>
Public Structure FONTSIGNATURE
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> Public fsUsb() As Integer
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public fsCsb() As Integer
End Structure

Public Structure NEWTEXTMETRICEX
    Public ntmTm As NEWTEXTMETRIC
    Public ntmSig As FONTSIGNATURE
End Structure

''' <summary>
''' Field order and widths must match the native structure, because it is read from a pointer.
''' </summary>
Public Structure NEWTEXTMETRIC
    Public tmHeight As Integer
    Public tmAscent As Integer
    Public tmDescent As Integer
    Public tmInternalLeading As Integer
    Public tmExternalLeading As Integer
    Public tmAveCharWidth As Integer
    Public tmMaxCharWidth As Integer
    Public tmWeight As Integer
    Public tmOverhang As Integer
    Public tmDigitizedAspectX As Integer
    Public tmDigitizedAspectY As Integer
    Public tmFirstChar As Byte
    Public tmLastChar As Byte
    Public tmDefaultChar As Byte
    Public tmBreakChar As Byte
    Public tmItalic As Byte
    Public tmUnderlined As Byte
    Public tmStruckOut As Byte
    Public tmPitchAndFamily As Byte
    Public tmCharSet As Byte
    Public ntmFlags As Integer
    Public ntmSizeEM As Integer
    Public ntmCellHeight As Integer
    Public ntmAveWidth As Integer
End Structure

Public Enum FontFileFormat
    fmtNone = 0
    fmtTrueType = 1
    fmtOpenType = 2
    fmtTrueTypeCollection = 3
    fmtType1 = 4
End Enum

''' <summary>
''' Values equal the Win32 charset codes, so an lfCharSet byte can be cast to this enum directly.
''' UNICODE (199) is no Win32 code: it stands for the whole Unicode range, the map of code page 9999.
''' </summary>
Public Enum eCharacterSet As Integer
    ANSI_CHARSET = 0 'ANSI character set (not ANSI Macintosh character set)
    DEFAULT_CHARSET = 1 'Default character set The default character set is determined by the system settings.
    SYMBOL_CHARSET = 2 'The Symbol character set
    SHIFTJIS_CHARSET = 128 '(ANSI Japanese Shift-JIS variant)
    HANGEUL_CHARSET = 129 '(std Hangeul variant (Korean))
    GB2312_CHARSET = 134 '(PRC variant, simplified Chinese)
    CHINESEBIG5_CHARSET = 136 '(Taiwan variant Chinese)
    OEM_CHARSET = 255 '(OEM variant - no-ANSI - dep. on OEMcodepage setting)
    JOHAB_CHARSET = 130
    HEBREW_CHARSET = 177
    ARABIC_CHARSET = 178
    GREEK_CHARSET = 161
    TURKISH_CHARSET = 162
    THAI_CHARSET = 222
    EASTEUROPE_CHARSET = 238
    RUSSIAN_CHARSET = 204
    MAC_CHARSET = 77
    BALTIC_CHARSET = 186
    VIETNAMESE_CHARSET = 163
    UNICODE = 199
End Enum

''' <summary>
''' Refresh is 2. An unassigned variable holds 0, which is not a member.
''' </summary>
Public Enum FontReadMode
    Initial = 1
    Refresh
End Enum

''' <summary>
''' Small16 is 0, not 16, so the value cannot be used as a pixel size for small icons.
''' </summary>
Public Enum IconSize As Integer
    Small16 = 0
    Medium32 = 32
    Large48 = 48
End Enum

Public Enum CatalogStyles As Integer
    NoSelection = 0
    OneColumnOneLine = 1
    OneColumnTwoLines = 2
    OneColumnThreeLines = 3
    TwoColumn = 4
    ThreeColumn = 5
    FourColumn = 6
End Enum

''' <summary>
''' Despite Flags, members are consecutive 0 to 4, so treat each value as a single position. For
''' example, TopLeft (1) Or TopRight (2) gives 3, which is BottomLeft.
''' </summary>
<FlagsAttribute()>
Public Enum ImagePosition
    [Center]
    TopLeft
    TopRight
    BottomLeft
    BottomRight
End Enum

Public Enum FadeDirection As Integer
    FadeIn = 0
    FadeOut = 1
End Enum

''' <summary>
''' TopLeft is 1, TopRight is 2, BottomLeft is 4 and BottomRight is 8, so All is 15. For example,
''' TLBR is 9, and AllxBottomRight is 15 - 8 = 7.
''' </summary>
<FlagsAttribute()> Public Enum Corner
    None = 0
    TopLeft
    TopRight
    BottomLeft = 4
    BottomRight = 8
    All = 15
    TLBR = TopLeft Or BottomRight
    TRBL = TopRight Or BottomLeft
    TRBR = TopRight Or BottomRight
    TLBL = TopLeft Or BottomLeft
    TRTL = TopRight Or TopLeft
    BRBL = BottomRight Or BottomLeft
    AllxBottomRight = All - BottomRight
End Enum

''' <summary>
''' The first five values equal FontFileFormat, so a file format read from the font index can be
''' stored as a font type directly. The aliases name the same kinds as the file types that the
''' install lists check.
''' </summary>
Public Enum eFontType As Integer
    Unknown = 0
    TrueType = 1
    OpenType = 2
    TrueTypeCollection = 3
    Type1 = 4
    Raster = 5
    Vector = 6
    PrinterDevice = 7
    TypeKitFont = 8
    WindowsService = 9
    WindowsStoreApp = 10
    WindowsAppLocal = 11
    TrueTypeFont = TrueType
    OpenTypeFont = OpenType
    TrueTypeFontCollection = TrueTypeCollection
    OpenTypeTrueTypeCollection = TrueTypeCollection
    ActiveTypeDescription = Type1
End Enum

''' <summary>
''' Values 0 to 3 are the positions of the font list tabs, so a tab index casts to this enum.
''' </summary>
Public Enum eFontListSelection As Integer
    None = -1
    InstalledFonts = 0
    UninstalledFonts = 1
    FontGroups = 2
    FontSearch = 3
    All = 4
End Enum

''' <summary>
''' Values 0 to 5 are the indexes of the small and large font image lists. TVB_BLANK shows no image.
''' </summary>
Public Enum eFontDocumentIcon As Integer
    TVB_NOICON = -2
    TVB_BLANK = -1
    TVB_QUESTION = 0
    TVB_TRUETYPE = 1
    TVB_TYPE1 = 2
    TVB_OPENTYPEO = 3
    TVB_OPENTYPETT = 4
    TVB_WINDOWS = 5
End Enum

''' <summary>
''' Each value is the code page of the map, and 9999 stands for Unicode.
''' </summary>
Public Enum eCharacterMap As Integer
    eastern_1250 = 1250
    cyrillic_1251 = 1251
    western_1252 = 1252
    greek_1253 = 1253
    turkish_1254 = 1254
    hebrew_1255 = 1255
    arabic_1256 = 1256
    baltic_1257 = 1257
    viet_1258 = 1258
    unicode = 9999
End Enum

Public Enum eOptionsPage As Integer
    General
    FontViewing
    MenuColor
    Fontfiles
    FontCatalogs
    SampleSheets
    SampleParagraphs
    SampleText
End Enum

''' <summary>
''' Stored as tabTextLetterCase: 0 normal, 1 all caps, 2 lower case.
''' </summary>
Public Enum eLetterCase As Integer
    Mixed = 0
    Upper = 1
    Lower = 2
End Enum

Public Enum eRegistrySection As Integer
    Undefined = 0
    LocalMachine = 1
    CurrentUser = 2
End Enum

''' <summary>
''' Stored as SelectionMode: the options dialog writes "0" for Classic and "1" for Checkbox.
''' </summary>
Public Enum eLvSelectionMode As Integer
    Classic = 0
    Checkbox = 1
End Enum

''' <summary>
''' Value 3 is unused.
''' </summary>
Public Enum eKeyboardColorScheme As Integer
    WorkstationBlack = 0
    OfficeBeige = 1
    BlackWhite = 2
    Blue = 4
End Enum

Public Enum eKeyState As Integer
    Normal
    Pressed
End Enum

Public Enum eCopyMoveMode As Integer
    CopyToFolder
    MoveToFolder
    CopyToGroup
    MoveToGroup
End Enum

Public Enum ePrintedOutputType As Integer
    SampleSheet
    Catalog
    FixedCatalog
End Enum

''' <summary>
''' Stored as PrintWhat: the print dialog writes the number, and a missing or non-numeric value
''' reads as Catalog.
''' </summary>
Public Enum ePrintWhat As Integer
    Catalog = 0
    SampleSheet = 1
End Enum

''' <summary>
''' Values 1 to 4 are the values of the icon style list in the options dialog. Undefined (0) lets
''' the platform choose.
''' </summary>
Public Enum eIconStyle As Integer
    Undefined = 0
    XP = 1
    Vista = 2
    Windows78 = 3
    Windows10 = 4
End Enum

''' <summary>
''' Values 1 to 3 are the values of the menu and toolbar style lists in the options dialog.
''' Undefined (0) lets the platform choose.
''' </summary>
Public Enum eToolstripStyle As Integer
    Undefined = 0
    System = 1
    Professional = 2
    Flat = 3
    Office2003 = 4
End Enum

Public Enum eFontFileSource As Integer
    FromFolder
    FromGroups
    FromSearch
End Enum

Public Enum StatusBarState As Integer
    Normal
    ReadingInstalledFonts
    ReadingFontFiles
    BuildingFontCompare
End Enum

Public Enum fmResultCode As Integer
    Success = 0
    NoAction
    UnknownError
    CopyError
    DeleteError
    FontAlreadyInstalled
    FontNotInstalled
    ApiAddFontResourceError
    ApiRemoveFontResourceError
    ApiRegistryError
End Enum

''' <summary>
''' Each value is the sub item (column) index that the font list sorter compares.
''' </summary>
Public Enum eListViewSubItems As Integer
    FontName = 0
    FontFamily
    FontFile
    FontFileSize
    MetricFile
    MetricFileSize
    Vendor
    InstallStatus
End Enum

Public Enum eCatalogRenderEngine As Integer
    Standard
    Simplified
End Enum

Public Enum eCatalogBreakType As Integer
    NoBreak
    BreakOnFontFamily
    BreakOnPath
End Enum

Public Enum eFolderAction As Integer
    NewFolder
    Rename
End Enum

''' <summary>
''' The Win32 map types of MapVirtualKeyEx.
''' </summary>
Public Enum eMapVirtualKeyMapTypes As Integer
    MAPVK_VK_TO_VSC = 0
    MAPVK_VSC_TO_VK = 1
End Enum

''' <summary>
''' The pitch (low bits) and family (high nibble) of a LOGFONT's lfPitchAndFamily.
''' </summary>
Public Enum FontPitchAndFamily As Byte
    DEFAULT_PITCH = 0
    FIXED_PITCH = 1
    VARIABLE_PITCH = 2
    FF_DONTCARE = 0
    FF_ROMAN = &H10
    FF_SWISS = &H20
    FF_MODERN = &H30
    FF_SCRIPT = &H40
    FF_DECORATIVE = &H50
End Enum
End Namespace
