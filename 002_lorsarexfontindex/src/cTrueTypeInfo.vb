' Reads a TrueType, OpenType or TrueType-collection file from disk to classify its format and pull
' out descriptive data: name-table strings, PANOSE bytes, fsSelection style bits, fsType embedding
' flags, vendor code and weight. Setting TrueTypeFile clears all state through ResetVariables and
' then runs VerifyFormat, which fills m_FileSizeBytes, m_FileFormat, m_OutlineType and
' m_ValidFontFile from the file header and table directory. RefreshFontInfoNew relies on those
' fields: it reads the 'head', 'name' and 'OS/2' tables into m_NameRecs, m_Strings and one metrics
' structure chosen by length, recording the choice in mMetricsVersion. The read-only properties
' then answer from these cached arrays and structures. Numbers in the file are big-endian, so
' fields are byte-swapped by ByteSwap and its helpers after each raw FileGet.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices


Public Class cTrueTypeInfo

    ''' <summary>
    ''' Win32 SendMessage import; together with HWND_BROADCAST and WM_FONTCHANGE these are the
    ''' values the platform uses to tell every top-level window that the set of installed fonts has
    ''' changed.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Long, ByVal wMsg As Long, ByVal wParam As Long, ByVal lParam As Long) As Long
    Private Const HWND_BROADCAST As Long = &HFFFF%
    Private Const WM_FONTCHANGE As Long = &H1D

    ''' <summary>
    ''' Field-for-field image of a version 0 OS/2 table so that one FileGet fills it from the file.
    ''' Sixteen Shorts (32 bytes), 10 PANOSE bytes, four Integers (16 bytes), 4 vendor bytes and
    ''' eight Shorts (16 bytes) add up to 78, the Version0 length. Values arrive in file byte order,
    ''' so only fields passed through ToLittleEndianI afterwards hold usable numbers.
    ''' </summary>
    Private Structure WindowsMetricsV0
        Public Version As Short
        Public xAvgCharWidth As Short
        Public usWeightClass As Short
        Public usWidthClass As Short
        Public fsType As Short
        Public ySubscriptXSize As Short
        Public ySubscriptYSize As Short
        Public ySubscriptXOffset As Short
        Public ySubscriptYOffset As Short
        Public ySuperscriptXSize As Short
        Public ySuperscriptYSize As Short
        Public ySuperscriptXOffset As Short
        Public ySuperscriptYOffset As Short
        Public yStrikeoutSize As Short
        Public yStrikeoutPosition As Short
        Public sFamilySize As Short
        <VBFixedArray(9)> Public panose() As Byte
        Public ulUnicodeRange1 As Integer
        Public ulUnicodeRange2 As Integer
        Public ulUnicodeRange3 As Integer
        Public ulUnicodeRange4 As Integer
        '
        <VBFixedArray(3)> Public achVendID() As Byte
        Public fsSelection As Short
        Public usFirstCharIndex As Short
        Public usLastCharIndex As Short
        Public sTypoAscender As Short
        Public sTypoDescender As Short
        Public sTypoLineGap As Short
        Public usWinAscent As Short
        Public usWinDescent As Short
        '
        Public Sub Initialize()
            ' The VBFixedArray attributes fix how many bytes FileGet reads, but the arrays must
            ' exist first. Bounds 9 and 3 give 10 and 4 elements, matching the attributes. Without
            ' this call the arrays stay Nothing and the PANOSE and vendor reads fail.
            ReDim panose(9)
            ReDim achVendID(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Version 1 layout: the 78-byte version 0 fields plus two 4-byte code-page ranges, which gives
    ''' the 86-byte Version1 length.
    ''' </summary>
    Private Structure WindowsMetricsV1
        '
        Public Version As Short
        Public xAvgCharWidth As Short
        Public usWeightClass As Short
        Public usWidthClass As Short
        Public fsType As Short
        Public ySubscriptXSize As Short
        Public ySubscriptYSize As Short
        Public ySubscriptXOffset As Short
        Public ySubscriptYOffset As Short
        Public ySuperscriptXSize As Short
        Public ySuperscriptYSize As Short
        Public ySuperscriptXOffset As Short
        Public ySuperscriptYOffset As Short
        Public yStrikeoutSize As Short
        Public yStrikeoutPosition As Short
        Public sFamilySize As Short
        <VBFixedArray(9)> Public panose() As Byte
        Public ulUnicodeRange1 As Integer
        Public ulUnicodeRange2 As Integer
        Public ulUnicodeRange3 As Integer
        Public ulUnicodeRange4 As Integer
        '
        <VBFixedArray(3)> Public achVendID() As Byte
        Public fsSelection As Short
        Public usFirstCharIndex As Short
        Public usLastCharIndex As Short
        Public sTypoAscender As Short
        Public sTypoDescender As Short
        Public sTypoLineGap As Short
        Public usWinAscent As Short
        Public usWinDescent As Short
        '
        'Version 1 includes "On NT 4.0"
        Public ulCodePageRange1 As Integer
        Public ulCodePageRange2 As Integer
        '
        Public Sub Initialize()
            ReDim panose(9)
            ReDim achVendID(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Layout shared by OS/2 versions 2 to 4: the 86-byte version 1 fields plus five Shorts (10
    ''' bytes), 96 bytes in all. RefreshFontInfoNew picks it purely by table length.
    ''' </summary>
    Private Structure WindowsMetricsV234
        Public Version As Short
        Public xAvgCharWidth As Short
        Public usWeightClass As Short
        Public usWidthClass As Short
        Public fsType As Short
        Public ySubscriptXSize As Short
        Public ySubscriptYSize As Short
        Public ySubscriptXOffset As Short
        Public ySubscriptYOffset As Short
        Public ySuperscriptXSize As Short
        Public ySuperscriptYSize As Short
        Public ySuperscriptXOffset As Short
        Public ySuperscriptYOffset As Short
        Public yStrikeoutSize As Short
        Public yStrikeoutPosition As Short
        Public sFamilySize As Short
        <VBFixedArray(9)> Public panose() As Byte
        Public ulUnicodeRange1 As Integer
        Public ulUnicodeRange2 As Integer
        Public ulUnicodeRange3 As Integer
        Public ulUnicodeRange4 As Integer
        '
        <VBFixedArray(3)> Public achVendID() As Byte
        Public fsSelection As Short
        Public usFirstCharIndex As Short
        Public usLastCharIndex As Short
        Public sTypoAscender As Short
        Public sTypoDescender As Short
        Public sTypoLineGap As Short
        Public usWinAscent As Short
        Public usWinDescent As Short
        '
        'Version 1 includes "On NT 4.0"
        Public ulCodePageRange1 As Integer
        Public ulCodePageRange2 As Integer
        '
        'Version 2 includes these values.
        'they apparently make use of new bits
        'in usLowerPointSize and usUpperPoint
        'introduced in version 1 (but ignored
        'because of "NT 4.0"
        Public sxHeight As Short
        Public sCapHeight As Short
        Public usDefaultChar As Short
        Public usBreakChar As Short
        Public usMaxContent As Short
        '
        Public Sub Initialize()
            ReDim panose(9)
            ReDim achVendID(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Version 5 layout: the 96-byte fields plus two more Shorts, 100 bytes, matching
    ''' ttfMetricsLength.Version5.
    ''' </summary>
    Private Structure WindowsMetricsV5
        Public Version As Short
        Public xAvgCharWidth As Short
        Public usWeightClass As Short
        Public usWidthClass As Short
        Public fsType As Short
        Public ySubscriptXSize As Short
        Public ySubscriptYSize As Short
        Public ySubscriptXOffset As Short
        Public ySubscriptYOffset As Short
        Public ySuperscriptXSize As Short
        Public ySuperscriptYSize As Short
        Public ySuperscriptXOffset As Short
        Public ySuperscriptYOffset As Short
        Public yStrikeoutSize As Short
        Public yStrikeoutPosition As Short
        Public sFamilySize As Short
        <VBFixedArray(9)> Public panose() As Byte
        Public ulUnicodeRange1 As Integer
        Public ulUnicodeRange2 As Integer
        Public ulUnicodeRange3 As Integer
        Public ulUnicodeRange4 As Integer
        '
        <VBFixedArray(3)> Public achVendID() As Byte
        Public fsSelection As Short
        Public usFirstCharIndex As Short
        Public usLastCharIndex As Short
        Public sTypoAscender As Short
        Public sTypoDescender As Short
        Public sTypoLineGap As Short
        Public usWinAscent As Short
        Public usWinDescent As Short
        '
        'Version 1 includes "On NT 4.0"
        Public ulCodePageRange1 As Integer
        Public ulCodePageRange2 As Integer
        '
        'Version 2 includes these values.
        'they apparently make use of new bits
        'in usLowerPointSize and usUpperPoint
        'introduced in version 1 (but ignored
        'because of "NT 4.0"
        Public sxHeight As Short
        Public sCapHeight As Short
        Public usDefaultChar As Short
        Public usBreakChar As Short
        Public usMaxContent As Short
        '
        'Version 5 - Apparently these two new
        'fields were appended to extend the metrics
        'into the "optical size."
        Public usLowerOpticalPointSize As Short
        Public usUpperOpticalPointSize As Short
        '
        Public Sub Initialize()
            ReDim panose(9)
            ReDim achVendID(3)
        End Sub
    End Structure

    ''' <summary>
    ''' OS/2 table byte lengths that RefreshFontInfoNew accepts, each the sum of a structure's
    ''' fields: 78, then 78 + 8 = 86, then 86 + 10 = 96, then 96 + 4 = 100. Version0Short is 78 - 10
    ''' = 68, which leaves out the last five Shorts of the version 0 layout.
    ''' </summary>
    Private Enum ttfMetricsLength
        Version0Short = 68
        Version0 = 78
        Version1 = 86
        Version234 = 96
        Version5 = 100
    End Enum
    ''' <summary>
    ''' Stored in mMetricsVersion to say which metrics structure holds the data. RefreshFontInfoNew
    ''' only assigns Version0, Version1, Version3 and Version5; the 96-byte layout is recorded as
    ''' Version3, and Weight, GetFsSelectionBit and GetEmbeddingBit each switch on exactly those
    ''' four members.
    ''' </summary>
    Private Enum ttfMetricsVersion
        Version0 = 0
        Version1 = 1
        Version2 = 2
        Version3 = 3
        Version4 = 4
        Version5 = 5
    End Enum

    ''' <summary>
    ''' The 12-byte header at the start of an sfnt font (one Integer plus four Shorts).
    ''' RefreshFontInfoNew reads it so that the table directory comes next; only NumberOfTables is
    ''' byte-swapped.
    ''' </summary>
    Private Structure OFFSETTABLE
        Public Version As Integer
        Public NumberOfTables As Short
        Public SearchRange As Short
        Public EntrySelector As Short
        Public RangeShift As Short
    End Structure

    ''' <summary>
    ''' One 12-byte name record of six Shorts. RefreshFontInfoNew reads the records one after
    ''' another straight after the naming-table header and swaps every field before using it.
    ''' </summary>
    Private Structure NAMERECORD
        Public PlatformID As Short
        Public PlatformSpecificEncodingID As Short
        Public LanguageID As Short
        Public NameID As Short
        Public StringLength As Short
        Public StringOffset As Short
    End Structure

    ''' <summary>
    ''' The 6-byte header of the 'name' table. Because the records follow it directly, a FileGet
    ''' with no position after reading this header lands on record 0.
    ''' </summary>
    Private Structure NAMINGTABLE
        Public FormatSelector As Short
        Public NumberOfNameRecords As Short
        Public OffsetToStringStorage As Short
        '
    End Structure

    ''' <summary>
    ''' Header of a font collection: a 4-byte tag, then a version and a font count, 12 bytes in all.
    ''' VBFixedString(4) makes FileGet read exactly four bytes into the tag, which VerifyFormat
    ''' compares with "ttcf".
    ''' </summary>
    Private Structure TTC_HEADER
        <VBFixedString(4)> Public TTCTag As String
        Public Version As Integer
        Public numFonts As Integer
    End Structure

    Private Structure NAMINGTABLE_OLD
        Public FormatSelector As Integer
        Public NameRecords As Integer
        Public offsStrings As Integer
    End Structure

    Private Structure xxNAMERECORD_OLD
        Public PlatformID As Integer
        Public PlatformSpecific As Integer
        Public LanguageID As Integer
        Public NameID As Integer
        Public StringLength As Integer
        Public StringOffset As Integer
    End Structure

    ''' <summary>
    ''' One 16-byte table-directory entry. RefreshFontInfoNew reads the whole directory into an
    ''' array of these in one call. Offset is swapped each time it is used; Length is swapped in the
    ''' 'head' search loop.
    ''' </summary>
    Private Structure TABLEDIRECTORY
        <VBFixedString(4)> Public Tag As String
        Public Checksum As Integer
        Public Offset As Integer
        Public Length As Integer
    End Structure
    ''' <summary>
    ''' Fixed layout of the 'head' table, read whole so that MagicNumber sits at its correct byte
    ''' offset. The two Doubles serve as 8-byte placeholders for the date fields.
    ''' </summary>
    Private Structure FONTHEADER
        Public TableVersionNumber As Integer
        Public FontRevision As Integer    'Set by font manufacturer.
        Public CheckSumAdjustment As Integer
        Public MagicNumber As Integer    'Set to &h5F0F3CF5.
        Public flags As Short
        Public UnitsPerEm As Short
        Public Created As Double
        Public Modified As Double
        Public xMin As Short
        Public yMin As Short
        Public xMax As Short
        Public yMax As Short
        Public MacStyle As Short
        Public LowestRecPPEM As Short
        Public FontDirectionHint As Short
        Public IndexToLocFormat As Short
        Public GlyphDataFormat As Short
    End Structure
    ''' <summary>
    ''' Name IDs that GetFontInfo searches for in m_NameRecs. RefreshFontInfoNew decodes strings
    ''' only for IDs below 20, so every member here is within that range.
    ''' </summary>
    Private Enum NameID As Short
        gfiCopyrightNotice = 0
        gfiFontFamilyName = 1
        gfiFontSubfamilyName = 2
        gfiUniqueFontIdentifier = 3
        gfiFullFontName = 4
        gfiVersionString = 5
        gfiPostscriptName = 6
        gfiTrademark = 7
        gfiVendor = 8
        gfiAuthor = 9
        gfiDescription = 10
        gfiVendorURL = 11
        gfiAuthorURL = 12
        gfiLicense = 13
        gfiLicenseURL = 14
        gfiSampleText = 19
    End Enum
    ''' <summary>
    ''' Platform IDs of name records. Only Windows (3) is tested: it forces UTF-16 decoding in
    ''' RefreshFontInfoNew and is preferred in GetFontInfo's first search.
    ''' </summary>
    Private Enum ePlatform
        Unicode = 0
        Macintosh = 1
        ISO = 2
        Windows = 3
        Custom = 4
    End Enum
    ''' <summary>
    ''' Index of each byte inside the 10-byte panose array. Counting up from FamilyType = 0 gives
    ''' XHeight = 9, the last element.
    ''' </summary>
    Private Enum PanoseBit As Integer
        FamilyType = 0
        SerifStyle
        Weight
        Proportion
        Contrast
        StrokeVariation
        ArmStyle
        Letterform
        Midline
        XHeight
    End Enum
    ''' <summary>
    ''' Bit numbers within fsSelection, passed straight to BitValueI. For example, bitBold = 5 tests
    ''' mask 2^5 = 32, so an fsSelection of 33 reads as both bold and italic.
    ''' </summary>
    Private Enum WindowsMetricsSelectionBit As Integer
        bitItalic  '//0   Italic.                     //* 1 */
        bitUnderscore  '  //1   Underscore.             //* 2 */
        bitNegative  '    //2   Negative.               //* 4 */
        bitOutlined  '    //3   Outlined.               //* 8 */
        bitStrikeout  '   //4   Strikeout.              //* 16 */
        bitBold  '        //5   Bold.                   //* 32 */
        bitRegular  '     //6   Regular.                //* 64 */
    End Enum

    ''' <summary>
    ''' Bit numbers within fsType, used by GetEmbeddingValue through GetEmbeddingBit. Only bits 1 to
    ''' 3 are tested; a value with none of them set counts as Installable.
    ''' </summary>
    Private Enum WindowsMetricsEmbeddingBit As Integer
        bitInstallable '// = 0  //    Bit Installable embedding. We could use 0x0(zero) but not very readable.
        bitRestricted  ' = 1  //1    Bit Restricted License embedding.
        bitPrintPreview  ' = 2  //2    Bit Preview & Print embedding.
        bitEditable  ' = 3  //3    Bit Editable embedding.
    End Enum

    ''' <summary>
    ''' The same 16-byte shape as TABLEDIRECTORY. VerifyFormat reads one at a time, only to gather
    ''' the tags.
    ''' </summary>
    Private Structure TableDirectoryEntry
        <VBFixedString(4)> Public Tag As String
        Public Checksum As Integer
        Public Offset As Integer
        Public Length As Integer
    End Structure

    ''' <summary>
    ''' The 12-byte sfnt header with its 4-byte version split into two Shorts. VerifyFormat checks
    ''' only sfntVersionA after SwapInteger: file bytes 00 01 are read as 256 and swapped to 1.
    ''' </summary>
    Private Structure OFFSETTABLE_OLD
        Public sfntVersionA As Short
        Public sfntVersionB As Short
        Public numTables As Short
        Public SearchRange As Short
        Public EntrySelector As Short
        Public RangeShift As Short
    End Structure
    Private Structure TableEntry
        Public sName As String
        Public sDescription As String
    End Structure

    ''' <summary>
    ''' Only stored and returned through Broadcast; ResetVariables sets it back to False.
    ''' </summary>
    Private m_Broadcast As Boolean = False
    Private m_FileNameTTF As String = ""
    Private m_FaceName As String = ""
    ''' <summary>
    ''' System default locale ID. GetFontInfo's first search takes Windows-platform names whose
    ''' language equals this or 1033.
    ''' </summary>
    Private m_LocaleID As Integer = 0
    Private m_WasInstalled As Boolean = False
    ''' <summary>
    ''' Starts as IsValid and is lowered by the checks in VerifyFormat and RefreshFontInfoNew.
    ''' RefreshFontInfoNew parses the name and OS/2 tables only while it still reads IsValid.
    ''' </summary>
    Private m_ValidFontFile As eFontValid = eFontValid.IsValid
    ''' <summary>
    ''' Parallel to m_Strings: the string for record h is m_Strings(h). Nothing until the 'name'
    ''' table has been parsed, which GetFontInfo treats as "no names".
    ''' </summary>
    Private m_NameRecs() As NAMERECORD
    ''' <summary>
    ''' Each PANOSE wrapper starts at PAN_ANY. RefreshFontInfoNew overwrites NumericValue in place,
    ''' while ResetVariables swaps in new objects.
    ''' </summary>
    Private m_PanoseFamily As New PanoseFamilyType(PanoseFamilyType.ePanoseFamily.PAN_ANY)
    Private m_PanoseSerif As New PanoseSerif(PanoseSerif.ePanoseSerif.PAN_ANY)
    Private m_PanoseWeight As New PanoseWeight(PanoseWeight.ePanoseWeight.PAN_ANY)
    Private m_PanoseProportion As New PanoseProportion(PanoseProportion.ePanoseProportion.PAN_ANY)
    Private m_PanoseContrast As New PanoseContrast(PanoseContrast.ePanoseContrast.PAN_ANY)
    Private m_PanoseStroke As New PanoseStroke(PanoseStroke.ePanoseStroke.PAN_ANY)
    Private m_PanoseArmStyle As New PanoseArmStyle(PanoseArmStyle.ePanoseArmStyle.PAN_ANY)
    Private m_PanoseLetterForm As New PanoseLetterForm(PanoseLetterForm.ePanoseLetterForm.PAN_ANY)
    Private m_PanoseMidline As New PanoseMidline(PanoseMidline.ePanoseMidline.PAN_ANY)
    Private m_PanoseXHeight As New PanoseXheight(PanoseXheight.ePanoseXheight.PAN_ANY)
    ''' <summary>
    ''' Stays Editable until an OS/2 table is parsed and GetEmbeddingValue replaces the value.
    ''' </summary>
    Private m_Embedding As New EmbeddingType(EmbeddingType.enEmbedding.Editable)
    Private m_OutlineType As eFontOutlineType = eFontOutlineType.TrueType
    ''' <summary>
    ''' Only the structure matching mMetricsVersion is filled. The other three keep their defaults,
    ''' with Nothing arrays until Initialize runs.
    ''' </summary>
    Private m_Metrics0 As WindowsMetricsV0                    'Win 3.1, Win2000+
    Private m_Metrics1 As WindowsMetricsV1                    'NT 4.0
    Private m_Metrics234 As WindowsMetricsV234
    Private m_Metrics5 As WindowsMetricsV5
    Private mMetricsVersion As ttfMetricsVersion
    ''' <summary>
    ''' A slot stays Nothing when its record was skipped (ID 20 or more, zero length, or filtered
    ''' out by pOnlyEssentials). It is "" when the bytes could not be read.
    ''' </summary>
    Private m_Strings() As String
    ''' <summary>
    ''' Set by VerifyFormat. RefreshFontInfoNew reads it to decide whether the offset table sits at
    ''' the start of the file or behind a collection header.
    ''' </summary>
    Private m_FileFormat As FontFileFormat
    Private m_Tables() As String
    Private m_TableCount As Integer
    Private m_VendorCode As String = Nothing
    Private m_VendorCodeString As String = Nothing
    ''' <summary>
    ''' Set by VerifyFormat from FileInfo.Length. RefreshFontInfoNew needs it to cut name-string
    ''' reads short at the end of the file.
    ''' </summary>
    Private m_FileSizeBytes As Long = 0
    ''' <summary>
    ''' Class-level header filled by VerifyFormat. The two Refresh methods each declare a local OT
    ''' of type OFFSETTABLE that hides this field inside them.
    ''' </summary>
    Private OT As OFFSETTABLE_OLD  'Used to verify file.
    ''' <summary>
    ''' Turns the four-character OS/2 vendor code into a display string for pVendorCodeString.
    ''' </summary>
    Private _VendorList As New cVendorList
    '
    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
    '
    Public Sub New()
        ' The constructor sets only these fields directly; every other field relies on its
        ' declaration initializer until a TrueTypeFile assignment runs ResetVariables.
        m_Broadcast = False
        m_LocaleID = GetSystemDefaultLCID()
        m_FileFormat = FontFileFormat.fmtNone
        m_ValidFontFile = eFontValid.IsValid
    End Sub
    ''' <summary>
    ''' Reads the collection header of m_FileNameTTF and byte-swaps the font count into a local. No
    ''' file-open or read error is caught here, so any such error reaches the caller; otherwise the
    ''' result is True.
    ''' </summary>
    Public Function RefreshFontInfoTTC() As Boolean

        Dim TempDirEntry As New TableDirectoryEntry
        Dim TempTTCHeader As New TTC_HEADER
        Dim nFonts As Integer = 0
        Dim OT As New OFFSETTABLE()        'Offset table.
        Dim OldDir() As TABLEDIRECTORY = Nothing
        Dim j As Integer

        ' FreeFile supplies an unused file number. The file is opened read-only and shared and is
        ' closed as soon as the header has been read.
        j = FreeFile()
        FileOpen(j, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' A record number of -1 means "current position", which for a freshly opened file is the
        ' first byte.
        FileGet(j, TempTTCHeader, -1)
        FileClose(j)

        nFonts = ToLittleEndianI(TempTTCHeader.numFonts)

        Return True

    End Function
    ''' <summary>
    ''' Main parse: checks the 'head' magic number, decodes name-record strings and reads the OS/2
    ''' metrics, filling the cached arrays, metrics structures, PANOSE wrappers, embedding value and
    ''' vendor code. When pOnlyEssentials is True, only family, subfamily, unique identifier, full
    ''' name, PostScript name and vendor strings are decoded. It depends on VerifyFormat having set
    ''' m_FileFormat and m_FileSizeBytes. The file-exists, zero-size and open-failure checks return
    ''' False; otherwise it returns True unless an exception escapes, and the outcome of the checks
    ''' is left in m_ValidFontFile.
    ''' </summary>
    Public Function RefreshFontInfoNew(ByVal pOnlyEssentials As Boolean) As Boolean
        Dim OT As New OFFSETTABLE()        'Offset table.
        Dim FH As New FONTHEADER()         'Font header.
        Dim NT As New NAMINGTABLE()        'Naming table.
        Dim TempName As String = ""        'Store each name while we work
        Dim TempTable() As TABLEDIRECTORY  'Table directory
        Dim TempDir As TABLEDIRECTORY      'One tdEntry entry.
        Dim h As Integer, i As Integer, c As Integer       'Counters.
        Dim DirOffset As Integer
        Dim NameOffsetInBytes As Integer
        Dim TempBytes() As Byte
        Dim s As String
        Dim Tag As String
        Dim CountSS As Integer = 0
        Dim DoThis As Boolean = False
        Dim UTF8 As Boolean = True
        '
        Dim IsUTF8 As Boolean = False
        Dim HasZeroBytes As Boolean = False
        '
        m_VendorCode = ""
        m_VendorCodeString = ""
        Try
            If Not (System.IO.File.Exists(m_FileNameTTF)) Then
                m_ValidFontFile = eFontValid.BadFontData
                m_FileFormat = FontFileFormat.fmtNone
                Return False
            End If
            If (FileLen(m_FileNameTTF) = 0) Then
                m_ValidFontFile = eFontValid.FileSizeIsZero
                m_FileFormat = FontFileFormat.fmtNone
                Return False
            End If
            ' An exception while opening is reported as AccessDenied, which is kept apart from the
            ' missing-file and zero-size cases above.
            Try
                c = FreeFile()
                FileOpen(c, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Catch ex As Exception
                m_ValidFontFile = eFontValid.AccessDenied
                Return False
            End Try
            '
            ' A collection's 12-byte header is followed by the offset of each font; the first font's
            ' offset table is read there.
            If m_FileFormat = FontFileFormat.fmtTrueTypeCollection Then
                ' FileGet positions are 1-based, so position 13 is byte offset 12, where the first
                ' font's offset is stored. Adding 1 turns the swapped zero-based offset into a
                ' FileGet position: an offset of 12 is read from position 13.
                FileGet(c, DirOffset, 13)
                FileGet(c, OT, ToLittleEndianL(DirOffset) + 1)
            Else
                ' With no position given, this reads at the current position, the start of the
                ' just-opened file.
                FileGet(c, OT)
            End If
            ' Only the table count is swapped because it is the only field of this header used
            ' afterwards. Bytes 00 0A arrive as &H0A00 and become 10.
            OT.NumberOfTables = ToLittleEndianI(OT.NumberOfTables)
            ' The directory follows the 12-byte header directly, so one FileGet with no position
            ' fills every entry. A count of 0 gives an empty array and both loops are skipped.
            ReDim TempTable(OT.NumberOfTables - 1)
            FileGet(c, TempTable)
            ' First pass: find 'head' and check its magic number before trusting anything else.
            ' The loop ends at 'head', so Length is swapped only for that entry and the ones
            ' before it.
            For i = 0 To OT.NumberOfTables - 1
                TempTable(i).Length = ToLittleEndianL(TempTable(i).Length)
                If TempTable(i).Tag.ToLower = "head" Then
                    DirOffset = ToLittleEndianL(TempTable(i).Offset)  'We don't want to recalculate this
                    Try
                        ' Positions are 1-based, so the swapped zero-based table offset is read at
                        ' DirOffset + 1.
                        FileGet(c, FH, DirOffset + 1)
                    Catch ex As Exception
                        m_ValidFontFile = eFontValid.BadFontData
                        Exit For
                    End Try
                    ' 1594834165 is the decimal form of the &h5F0F3CF5 noted on MagicNumber. A
                    ' mismatch marks the file BadFontData, so the second pass is skipped. A file
                    ' with no 'head' entry stays IsValid here.
                    If 1594834165 <> ToLittleEndianL(FH.MagicNumber) Then
                        m_ValidFontFile = eFontValid.BadFontData
                    End If
                    Exit For
                End If
            Next i
            If m_ValidFontFile = eFontValid.IsValid Then
                For i = 0 To OT.NumberOfTables - 1
                    ' Upper-casing lets "name" match "NAME" and leaves "OS/2" unchanged.
                    Tag = TempTable(i).Tag.ToUpper
                    Select Case Tag
                        Case "NAME"
                            ' DirOffset now holds the 'name' table offset and is reused below to
                            ' locate the string storage.
                            DirOffset = ToLittleEndianL(TempTable(i).Offset)
                            FileGet(c, NT, DirOffset + 1)      'Read in the table
                            NT.NumberOfNameRecords = ToLittleEndianI(NT.NumberOfNameRecords)
                            NT.OffsetToStringStorage = ToLittleEndianI(NT.OffsetToStringStorage)
                            ' The records follow the 6-byte header, so each FileGet with no
                            ' position moves on to the next 12-byte record. Every field is swapped
                            ' so later comparisons against NameID and ePlatform values work.
                            ReDim m_NameRecs(NT.NumberOfNameRecords - 1)
                            CountSS = UBound(m_NameRecs)
                            For h = 0 To CountSS
                                FileGet(c, m_NameRecs(h))
                                m_NameRecs(h).PlatformID = ToLittleEndianI(m_NameRecs(h).PlatformID)
                                m_NameRecs(h).PlatformSpecificEncodingID = ToLittleEndianI(m_NameRecs(h).PlatformSpecificEncodingID)
                                m_NameRecs(h).LanguageID = ToLittleEndianI(m_NameRecs(h).LanguageID)
                                m_NameRecs(h).NameID = ToLittleEndianI(m_NameRecs(h).NameID)
                                m_NameRecs(h).StringLength = ToLittleEndianI(m_NameRecs(h).StringLength)
                                m_NameRecs(h).StringOffset = ToLittleEndianI(m_NameRecs(h).StringOffset)
                            Next
                            ' Sized to the same upper bound as m_NameRecs so that index h pairs a
                            ' record with its string.
                            ReDim m_Strings(UBound(m_NameRecs))
                            CountSS = UBound(m_NameRecs)
                            For h = 0 To CountSS
                                ' This guard cannot trigger while CountSS equals
                                ' UBound(m_NameRecs); it only protects the indexing.
                                If h > UBound(m_NameRecs) Then Exit For
                                If pOnlyEssentials Then
                                    DoThis = (m_NameRecs(h).NameID = NameID.gfiFontFamilyName Or m_NameRecs(h).NameID = NameID.gfiFullFontName _
                                    Or m_NameRecs(h).NameID = NameID.gfiVendor Or m_NameRecs(h).NameID = NameID.gfiFontSubfamilyName _
                                    Or m_NameRecs(h).NameID = NameID.gfiPostscriptName Or m_NameRecs(h).NameID = NameID.gfiUniqueFontIdentifier)
                                Else
                                    DoThis = True
                                End If
                                If DoThis Then
                                    ' IDs of 20 and above and zero-length strings are skipped, so
                                    ' their m_Strings slot stays Nothing.
                                    If m_NameRecs(h).NameID < 20 Then
                                        If m_NameRecs(h).StringLength > 0 Then
                                            ' Zero-based position of the string: table offset +
                                            ' storage offset + record offset. For example, a table
                                            ' at 1000, storage at 66 and a record offset of 10
                                            ' give 1076, read at FileGet position 1077.
                                            NameOffsetInBytes = DirOffset + NT.OffsetToStringStorage + m_NameRecs(h).StringOffset
                                            ReDim TempBytes(m_NameRecs(h).StringLength - 1)
                                            ' When the string would run past the end of the file,
                                            ' the buffer is cut to the bytes that remain. With a
                                            ' file size of 1080, an offset of 1076 and a length of
                                            ' 10: 1076 + 1 + 10 = 1087 > 1080, so ReDim uses bound
                                            ' 1080 - 1077 = 3, giving 4 bytes (offsets 1076 to
                                            ' 1079).
                                            If (NameOffsetInBytes + 1 + TempBytes.Length) > m_FileSizeBytes Then
                                                Try
                                                    ReDim TempBytes(m_FileSizeBytes - (NameOffsetInBytes + 1))
                                                    FileGet(c, TempBytes, NameOffsetInBytes + 1)
                                                    ' UTF8 here only records that the read succeeded; a
                                                    ' False value skips decoding below.
                                                    UTF8 = True
                                                Catch ex As Exception
                                                    UTF8 = False
                                                End Try
                                            Else
                                                Try
                                                    FileGet(c, TempBytes, NameOffsetInBytes + 1)
                                                    UTF8 = True
                                                Catch ex As Exception
                                                    UTF8 = False
                                                End Try
                                            End If
                                            ' Reset to "" so that a failed read leaves an empty
                                            ' string rather than Nothing. GetFontInfo counts any
                                            ' non-Nothing entry as present, so an empty string can
                                            ' still stop its searches.
                                            m_Strings(h) = ""
                                            ' Windows-platform names are big-endian UTF-16. Other
                                            ' bytes that are valid UTF-8 and hold no zero byte are
                                            ' decoded as UTF-8; anything else is taken as
                                            ' big-endian UTF-16. Example: 00 41 holds a zero byte
                                            ' and decodes to "A" as UTF-16, while 41 42 decodes to
                                            ' "AB" as UTF-8.
                                            If UTF8 Then
                                                IsUTF8 = Unicode.cUtf8Checker.IsUtf8(TempBytes, TempBytes.Length)
                                                HasZeroBytes = Unicode.cUtf8Checker.HasZeroBytes(TempBytes, TempBytes.Length)
                                                Dim reader As System.Text.Encoding
                                                If IsUTF8 And (HasZeroBytes = False) And m_NameRecs(h).PlatformID <> ePlatform.Windows Then
                                                    reader = System.Text.Encoding.UTF8
                                                Else
                                                    reader = System.Text.Encoding.BigEndianUnicode
                                                End If
                                                s = reader.GetString(TempBytes)
                                                m_Strings(h) = s
                                            End If
                                        End If
                                    End If
                                End If
                            Next h
                        Case "OS/2"
                            ' The OS/2 table's offset, converted once and reused by whichever
                            ' layout is read below.
                            DirOffset = ToLittleEndianL(TempTable(i).Offset)  'We don't want to recalculate this
                            Try
                                ' The OS/2 layout is chosen from the table length alone; the
                                ' Version field is not consulted. A short 68-byte version 0 table
                                ' is read as Version0; the fields used lie within it. A length
                                ' not in ttfMetricsLength marks the file BadFontData and ends the
                                ' loop.
                                Select Case TempTable(i).Length
                                    Case ttfMetricsLength.Version0, ttfMetricsLength.Version0Short
                                        ' Win3.1, Win9.x, (zero), No subscripting
                                        m_Metrics0.Initialize()
                                        ' Initialize must run first so the fixed arrays exist;
                                        ' FileGet then fills the whole structure from the 1-based
                                        ' position DirOffset + 1.
                                        FileGet(c, m_Metrics0, DirOffset + 1)
                                        ' Only fsSelection and fsType are swapped here because the
                                        ' style and embedding bit tests read them directly.
                                        ' usWeightClass is left in file order and swapped inside
                                        ' the Weight property.
                                        m_Metrics0.fsSelection = ToLittleEndianI(m_Metrics0.fsSelection)
                                        m_Metrics0.fsType = ToLittleEndianI(m_Metrics0.fsType)
                                        mMetricsVersion = ttfMetricsVersion.Version0
                                        ' Each PANOSE byte is copied by its PanoseBit index into
                                        ' the matching wrapper. For example, panose(2) becomes the
                                        ' weight value.
                                        m_PanoseFamily.NumericValue = CType(m_Metrics0.panose(PanoseBit.FamilyType), PanoseFamilyType.ePanoseFamily)
                                        m_PanoseSerif.NumericValue = CType(m_Metrics0.panose(PanoseBit.SerifStyle), PanoseSerif.ePanoseSerif)
                                        m_PanoseWeight.NumericValue = CType(m_Metrics0.panose(PanoseBit.Weight), PanoseWeight.ePanoseWeight)
                                        m_PanoseProportion.NumericValue = CType(m_Metrics0.panose(PanoseBit.Proportion), PanoseProportion.ePanoseProportion)
                                        m_PanoseContrast.NumericValue = CType(m_Metrics0.panose(PanoseBit.Contrast), PanoseContrast.ePanoseContrast)
                                        m_PanoseStroke.NumericValue = CType(m_Metrics0.panose(PanoseBit.StrokeVariation), PanoseStroke.ePanoseStroke)
                                        m_PanoseArmStyle.NumericValue = CType(m_Metrics0.panose(PanoseBit.ArmStyle), PanoseArmStyle.ePanoseArmStyle)
                                        m_PanoseLetterForm.NumericValue = CType(m_Metrics0.panose(PanoseBit.Letterform), PanoseLetterForm.ePanoseLetterForm)
                                        m_PanoseMidline.NumericValue = CType(m_Metrics0.panose(PanoseBit.Midline), PanoseMidline.ePanoseMidline)
                                        m_PanoseXHeight.NumericValue = CType(m_Metrics0.panose(PanoseBit.XHeight), PanoseXheight.ePanoseXheight)
                                        ' The four vendor ID bytes become the code that
                                        ' pVendorCodeString looks up in _VendorList.
                                        m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics0.achVendID)
                                        '
                                    Case ttfMetricsLength.Version1
                                        'Introduced NT4.0.
                                        m_Metrics1.Initialize()
                                        ' Same steps as the version 0 branch, applied to the
                                        ' 86-byte layout.
                                        FileGet(c, m_Metrics1, DirOffset + 1)
                                        m_Metrics1.fsSelection = ToLittleEndianI(m_Metrics1.fsSelection)
                                        m_Metrics1.fsType = ToLittleEndianI(m_Metrics1.fsType)
                                        mMetricsVersion = ttfMetricsVersion.Version1
                                        m_PanoseFamily.NumericValue = CType(m_Metrics1.panose(PanoseBit.FamilyType), PanoseFamilyType.ePanoseFamily)
                                        m_PanoseSerif.NumericValue = CType(m_Metrics1.panose(PanoseBit.SerifStyle), PanoseSerif.ePanoseSerif)
                                        m_PanoseWeight.NumericValue = CType(m_Metrics1.panose(PanoseBit.Weight), PanoseWeight.ePanoseWeight)
                                        m_PanoseProportion.NumericValue = CType(m_Metrics1.panose(PanoseBit.Proportion), PanoseProportion.ePanoseProportion)
                                        m_PanoseContrast.NumericValue = CType(m_Metrics1.panose(PanoseBit.Contrast), PanoseContrast.ePanoseContrast)
                                        m_PanoseStroke.NumericValue = CType(m_Metrics1.panose(PanoseBit.StrokeVariation), PanoseStroke.ePanoseStroke)
                                        m_PanoseArmStyle.NumericValue = CType(m_Metrics1.panose(PanoseBit.ArmStyle), PanoseArmStyle.ePanoseArmStyle)
                                        m_PanoseLetterForm.NumericValue = CType(m_Metrics1.panose(PanoseBit.Letterform), PanoseLetterForm.ePanoseLetterForm)
                                        m_PanoseMidline.NumericValue = CType(m_Metrics1.panose(PanoseBit.Midline), PanoseMidline.ePanoseMidline)
                                        m_PanoseXHeight.NumericValue = CType(m_Metrics1.panose(PanoseBit.XHeight), PanoseXheight.ePanoseXheight)
                                        m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics1.achVendID)
                                        '
                                    Case ttfMetricsLength.Version234
                                        'WEIGHT values
                                        ' Value Name
                                        ' 100 Thin
                                        ' 200 Extra-light (Ultra-light)
                                        ' 300 Light
                                        ' 400 Normal (Regular)
                                        ' 500 Medium
                                        ' 600 Semi-bold (Demi-bold)
                                        ' 700 Bold
                                        ' 800 Extra-bold (Ultra-bold)
                                        ' 900 Black (Heavy)
                                        m_Metrics234.Initialize()
                                        ' The 96-byte layout is filled the same way as the smaller
                                        ' ones.
                                        FileGet(c, m_Metrics234, DirOffset + 1)
                                        m_Metrics234.fsSelection = ToLittleEndianI(m_Metrics234.fsSelection)
                                        m_Metrics234.fsType = ToLittleEndianI(m_Metrics234.fsType)
                                        ' All of versions 2 to 4 are recorded as Version3. Weight,
                                        ' GetFsSelectionBit and GetEmbeddingBit read m_Metrics234
                                        ' only under Version3.
                                        mMetricsVersion = ttfMetricsVersion.Version3
                                        m_PanoseFamily.NumericValue = CType(m_Metrics234.panose(PanoseBit.FamilyType), PanoseFamilyType.ePanoseFamily)
                                        m_PanoseSerif.NumericValue = CType(m_Metrics234.panose(PanoseBit.SerifStyle), PanoseSerif.ePanoseSerif)
                                        m_PanoseWeight.NumericValue = CType(m_Metrics234.panose(PanoseBit.Weight), PanoseWeight.ePanoseWeight)
                                        m_PanoseProportion.NumericValue = CType(m_Metrics234.panose(PanoseBit.Proportion), PanoseProportion.ePanoseProportion)
                                        m_PanoseContrast.NumericValue = CType(m_Metrics234.panose(PanoseBit.Contrast), PanoseContrast.ePanoseContrast)
                                        m_PanoseStroke.NumericValue = CType(m_Metrics234.panose(PanoseBit.StrokeVariation), PanoseStroke.ePanoseStroke)
                                        m_PanoseArmStyle.NumericValue = CType(m_Metrics234.panose(PanoseBit.ArmStyle), PanoseArmStyle.ePanoseArmStyle)
                                        m_PanoseLetterForm.NumericValue = CType(m_Metrics234.panose(PanoseBit.Letterform), PanoseLetterForm.ePanoseLetterForm)
                                        m_PanoseMidline.NumericValue = CType(m_Metrics234.panose(PanoseBit.Midline), PanoseMidline.ePanoseMidline)
                                        m_PanoseXHeight.NumericValue = CType(m_Metrics234.panose(PanoseBit.XHeight), PanoseXheight.ePanoseXheight)
                                        '
                                        m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics234.achVendID)
                                    Case ttfMetricsLength.Version5
                                        m_Metrics5.Initialize()
                                        ' Same steps for the 100-byte version 5 layout.
                                        FileGet(c, m_Metrics5, DirOffset + 1)
                                        m_Metrics5.fsSelection = ToLittleEndianI(m_Metrics5.fsSelection)
                                        m_Metrics5.fsType = ToLittleEndianI(m_Metrics5.fsType)
                                        mMetricsVersion = ttfMetricsVersion.Version5
                                        m_PanoseFamily.NumericValue = CType(m_Metrics5.panose(PanoseBit.FamilyType), PanoseFamilyType.ePanoseFamily)
                                        m_PanoseSerif.NumericValue = CType(m_Metrics5.panose(PanoseBit.SerifStyle), PanoseSerif.ePanoseSerif)
                                        m_PanoseWeight.NumericValue = CType(m_Metrics5.panose(PanoseBit.Weight), PanoseWeight.ePanoseWeight)
                                        m_PanoseProportion.NumericValue = CType(m_Metrics5.panose(PanoseBit.Proportion), PanoseProportion.ePanoseProportion)
                                        m_PanoseContrast.NumericValue = CType(m_Metrics5.panose(PanoseBit.Contrast), PanoseContrast.ePanoseContrast)
                                        m_PanoseStroke.NumericValue = CType(m_Metrics5.panose(PanoseBit.StrokeVariation), PanoseStroke.ePanoseStroke)
                                        m_PanoseArmStyle.NumericValue = CType(m_Metrics5.panose(PanoseBit.ArmStyle), PanoseArmStyle.ePanoseArmStyle)
                                        m_PanoseLetterForm.NumericValue = CType(m_Metrics5.panose(PanoseBit.Letterform), PanoseLetterForm.ePanoseLetterForm)
                                        m_PanoseMidline.NumericValue = CType(m_Metrics5.panose(PanoseBit.Midline), PanoseMidline.ePanoseMidline)
                                        m_PanoseXHeight.NumericValue = CType(m_Metrics5.panose(PanoseBit.XHeight), PanoseXheight.ePanoseXheight)
                                        '
                                        m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics5.achVendID)
                                    ' An unlisted length ends the table loop. Any 'name' table met
                                    ' earlier has already been decoded, but the file is left
                                    ' marked BadFontData.
                                    Case Else
                                        m_ValidFontFile = eFontValid.BadFontData
                                        Exit For
                                End Select
                                ' Must come after mMetricsVersion is set, because GetEmbeddingBit
                                ' picks the structure to read from that value. The Case Else path
                                ' exits the loop before reaching this.
                                m_Embedding.NumericValue = GetEmbeddingValue()
                            Catch ex As Exception
                                ' An OS/2 read that throws, for example a table running past the
                                ' end of the file, marks the file bad and stops the loop.
                                m_ValidFontFile = eFontValid.BadFontData   'Not a proper TrueType file.
                                Exit For
                            End Try
                    End Select
                Next i
                '
                If m_ValidFontFile <> eFontValid.Undefined Then
                    'Since Windows relies on the OS2 table,
                    'if the windows bit is not set, the
                    'font will not be accessible elsewhere in the
                    'system. Therefore, it should not show up in our
                    'font list
                    If (pIsValidWindowsFont = False) Then m_ValidFontFile = eFontValid.BadFontData
                End If
                ' By here, the check above has already lowered the status to BadFontData for a
                ' font missing a family, subfamily or unique-identifier string. This assignment is
                ' still followed by the method's final Return True.
                If m_ValidFontFile = eFontValid.IsValid Then
                    RefreshFontInfoNew = True
                Else
                    RefreshFontInfoNew = False
                End If
            End If
            ' Closed here on the normal path; the Catch block closes the same file number on the
            ' error path.
            FileClose(c)
        Catch ex As Exception
            FileClose(c)
            ' Err.Number reflects the exception just caught. When it is positive, the file is
            ' marked bad before returning False.
            If Err.Number > 0 Then
                m_ValidFontFile = eFontValid.BadFontData
                RefreshFontInfoNew = False
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Checks that m_FileNameTTF is an sfnt font or a collection and sets m_FileSizeBytes,
    ''' m_FileFormat, m_OutlineType and m_ValidFontFile. Missing, empty, short or unreadable files,
    ''' and an unexpected version, return False. A file lacking any of the seven core tables returns
    ''' True with status Undefined and format fmtNone, so the status fields, not the Boolean result,
    ''' tell a usable font apart.
    ''' </summary>
    Public Function VerifyFormat() As Boolean
        Dim TempDirEntry As New TableDirectoryEntry
        Dim TempTTCHeader As New TTC_HEADER
        Dim i As Integer, c As Integer
        Dim s As String
        Dim hasDSIG As Boolean
        Dim hasCMap As Boolean
        Dim hasHead As Boolean
        Dim hasHhea As Boolean
        Dim hasHmtx As Boolean
        Dim hasMaxP As Boolean
        Dim hasName As Boolean
        Dim hasPost As Boolean
        Dim hasOs2 As Boolean
        Dim hasCFF As Boolean
        Dim sfntVersion, nTables As Integer
        Dim sTables As String = ""
        If Not (System.IO.File.Exists(m_FileNameTTF)) Then
            m_ValidFontFile = eFontValid.BadFontData
            m_FileFormat = FontFileFormat.fmtNone
            Return False
        End If
        If (FileLen(m_FileNameTTF) = 0) Then
            m_ValidFontFile = eFontValid.FileSizeIsZero
            m_FileFormat = FontFileFormat.fmtNone
            Return False
        End If
        ' Twelve bytes is the size of both the sfnt header and the collection header, so anything
        ' shorter cannot hold either.
        If (FileLen(m_FileNameTTF) < 12) Then
            m_ValidFontFile = eFontValid.BadFontData
            m_FileFormat = FontFileFormat.fmtNone
            Return False
        End If
        ' Only the last three characters are kept and lower-cased, so ".TTC" becomes "ttc" and
        ' ".ttf" becomes "ttf".
        Dim sExtension As String = IO.Path.GetExtension(m_FileNameTTF).ToLower
        sExtension = Right(sExtension, 3)
        If m_FileNameTTF.Length > 0 Then
            Dim FI As IO.FileInfo = New IO.FileInfo(m_FileNameTTF)
            ' Set before any later return so that RefreshFontInfoNew always has the size for its
            ' end-of-file limit.
            m_FileSizeBytes = FI.Length
            ' Only files with a "ttc" extension are checked for the collection tag; any other file
            ' goes on to the sfnt checks below.
            If sExtension = "ttc" Then
                Try
                    c = FreeFile()
                    FileOpen(c, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                    FileGet(c, TempTTCHeader)
                    FileClose(c)
                Catch ex As Exception
                    m_ValidFontFile = eFontValid.Undefined
                    m_FileFormat = FontFileFormat.fmtNone
                    Return False
                End Try
                ' A collection is accepted on its tag alone. Its tables are not examined, so
                ' m_OutlineType keeps its TrueType default.
                If TempTTCHeader.TTCTag = "ttcf" Then
                    m_FileFormat = FontFileFormat.fmtTrueTypeCollection
                    m_ValidFontFile = eFontValid.IsValid
                    Return True
                End If
            End If
        End If
        Try
            c = FreeFile()
            FileOpen(c, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' Reads the class-level OT from the start of the file; the file then stays open so the
            ' directory entries can be read next.
            FileGet(c, OT)
        Catch ex As Exception
            m_ValidFontFile = eFontValid.BadFontData
            m_FileFormat = FontFileFormat.fmtNone
            Return False
        End Try
        '
        sfntVersion = CType(SwapInteger(CLng(OT.sfntVersionA)), Integer)
        If (sfntVersion <> 1) And (sfntVersion <> &H4F54%) Then
            m_ValidFontFile = eFontValid.BadFontData
            m_FileFormat = FontFileFormat.fmtNone
            FileClose(c)
            Return False
        End If
        'ANY number of tables is mathematically possible
        If OT.numTables = 0 Then
            m_ValidFontFile = eFontValid.BadFontData
            m_FileFormat = FontFileFormat.fmtNone
            FileClose(c)
            Return False
        End If
        ' Bytes 00 0C arrive as &H0C00 = 3072 and swap to 12.
        nTables = CInt(SwapInteger(CLng(OT.numTables)))

        Try
            ' Directory entries follow the 12-byte header, so each FileGet with no position reads
            ' the next 16-byte entry. A directory that runs past the end of the file throws and is
            ' reported as BadFontData.
            For i = 0 To nTables - 1
                FileGet(c, TempDirEntry)
                s = TempDirEntry.Tag.ToUpper
                sTables = sTables & s & ", "
            Next
        Catch ex As Exception
            FileClose(c)
            m_ValidFontFile = eFontValid.BadFontData
            m_FileFormat = FontFileFormat.fmtNone
            Return False
        End Try
        ' Each tag is found by a substring search of the joined list, for example "HEAD" inside
        ' "CMAP, HEAD, HHEA, ".
        hasCMap = InStr(sTables, "CMAP") <> 0
        hasHead = InStr(sTables, "HEAD") <> 0
        hasHhea = InStr(sTables, "HHEA") <> 0
        hasHmtx = InStr(sTables, "HMTX") <> 0
        hasMaxP = InStr(sTables, "MAXP") <> 0
        hasName = InStr(sTables, "NAME") <> 0
        hasPost = InStr(sTables, "POST") <> 0
        hasOs2 = InStr(sTables, "OS/2") <> 0
        hasDSIG = InStr(sTables, "DSIG") <> 0
        hasCFF = InStr(sTables, "CFF") <> 0
        FileClose(c)
        ' OS/2, DSIG and CFF are not among the required tables. Missing any of the seven listed
        ' here gives Undefined status and fmtNone, yet the method returns True.
        If (hasCMap = False) Or (hasHead = False) Or (hasHhea = False) _
        Or (hasHmtx = False) Or (hasMaxP = False) Or _
        (hasName = False) Or (hasPost = False) Then
            m_ValidFontFile = eFontValid.Undefined
            m_FileFormat = FontFileFormat.fmtNone
            Return True
        End If
        ' On a Win32NT platform, a DSIG table makes the file OpenType whatever its extension.
        ' Otherwise the extension decides. Any extension other than ttf or otf leaves m_FileFormat
        ' at the fmtNone that ResetVariables set.
        If hasDSIG Then
            If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
                m_FileFormat = FontFileFormat.fmtOpenType
            Else
                Select Case sExtension
                    Case "ttf" : m_FileFormat = FontFileFormat.fmtTrueType
                    Case "otf" : m_FileFormat = FontFileFormat.fmtOpenType
                End Select
            End If
        Else
            Select Case sExtension
                Case "ttf" : m_FileFormat = FontFileFormat.fmtTrueType
                Case "otf" : m_FileFormat = FontFileFormat.fmtOpenType
            End Select
        End If
        ' A CFF table marks PostScript outlines; without one, the outline type is TrueType.
        If hasCFF Then
            m_OutlineType = eFontOutlineType.Postscript
        Else
            m_OutlineType = eFontOutlineType.TrueType
        End If
        m_ValidFontFile = eFontValid.IsValid
        Return True
    End Function
    Public Property TrueTypeFile() As String
        Get
            Return m_FileNameTTF
        End Get
        Set(ByVal NewValue As String)
            ' ResetVariables itself clears m_FileNameTTF, so the new name can only be stored after
            ' the reset. A blank or all-space value leaves the object fully reset with no file.
            ' Only VerifyFormat runs here; RefreshFontInfoNew must be called separately to fill
            ' names and metrics.
            m_FileNameTTF = ""
            ResetVariables()
            If NewValue.Trim.Length = 0 Then Exit Property
            m_FileNameTTF = NewValue
            VerifyFormat()
        End Set
    End Property
    Public Property Broadcast() As Boolean
        Get
            Return m_Broadcast
        End Get
        Set(ByVal NewValue As Boolean)
            m_Broadcast = NewValue
        End Set
    End Property
    ''' <summary>
    ''' These return the live wrapper objects. RefreshFontInfoNew writes into them in place, but
    ''' ResetVariables replaces them, so a reference taken before a new TrueTypeFile assignment
    ''' keeps the previous font's values.
    ''' </summary>
    Public ReadOnly Property PanoseFamily() As PanoseFamilyType
        Get
            Return m_PanoseFamily
        End Get
    End Property
    Public ReadOnly Property PanoseSerif() As PanoseSerif
        Get
            Return m_PanoseSerif
        End Get
    End Property
    Public ReadOnly Property PanoseWeight() As PanoseWeight
        Get
            Return m_PanoseWeight
        End Get
    End Property
    Public ReadOnly Property PanoseProportion() As PanoseProportion
        Get
            Return m_PanoseProportion
        End Get
    End Property
    Public ReadOnly Property PanoseContrast() As PanoseContrast
        Get
            Return m_PanoseContrast
        End Get
    End Property
    Public ReadOnly Property PanoseStroke() As PanoseStroke
        Get
            Return m_PanoseStroke
        End Get
    End Property
    Public ReadOnly Property PanoseArmStyle() As PanoseArmStyle
        Get
            Return m_PanoseArmStyle
        End Get
    End Property
    Public ReadOnly Property PanoseLetterForm() As PanoseLetterForm
        Get
            Return m_PanoseLetterForm
        End Get
    End Property
    Public ReadOnly Property PanoseMidline() As PanoseMidline
        Get
            Return m_PanoseMidline
        End Get
    End Property
    Public ReadOnly Property PanoseXHeight() As PanoseXheight
        Get
            Return m_PanoseXHeight
        End Get
    End Property
    ''' <summary>
    ''' Holds Editable until an OS/2 table has been parsed; after that, GetEmbeddingValue's result.
    ''' </summary>
    Public ReadOnly Property Embedding() As EmbeddingType
        Get
            Return m_Embedding

        End Get
    End Property

    Public ReadOnly Property OutlineType() As eFontOutlineType
        Get
            Return m_OutlineType
        End Get
    End Property

    Public ReadOnly Property FileFormat() As FontFileFormat
        Get
            Return m_FileFormat
        End Get
    End Property

    ''' <summary>
    ''' These style flags read the fsSelection field of the active metrics structure. Before any
    ''' OS/2 parse, mMetricsVersion is Version0 and m_Metrics0.fsSelection is 0, so every flag reads
    ''' False.
    ''' </summary>
    Public ReadOnly Property IsBold() As Boolean
        Get
            Return GetFsSelectionBit(WindowsMetricsSelectionBit.bitBold)
        End Get
    End Property

    Public ReadOnly Property IsItalic() As Boolean
        Get
            Return GetFsSelectionBit(WindowsMetricsSelectionBit.bitItalic)
        End Get
    End Property
    '
    Public ReadOnly Property IsStrikeout() As Boolean
        Get
            Return GetFsSelectionBit(WindowsMetricsSelectionBit.bitStrikeout)
        End Get
    End Property

    Public ReadOnly Property IsUnderlined() As Boolean
        Get
            Return GetFsSelectionBit(WindowsMetricsSelectionBit.bitUnderscore)
        End Get
    End Property
    Public ReadOnly Property IsRegular() As Boolean
        Get
            Return GetFsSelectionBit(WindowsMetricsSelectionBit.bitRegular)
        End Get
    End Property
    ''' <summary>
    ''' Like the other string properties below, this returns GetFontInfo's trimmed result for one
    ''' name ID, or "" when there is no such record.
    ''' </summary>
    Public ReadOnly Property Copyright() As String
        Get
            Return GetFontInfo(NameID.gfiCopyrightNotice)
        End Get
    End Property

    ''' <summary>
    ''' The vendor list name for the OS/2 vendor code is preferred; the name-table vendor string (ID
    ''' 8) is used only when the lookup returns an empty string.
    ''' </summary>
    Public ReadOnly Property Vendor() As String
        Get
            Dim s As String = ""
            s = pVendorCodeString
            If s.Length = 0 Then s = GetFontInfo(NameID.gfiVendor)
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The four raw ASCII characters from the OS/2 table, or "" after a parse of a file with no
    ''' OS/2 table.
    ''' </summary>
    Public ReadOnly Property pVendorCode() As String
        Get
            Return m_VendorCode
        End Get
    End Property
    ''' <summary>
    ''' Looked up afresh from m_VendorCode on every read.
    ''' </summary>
    Public ReadOnly Property pVendorCodeString() As String
        Get
            Return _VendorList.GetVendorString(m_VendorCode)
        End Get
    End Property
    Public ReadOnly Property Author() As String
        Get
            Return GetFontInfo(NameID.gfiAuthor)
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return GetFontInfo(NameID.gfiDescription)
        End Get
    End Property
    Public ReadOnly Property VendorURL() As String
        Get
            Return GetFontInfo(NameID.gfiVendorURL)
        End Get
    End Property
    Public ReadOnly Property AuthorURL() As String
        Get
            Return GetFontInfo(NameID.gfiAuthorURL)
        End Get
    End Property
    Public ReadOnly Property License() As String
        Get
            Return GetFontInfo(NameID.gfiLicense)
        End Get
    End Property

    Public ReadOnly Property LicenseURL() As String
        Get
            Return GetFontInfo(NameID.gfiLicenseURL)
        End Get
    End Property

    ''' <summary>
    ''' m_FaceName is assigned only by xGetFaceName and cleared by ResetVariables.
    ''' </summary>
    Public ReadOnly Property FaceName() As String
        Get
            Return m_FaceName
        End Get
    End Property

    Public ReadOnly Property FontFamily() As String
        Get
            Return GetFontInfo(NameID.gfiFontFamilyName)
        End Get
    End Property

    Public ReadOnly Property FullFamilyName() As String
        Get
            Return GetFontInfo(NameID.gfiFullFontName)
        End Get
    End Property
    Public ReadOnly Property Installed() As Boolean
        Get
            Return m_WasInstalled
        End Get
    End Property
    Public ReadOnly Property FontSubFamily() As String
        Get
            Return GetFontInfo(NameID.gfiFontSubfamilyName)
        End Get
    End Property

    Public ReadOnly Property PostscriptName() As String
        Get
            Return GetFontInfo(NameID.gfiPostscriptName)
        End Get
    End Property

    Public ReadOnly Property Trademark() As String
        Get
            Return GetFontInfo(NameID.gfiTrademark)
        End Get
    End Property

    Public ReadOnly Property UniqueIdentifier() As String
        Get
            Return GetFontInfo(NameID.gfiUniqueFontIdentifier)
        End Get
    End Property

    Public ReadOnly Property ValidTrueTypeFile() As eFontValid
        Get
            Return m_ValidFontFile
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return GetFontInfo(NameID.gfiVersionString)
        End Get
    End Property

    Public ReadOnly Property SampleText() As String
        Get
            Return GetFontInfo(NameID.gfiSampleText)
        End Get
    End Property
    Public ReadOnly Property FileSizeBytes() As Long
        Get
            Return m_FileSizeBytes
        End Get
    End Property
    ''' <summary>
    ''' The byte count divided by 1024 is rounded by CInt, which rounds halves to the even number:
    ''' 1536 bytes (1.5) gives "2k" and 2560 bytes (2.5) also gives "2k". Zero bytes gives "0k".
    ''' </summary>
    Public ReadOnly Property FileSizeString() As String
        Get
            Dim sz As String = "0k"
            If m_FileSizeBytes > 0 Then sz = CInt(m_FileSizeBytes / 1024).ToString & "k"
            Return sz
        End Get
    End Property
    ''' <summary>
    ''' A new object is built on every read, and each of its fields triggers its own name-record
    ''' search.
    ''' </summary>
    Public ReadOnly Property FontStringData() As cFontStringData
        Get
            Dim f As New cFontStringData
            f.Description = Description
            f.pVendor = Vendor

            f.pVendorURL = VendorURL
            f.Designer = Author
            f.DesignerURL = AuthorURL
            f.Copyright = Copyright
            f.Trademark = Trademark
            f.License = License
            f.Version = Version
            f.Embedding = Embedding.StringValue
            Return f
        End Get
    End Property
    ''' <summary>
    ''' usWeightClass is kept in file byte order, so it is swapped here. A weight of 400 is stored
    ''' as 01 90, read as the Short -28671, and ByteSwap returns 400. Before any OS/2 parse the
    ''' field is 0, so the result is 0.
    ''' </summary>
    Public ReadOnly Property Weight() As Integer
        Get
            Dim v As Integer = 0
            Select Case mMetricsVersion
                Case ttfMetricsVersion.Version0
                    v = m_Metrics0.usWeightClass
                Case ttfMetricsVersion.Version1
                    v = m_Metrics1.usWeightClass
                Case ttfMetricsVersion.Version3
                    v = m_Metrics234.usWeightClass
                Case ttfMetricsVersion.Version5
                    v = m_Metrics5.usWeightClass
            End Select
            v = ToLittleEndianI(v)
            Return v
        End Get
    End Property
    ''' <summary>
    ''' True only when family, subfamily and unique-identifier strings are all non-empty.
    ''' RefreshFontInfoNew uses it to mark fonts without these names as BadFontData. All four
    ''' lookups run because And does not short-circuit.
    ''' </summary>
    Public ReadOnly Property pIsValidWindowsFont() As Boolean
        Get
            Dim sFamily As String = ""
            Dim sSubFamily As String = ""
            Dim sUnique As String = ""
            Dim sPostscript As String = ""
            sFamily = GetFontInfo(NameID.gfiFontFamilyName)
            sSubFamily = GetFontInfo(NameID.gfiFontSubfamilyName)
            sUnique = GetFontInfo(NameID.gfiUniqueFontIdentifier)
            sPostscript = GetFontInfo(NameID.gfiPostscriptName)
            Return sFamily.Length > 0 And sSubFamily.Length > 0 And sUnique.Length > 0
        End Get
    End Property
    ''' <summary>
    ''' Returns the string for one name ID, or "" when no name records are loaded. The first pass
    ''' wants a Windows-platform record in the system locale or language 1033; the second falls back
    ''' to the first record with that ID on any platform. Results are then cleaned of a trailing
    ''' "?", a trailing character 127 and surrounding spaces.
    ''' </summary>
    Private Function GetFontInfo(Optional ByVal Info As NameID = NameID.gfiFullFontName) As String
        Dim i As Integer, s As String = ""
        If IsNothing(m_NameRecs) Then Return ""
        ' From here on, a runtime error moves on to the next statement instead of reaching the
        ' caller.
        On Error Resume Next
        'Font info may be available in many NAME records,
        'possibly, and it may be in different languages.
        'However, Windows would display/use only the OS2
        'value. So we just need to find the English OS2.
        'Get the first one.
        For i = 0 To UBound(m_NameRecs)
            If m_NameRecs(i).NameID = Info Then
                If m_NameRecs(i).PlatformID = ePlatform.Windows Then
                    If IsNothing(m_Strings(i)) = False Then
                        If m_NameRecs(i).LanguageID = m_LocaleID Or m_NameRecs(i).LanguageID = 1033 Then
                            s = m_Strings(i)
                            Exit For
                        End If
                    End If
                End If
            End If
        Next i
        ' Guards against a Nothing string before the Length test below.
        If IsNothing(s) Then s = ""
        If s.Length = 0 Then
            ' Fallback pass: any platform and any language, the first record holding a string
            ' wins.
            For i = 0 To UBound(m_NameRecs)
                If m_NameRecs(i).NameID = Info Then
                    If IsNothing(m_Strings(i)) = False Then
                        s = m_Strings(i)
                        Exit For
                    End If
                End If
            Next i
        End If

        'NB PermitDrawOnly contains a silly invalid tailing QUESTION MARK: "Permitir Sólo Dibujo?"
        If s.Length > 0 Then
            If Right(s, 1) = "?" Then s = Left(s, s.Length - 1)
            'NB NBT.ttf contains PC control character 127 + space as copyright notice (for no obvious reason).
            'The font can be used normally (ie it is not a 'symbol' font).
            'Also on a mac 127 code shows up as a space character. So
            'the value can't be seen.
            If Asc(Right(s, 1)) = 127 Then s = Left(s, s.Length - 1)
        End If
        s = LTrim(RTrim(s))
        ' Handles a value that was character 127 plus a space. The space hides the 127 from the
        ' earlier test, trimming then leaves just the 127, and this step turns it into "".
        If Len(s) = 1 Then
            If Asc(s) = 127 Then s = ""
        End If
        Return s
    End Function
    ''' <summary>
    ''' Tries three name forms in turn: family, family plus subfamily, and full name. The first one
    ''' for which a new System.Drawing.Font reports the same Name becomes m_FaceName, because the
    ''' Font object reports a different name when the requested family is not available. The result
    ''' is True only on a match and False otherwise.
    ''' </summary>
    Private Function xGetFaceName() As Boolean
        Dim Lf As System.Drawing.Font
        'Logfont (face name) is limited to 31 chars, so
        'test 'name' variations for equality
        Dim FontNames(2) As String
        Dim c As Long
        '
        FontNames(0) = GetFontInfo(NameID.gfiFontFamilyName)  'For mapping fonts as listed in Fonts applet.
        FontNames(1) = GetFontInfo(NameID.gfiFontFamilyName) & " " & GetFontInfo(NameID.gfiFontSubfamilyName)
        FontNames(2) = GetFontInfo(NameID.gfiFullFontName)
        On Error Resume Next
        For c = 0 To 2
            Lf = New System.Drawing.Font(FontNames(c), 12)
            If Lf.Name = FontNames(c) Then
                m_FaceName = FontNames(c)
                xGetFaceName = True
                Exit For
            End If
        Next c
    End Function
    Private Function ToLittleEndianI(ByRef value As Integer) As Integer
        'Intel processors are little-endian. This sub takes big-endian
        'integers as passed and returns a little-endian integer.
        ToLittleEndianI = ByteSwap(value)
    End Function
    ''' <summary>
    ''' Reverses all four bytes: each 16-bit half is byte-swapped and the halves change places. For
    ''' example, &amp;H11223344 splits into &amp;H1122 and &amp;H3344, these swap to &amp;H2211 and
    ''' &amp;H4433, and MakeLong joins them as &amp;H44332211.
    ''' </summary>
    Private Function ToLittleEndianL(ByRef value As Long) As Long
        'Intel processors are little-endian. This sub takes big-endian
        'long integers as passed and returns a little-endian long integer.
        ToLittleEndianL = MakeLong(ByteSwap(WordLo(value)), ByteSwap(WordHi(value)))
    End Function
    ''' <summary>
    ''' Returns the bit's own value rather than a Boolean: word 40 with bit 3 gives 8, bit 0 gives
    ''' 0. Bit numbers outside 0 to 15 give 0.
    ''' </summary>
    Private Function BitValue(ByVal wordin As Integer, ByVal bit As Integer) As Integer
        'returns the value of a specific bit in a word.
        Dim temp As Integer
        temp = 0
        If bit >= 0 And bit <= 15 Then
            temp = CInt(wordin And CLng(2 ^ bit))
        End If
        BitValue = temp
    End Function

    ''' <summary>
    ''' Boolean form used by every flag test. fsSelection 33 with bit 5 gives 33 And 32 = 32, so the
    ''' result is True; bits outside 0 to 15 give False.
    ''' </summary>
    Private Function BitValueI(ByVal WordIn As Integer, ByVal bit As Integer) As Boolean
        'returns boolean value of a specific bit in a word.
        If bit >= 0 And bit <= 15 Then
            BitValueI = (WordIn And CLng(2 ^ bit)) > 0
        Else
            BitValueI = False
        End If
    End Function

    ''' <summary>
    ''' Negative inputs are first lifted into 0 to 65535 so the high byte comes out right. For
    ''' example, -28671 (&amp;H9001) gives high byte 144 and low byte 1; the low byte moves up to
    ''' 256, and 256 Or 144 = 400. A shifted byte above 32767 is made negative again so the result
    ''' stays within Short range.
    ''' </summary>
    Private Function ByteSwap(ByVal WordIn As Integer) As Integer
        'Turns a 16-bit int around end-to-end, returning its sign-corrected value.
        Dim WordHighByte As Integer, WordLowByte As Integer
        If WordIn < 0 Then
            WordHighByte = (WordIn + CLng(2 ^ 16)) \ 256
        Else
            WordHighByte = WordIn \ 256
        End If
        WordLowByte = WordIn And CLng(255)
        WordLowByte = WordLowByte * 2 ^ 8
        If WordLowByte > 32767 Then WordLowByte = WordLowByte - 2 ^ 16

        ByteSwap = CInt(WordLowByte Or CLng(WordHighByte))
    End Function

    ''' <summary>
    ''' Puts WordHi in the upper 16 bits and masks WordLo to 16 bits so a negative low word cannot
    ''' spread its sign. For example, MakeLong(1, -1) = 65536 Or 65535 = 131071.
    ''' </summary>
    Private Function MakeLong(ByVal WordHi As Integer, ByVal WordLo As Integer) As Long
        MakeLong = CLng(WordHi * 2 ^ 16) Or (WordLo And CLng(&HFFFF))
    End Function

    ''' <summary>
    ''' The upper 16 bits shifted down: &amp;H11223344 gives &amp;H1122.
    ''' </summary>
    Private Function WordHi(ByVal LongIn As Long) As Integer
        WordHi = CInt(((LongIn And CLng(&HFFFF0000)) \ 2 ^ 16))
    End Function

    ''' <summary>
    ''' The low 16 bits read as a signed value: &amp;H8001 (32769) exceeds 32767 and becomes -32767,
    ''' while &amp;H3344 is returned unchanged.
    ''' </summary>
    Private Function WordLo(ByVal LongIn As Long) As Integer
        Dim Temp As Integer
        If (LongIn And &HFFFF&) > 32767 Then
            Temp = CInt((LongIn And &HFFFF) - 2 ^ 16)
        Else
            Temp = CInt(LongIn And &HFFFF&)
        End If
        WordLo = Temp
    End Function
    ''' <summary>
    ''' GetAttr raises an error for a path that does not exist, which is caught and reported as
    ''' False, the same result as for a directory.
    ''' </summary>
    Private Function IsFile(ByVal SpecIn As String) As Boolean
        'tests whether a bare pathname is a file
        Dim RC As Long
        Dim IsFileResult As Boolean
        IsFileResult = False
        Try
            RC = CInt(GetAttr(SpecIn))
            If (RC And vbDirectory) = vbDirectory Then
                IsFileResult = False                     'SpecIn is a directory
            Else
                IsFileResult = True                      'SpecIn is a file
            End If
        Catch ex As Exception
            IsFileResult = False
        End Try
        Return IsFileResult

    End Function

    ''' <summary>
    ''' Dispatches to the structure named by mMetricsVersion. Any other value leaves the result
    ''' False.
    ''' </summary>
    Private Function GetFsSelectionBit(ByVal pBit As WindowsMetricsSelectionBit) As Boolean
        GetFsSelectionBit = False
        Select Case mMetricsVersion
            Case ttfMetricsVersion.Version0
                GetFsSelectionBit = BitValueI(m_Metrics0.fsSelection, CInt(pBit))
            Case ttfMetricsVersion.Version1
                GetFsSelectionBit = BitValueI(m_Metrics1.fsSelection, CInt(pBit))
            Case ttfMetricsVersion.Version3
                GetFsSelectionBit = BitValueI(m_Metrics234.fsSelection, CInt(pBit))
            Case ttfMetricsVersion.Version5
                GetFsSelectionBit = BitValueI(m_Metrics5.fsSelection, CInt(pBit))
        End Select
    End Function

    ''' <summary>
    ''' Priority order: when bits 1 to 3 are all clear the font is Installable; otherwise Editable
    ''' outranks PrintPreview, which outranks Restricted. fsType 6 (bits 1 and 2) gives
    ''' PrintPreview, and fsType 12 (bits 2 and 3) gives Editable. Comparing each test with
    ''' TestField, which is True, is the same as testing the flag itself.
    ''' </summary>
    Private Function GetEmbeddingValue() As EmbeddingType.enEmbedding
        Dim ReturnValue As EmbeddingType.enEmbedding = EmbeddingType.enEmbedding.Installable
        Dim IsConflict As Boolean = False
        Dim IsEditable As Boolean = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitEditable)
        Dim IsPrintPreview As Boolean = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitPrintPreview)
        Dim IsRestricted As Boolean = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitRestricted)
        Dim TestField As Boolean = True
        If TestField = ((Not (IsEditable)) And (Not (IsPrintPreview)) And (Not (IsRestricted))) Then
            ReturnValue = EmbeddingType.enEmbedding.Installable
        ElseIf TestField = IsEditable Then
            ReturnValue = EmbeddingType.enEmbedding.Editable
        ElseIf TestField = IsPrintPreview Then
            ReturnValue = EmbeddingType.enEmbedding.PrintPreview
        ElseIf TestField = IsRestricted Then
            ReturnValue = EmbeddingType.enEmbedding.Restricted
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same dispatch as GetFsSelectionBit, applied to the fsType field, which RefreshFontInfoNew
    ''' has already swapped.
    ''' </summary>
    Private Function GetEmbeddingBit(ByVal pBit As WindowsMetricsEmbeddingBit) As Boolean
        GetEmbeddingBit = False
        Select Case mMetricsVersion
            Case ttfMetricsVersion.Version0
                GetEmbeddingBit = BitValueI(m_Metrics0.fsType, CInt(pBit))
            Case ttfMetricsVersion.Version1
                GetEmbeddingBit = BitValueI(m_Metrics1.fsType, CInt(pBit))
            Case ttfMetricsVersion.Version3
                GetEmbeddingBit = BitValueI(m_Metrics234.fsType, CInt(pBit))
            Case ttfMetricsVersion.Version5
                GetEmbeddingBit = BitValueI(m_Metrics5.fsType, CInt(pBit))
        End Select
    End Function

    ''' <summary>
    ''' Swaps the two low bytes and drops all higher bits; And binds tighter than Or, so the two
    ''' masked parts are combined last. For example, 256 (&amp;H0100) gives 1, and &amp;H0C00 gives
    ''' 12.
    ''' </summary>
    Private Function SwapInteger(ByVal i As Long) As Long
        SwapInteger = (i \ CLng(256)) And CLng(255) Or (i And CLng(255)) * CLng(256)
    End Function

    ''' <summary>
    ''' Returns every parsed field to its starting value, with fresh PANOSE and embedding objects
    ''' and empty metrics structures whose arrays are Nothing until Initialize runs again. It also
    ''' clears m_FileNameTTF, which is why the TrueTypeFile setter stores the new name only after
    ''' calling it.
    ''' </summary>
    Private Sub ResetVariables()
        m_Broadcast = False
        m_FileNameTTF = ""
        m_FaceName = ""
        m_LocaleID = GetSystemDefaultLCID()
        m_WasInstalled = False
        m_NameRecs = Nothing
        m_Strings = Nothing
        m_ValidFontFile = eFontValid.IsValid
        m_PanoseFamily = New PanoseFamilyType(PanoseFamilyType.ePanoseFamily.PAN_ANY)
        m_PanoseSerif = New PanoseSerif(PanoseSerif.ePanoseSerif.PAN_ANY)
        m_PanoseWeight = New PanoseWeight(PanoseWeight.ePanoseWeight.PAN_ANY)
        m_PanoseProportion = New PanoseProportion(PanoseProportion.ePanoseProportion.PAN_ANY)
        m_PanoseContrast = New PanoseContrast(PanoseContrast.ePanoseContrast.PAN_ANY)
        m_PanoseStroke = New PanoseStroke(PanoseStroke.ePanoseStroke.PAN_ANY)
        m_PanoseArmStyle = New PanoseArmStyle(PanoseArmStyle.ePanoseArmStyle.PAN_ANY)
        m_PanoseLetterForm = New PanoseLetterForm(PanoseLetterForm.ePanoseLetterForm.PAN_ANY)
        m_PanoseMidline = New PanoseMidline(PanoseMidline.ePanoseMidline.PAN_ANY)
        m_PanoseXHeight = New PanoseXheight(PanoseXheight.ePanoseXheight.PAN_ANY)
        m_Embedding = New EmbeddingType(EmbeddingType.enEmbedding.Editable)
        m_OutlineType = eFontOutlineType.TrueType
        m_Metrics0 = New WindowsMetricsV0
        m_Metrics1 = New WindowsMetricsV1
        m_Metrics234 = New WindowsMetricsV234
        m_Metrics5 = New WindowsMetricsV5
        mMetricsVersion = ttfMetricsVersion.Version0
        m_FileFormat = FontFileFormat.fmtNone
        m_ValidFontFile = eFontValid.IsValid
        m_VendorCode = Nothing
        m_VendorCodeString = Nothing
        m_FileSizeBytes = 0
        OT = New OFFSETTABLE_OLD
    End Sub

End Class
