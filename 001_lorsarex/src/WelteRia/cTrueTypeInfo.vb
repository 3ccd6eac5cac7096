Namespace WelteRia
''' <summary>
''' Reads one font file by path. Until RefreshFontInfo succeeds, name properties return "" and style
''' and weight properties read zeroed metrics. Multi-byte values in the file are big-endian and are
''' swapped after each FileGet.
''' </summary>
Public Class cTrueTypeInfo

#Region "Properties"
  ' Private members
  Private m_Broadcast As Boolean
  Private m_FileNameTTF As String
  Private m_FaceName As String
  Private m_LocaleID As Integer
  Private m_WasInstalled As Boolean
  Private m_ValidFontFile As Boolean
  Private m_NameRecs() As NAMERECORD
  ''' <summary>
  ''' These defaults are reported until RefreshFontInfo reads an OS/2 table.
  ''' </summary>
  Private m_PanoseFamily As New PanoseFamilyType(PanoseFamilyType.enPanoseFamily.PAN_ANY)
  Private m_Embedding As New EmbeddingType(EmbeddingType.enEmbedding.Editable)
  Private m_OutlineType As FontOutlineType = FontOutlineType.TrueType

  Private m_Metrics0 As WindowsMetricsV0
  Private m_Metrics1 As WindowsMetricsV1
  Private m_Metrics3 As WindowsMetricsV3 '1.5
  Private mMetricsVersion As ttfMetricsVersion

  Private m_Strings() As String
  Private m_FileFormat As FontFileFormat
  Private m_Tables() As String
  Private m_TableCount As Integer
  Private m_FileSizeBytes As Long = 0

  ''' <summary>
  ''' The system default LCID is the language GetFontInfo prefers among Windows-platform name
  ''' records.
  ''' </summary>
  Public Sub New()
    m_Broadcast = False
    m_LocaleID = GetSystemDefaultLCID()
    m_FileFormat = FontFileFormat.fmtNone
    m_ValidFontFile = False
  End Sub

#End Region

#Region "Methods"

  '// API Declarations
  Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
   (ByVal hWnd As Long, _
    ByVal wMsg As Long, _
    ByVal wParam As Long, _
    ByVal lParam As Long) As Long
  Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer


  Private Const HWND_BROADCAST = 65535&
  Private Const WM_FONTCHANGE = 29&
  Private Const PlatformMacintosh = 1
  Private Const PlatformWindows = 3
  '//===============================================
  '// TYPES
  Private Structure NAMERECORD
    Dim PlatformID As Short
    Dim PlatformSpecificEncodingID As Short
    Dim LanguageID As Short
    Dim NameID As Short
    Dim StringLength As Short
    Dim StringOffset As Short
  End Structure
  Private Structure NAMINGTABLE
    Dim FormatSelector As Short
    Dim NumberOfNameRecords As Short
    Dim OffsetToStringStorage As Short
  End Structure
  Private Structure TABLEDIRECTORY
    <VBFixedString(4)> Public Tag As String ' 4 characters with case
    Dim Checksum As Integer
    Dim Offset As Integer
    Dim Length As Integer
  End Structure
  Private Structure xxNAMERECORD_OLD
    Dim PlatformID As Integer
    Dim PlatformSpecific As Integer
    Dim LanguageID As Integer
    Dim NameID As Integer
    Dim StringLength As Integer
    Dim StringOffset As Integer
  End Structure
  Private Structure NAMINGTABLE_OLD
    Dim FormatSelector As Integer
    Dim NameRecords As Integer
    Dim offsStrings As Integer
  End Structure
  Private Structure FONTHEADER
    Dim TableVersionNumber As Integer
    Dim FontRevision As Integer
    Dim CheckSumAdjustment As Integer
    Dim MagicNumber As Integer
    Dim flags As Short
    Dim UnitsPerEm As Short
    Dim Created As Double
    Dim Modified As Double
    Dim xMin As Short
    Dim yMin As Short
    Dim xMax As Short
    Dim yMax As Short
    Dim MacStyle As Short
    Dim LowestRecPPEM As Short
    Dim FontDirectionHint As Short
    Dim IndexToLocFormat As Short
    Dim GlyphDataFormat As Short
  End Structure

  Private Structure TableEntry
    Dim sName As String
    Dim sDescription As String
  End Structure
  Private Enum ttfMetricsVersion
    Version0 = 0
    Version1 = 1
    Version3 = 3  '1.5
  End Enum
  Private Enum ttfMetricsLength
    ''' <summary>
    ''' Byte length of each OS/2 layout as declared below: 16 Shorts (32) + 10 panose + 16
    ''' Unicode-range bytes + 4 vendor bytes + 8 Shorts (16) = 78. Two code-page Integers add 8 for
    ''' 86; five more Shorts add 10 for 96.
    ''' </summary>
    Version0Short = 68
    Version0 = 78
    Version1 = 86
    Version3 = 96  '1.5
    Version5 = 100
  End Enum
  Private Enum PanoseBit As Integer
    FamilyType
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
  ''' Values are bit numbers in fsSelection, tested as 2 ^ bit; bitBold is 5, mask 32.
  ''' </summary>
  Private Enum WindowsMetricsSelectionBit As Integer
    bitItalic
    bitUnderscore
    bitNegative
    bitOutlined
    bitStrikeout
    bitBold
    bitRegular
  End Enum
  ''' <summary>
  ''' Values are bit numbers in fsType: bitRestricted 1 (mask 2), bitPrintPreview 2 (mask 4),
  ''' bitEditable 3 (mask 8).
  ''' </summary>
  Private Enum WindowsMetricsEmbeddingBit As Integer
    bitInstallable
    bitRestricted
    bitPrintPreview
    bitEditable
  End Enum

  Private Structure WindowsMetricsV0
    Dim Version As Short
    Dim xAvgCharWidth As Short
    Dim usWeightClass As Short
    Dim usWidthClass As Short
    Dim fsType As Short
    Dim ySubscriptXSize As Short
    Dim ySubscriptYSize As Short
    Dim ySubscriptXOffset As Short
    Dim ySubscriptYOffset As Short
    Dim ySuperscriptXSize As Short
    Dim ySuperscriptYSize As Short
    Dim ySuperscriptXOffset As Short
    Dim ySuperscriptYOffset As Short
    Dim yStrikeoutSize As Short
    Dim yStrikeoutPosition As Short
    Dim sFamilySize As Short
    <VBFixedArray(9)> Dim panose() As Byte
    Dim ulUnicodeRange1 As Integer
    Dim ulUnicodeRange2 As Integer
    Dim ulUnicodeRange3 As Integer
    Dim ulUnicodeRange4 As Integer
    <VBFixedArray(3)> Dim achVendID() As Byte
    Dim fsSelection As Short
    Dim usFirstCharIndex As Short
    Dim usLastCharIndex As Short
    Dim sTypoAscender As Short
    Dim sTypoDescender As Short
    Dim sTypoLineGap As Short
    Dim usWinAscent As Short
    Dim usWinDescent As Short

    ''' <summary>
    ''' ReDim to 9 and 3 gives the 10 panose bytes and 4 vendor bytes the fixed-array layout expects
    ''' before FileGet fills the structure.
    ''' </summary>
    Sub Initialize()
      ReDim Me.panose(9)
      ReDim Me.achVendID(3)
    End Sub
  End Structure

  '1.2
  Private Structure WindowsMetricsV1
    Dim Version As Short
    Dim xAvgCharWidth As Short
    Dim usWeightClass As Short
    Dim usWidthClass As Short
    Dim fsType As Short
    Dim ySubscriptXSize As Short
    Dim ySubscriptYSize As Short
    Dim ySubscriptXOffset As Short
    Dim ySubscriptYOffset As Short
    Dim ySuperscriptXSize As Short
    Dim ySuperscriptYSize As Short
    Dim ySuperscriptXOffset As Short
    Dim ySuperscriptYOffset As Short
    Dim yStrikeoutSize As Short
    Dim yStrikeoutPosition As Short
    Dim sFamilySize As Short
    <VBFixedArray(9)> Dim panose() As Byte
    Dim ulUnicodeRange1 As Integer
    Dim ulUnicodeRange2 As Integer
    Dim ulUnicodeRange3 As Integer
    Dim ulUnicodeRange4 As Integer
    <VBFixedArray(3)> Dim achVendID() As Byte
    Dim fsSelection As Short
    Dim usFirstCharIndex As Short
    Dim usLastCharIndex As Short
    Dim sTypoAscender As Short
    Dim sTypoDescender As Short
    Dim sTypoLineGap As Short
    Dim usWinAscent As Short
    Dim usWinDescent As Short
    Dim ulCodePageRange1 As Integer
    Dim ulCodePageRange2 As Integer

    Sub Initialize()
      ReDim Me.panose(9)
      ReDim Me.achVendID(3)
    End Sub
  End Structure
  '1.5
  Private Structure WindowsMetricsV3
    Dim Version As Short
    Dim xAvgCharWidth As Short
    Dim usWeightClass As Short
    Dim usWidthClass As Short
    Dim fsType As Short
    Dim ySubscriptXSize As Short
    Dim ySubscriptYSize As Short
    Dim ySubscriptXOffset As Short
    Dim ySubscriptYOffset As Short
    Dim ySuperscriptXSize As Short
    Dim ySuperscriptYSize As Short
    Dim ySuperscriptXOffset As Short
    Dim ySuperscriptYOffset As Short
    Dim yStrikeoutSize As Short
    Dim yStrikeoutPosition As Short
    Dim sFamilySize As Short
    <VBFixedArray(9)> Dim panose() As Byte
    Dim ulUnicodeRange1 As Integer
    Dim ulUnicodeRange2 As Integer
    Dim ulUnicodeRange3 As Integer
    Dim ulUnicodeRange4 As Integer
    <VBFixedArray(3)> Dim achVendID() As Byte
    Dim fsSelection As Short
    Dim usFirstCharIndex As Short
    Dim usLastCharIndex As Short
    Dim sTypoAscender As Short
    Dim sTypoDescender As Short
    Dim sTypoLineGap As Short
    Dim usWinAscent As Short
    Dim usWinDescent As Short
    Dim ulCodePageRange1 As Integer
    Dim ulCodePageRange2 As Integer
    Dim sxHeight As Short
    Dim sCapHeight As Short
    Dim usDefaultChar As Short
    Dim usBreakChar As Short
    Dim usMaxContent As Short

    Sub Initialize()
      ReDim Me.panose(9)
      ReDim Me.achVendID(3)
    End Sub
  End Structure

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
    'PID 0
    gfiSampleText = 19
  End Enum

  Private Structure OFFSETTABLE
    Dim Version As Integer
    Dim NumberOfTables As Short
    Dim SearchRange As Short
    Dim EntrySelector As Short
    Dim RangeShift As Short
  End Structure
  Private Structure TableDirectoryEntry
    <VBFixedString(4)> Public Tag As String
    Dim Checksum As Integer
    Dim Offset As Integer
    Dim Length As Integer
  End Structure
  Private Structure OFFSETTABLE_OLD ' Offset Table
    Dim sfntVersionA As Short
    Dim sfntVersionB As Short
    Dim numTables As Short      ' Number of tables.
    Dim SearchRange As Short    ' (Maximum power of 2 <= numTables) x 16.
    Dim EntrySelector As Short  ' Log2(maximum power of 2 <= numTables).
    Dim RangeShift As Short     ' NumTables x 16-searchRange.
  End Structure

  ''' <summary>
  ''' Shared by VerifyFormat and xxGetOutlineFormat; each call overwrites it.
  ''' </summary>
  Private OT As OFFSETTABLE_OLD
  Private Structure TTC_HEADER
    <VBFixedString(4)> Public TTCTag As String '   'ttcf'
    Dim Version As Integer   '0x00010000 or 0x00020000
    Dim numFonts As Integer
  End Structure
  Private Function GetEmbeddingValue() As EmbeddingType.enEmbedding
    Dim blnEditable, blnPrintPreview, blnRestricted As Boolean
    Dim retValue As EmbeddingType.enEmbedding = 0
    blnEditable = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitEditable)
    blnPrintPreview = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitPrintPreview)
    blnRestricted = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitRestricted)
    'installable is the only type w/ no permissions bits set
    'editable is most permissive, so it "includes the others"
    'next is print preview
    'last is restricted
    Select Case True
      ' The order of the cases sets precedence. With no bits set the font is Installable;
      ' otherwise Editable beats PrintPreview, which beats Restricted. So fsType 6 (restricted
      ' plus print preview) reports PrintPreview.
      Case Not blnEditable And Not blnPrintPreview And Not blnRestricted
        retValue = EmbeddingType.enEmbedding.Installable
      Case blnEditable
        retValue = EmbeddingType.enEmbedding.Editable
      Case blnPrintPreview
        retValue = EmbeddingType.enEmbedding.PrintPreview
      Case blnRestricted
        retValue = EmbeddingType.enEmbedding.Restricted
      Case Else
    End Select
    GetEmbeddingValue = retValue
  End Function
  Private Function GetEmbeddingBit(pBit As WindowsMetricsEmbeddingBit) As Boolean
    Select Case mMetricsVersion
      Case ttfMetricsVersion.Version0
        GetEmbeddingBit = BitValueI(m_Metrics0.fsType, pBit)
      Case ttfMetricsVersion.Version1
        GetEmbeddingBit = BitValueI(m_Metrics1.fsType, pBit)
      Case ttfMetricsVersion.Version3
        GetEmbeddingBit = BitValueI(m_Metrics3.fsType, pBit)
    End Select
  End Function
  Private Function GetFsSelectionBit(pBit As WindowsMetricsSelectionBit) As Boolean
    Select Case mMetricsVersion
      Case ttfMetricsVersion.Version0
        GetFsSelectionBit = BitValueI(m_Metrics0.fsSelection, pBit)

      Case ttfMetricsVersion.Version1
        GetFsSelectionBit = BitValueI(m_Metrics1.fsSelection, pBit)
      Case ttfMetricsVersion.Version3
        GetFsSelectionBit = BitValueI(m_Metrics3.fsSelection, pBit)
    End Select
  End Function

#End Region

#Region "Font Data"
  ''' <summary>
  ''' Returns False without opening the file unless VerifyFormat has marked it valid. It also relies
  ''' on m_FileSizeBytes from VerifyFormat for the string bounds check.
  ''' </summary>
  Public Function RefreshFontInfo() As Boolean
    'Don't try to read the fonts name tables and other stuff until we
    'know this is a valid TrueType file. We don't want to crash the
    'IDE or some other underdetermined behavior.
    On Error GoTo ErrHandler
    If Not m_ValidFontFile Then
      Return False
    End If
    'Open & Read the file.
    Dim bytBuffer() As Byte
    Dim Directories() As TABLEDIRECTORY
    Dim OT As OFFSETTABLE
    Dim FH As FONTHEADER
    Dim NT As NAMINGTABLE

    Dim idxTable, idxNameRecord, ntAddress, byteIdx, ttfFileNo As Integer
    Dim tempStringVal As String

    'Get a file handle to work with
    ttfFileNo = FreeFile()
    FileOpen(ttfFileNo, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
    ' This local OT, with a single Integer version, hides the class field of the same name that
    ' VerifyFormat reads with a split version.
    With OT
      'Read the offset table, from the start of the file. A collection's 12-byte header is
      'followed by the offset of each font; the first font's offset table is read there.
      If m_FileFormat = FontFileFormat.fmtTrueTypeCollection Then
        FileGet(ttfFileNo, ntAddress, 13)
        FileGet(ttfFileNo, OT, ToLittleEndianL(ntAddress) + 1)
      Else
        FileGet(ttfFileNo, OT)
      End If
      .NumberOfTables = ToLittleEndianI(.NumberOfTables)
      'Redim Directories for the number of tables
      ReDim Directories(.NumberOfTables - 1)
      'Read the table directory entries
      FileGet(ttfFileNo, Directories)
      For idxTable = 0 To .NumberOfTables - 1
        'Flip the byte values to Big-endian for proper retrieval
        With Directories(idxTable)
          ' Only Length is swapped in place here. The Exit For below ends this loop at the first
          ' "head" entry, so entries after it keep Length in file byte order. Offsets are swapped
          ' at each use instead.
          .Length = ToLittleEndianL(Directories(idxTable).Length)
          If Directories(idxTable).Tag.ToLower = "head" Then
            'We need to read the font header to determine if the
            'magic number is correct.
            ntAddress = ToLittleEndianL(Directories(idxTable).Offset)
            ' FileGet positions are 1-based, so the 0-based table offset gets +1.
            FileGet(ttfFileNo, FH, ntAddress + 1)

            With FH
              ' The file stays valid only if the head table's magic number matches. With no "head"
              ' entry the flag keeps the True value that let this method run.
              m_ValidFontFile = &H5F0F3CF5 = ToLittleEndianL(.MagicNumber)
            End With
            Exit For
          End If
        End With
      Next
      If m_ValidFontFile Then

        For idxTable = 0 To .NumberOfTables - 1
          Select Case Directories(idxTable).Tag.ToUpper
            Case "NAME" 'Font face names, different languages,
              'foundries, versions etc. are stored in a separate
              'portion of the TTF file, named the "Naming Table"
              'retrieve the Naming Table offset for the given
              'directory entry.
              ntAddress = ToLittleEndianL(Directories(idxTable).Offset)
              ' The 6-byte naming-table header is read at the table start. The name records are
              ' then read without a position, so each read continues where the last one ended.
              FileGet(ttfFileNo, NT, ntAddress + 1)
              With NT
                .NumberOfNameRecords = ToLittleEndianI(.NumberOfNameRecords)
                .OffsetToStringStorage = ToLittleEndianI(.OffsetToStringStorage)
                'Retrieve the name records from the naming table.
                ReDim m_NameRecs(.NumberOfNameRecords - 1)

                ' A record count of zero gives an empty array, and both loops below are skipped.
                For idxNameRecord = 0 To UBound(m_NameRecs)
                  FileGet(ttfFileNo, m_NameRecs(idxNameRecord))
                  With m_NameRecs(idxNameRecord)
                    .PlatformID = ToLittleEndianI(.PlatformID)
                    .PlatformSpecificEncodingID = ToLittleEndianI(.PlatformSpecificEncodingID)
                    .LanguageID = ToLittleEndianI(.LanguageID)
                    .NameID = ToLittleEndianI(.NameID)
                    .StringLength = ToLittleEndianI(.StringLength)
                    .StringOffset = ToLittleEndianI(.StringOffset)
                  End With
                Next
                'ReDim the strings array
                ReDim m_Strings(UBound(m_NameRecs))
                'read the Strings in to a temp array
                For idxNameRecord = 0 To UBound(m_NameRecs)
                  ' A nonzero Short counts as True. Zero-length records leave their m_Strings slot
                  ' Nothing, which GetFontInfo turns into "".
                  If m_NameRecs(idxNameRecord).StringLength Then
                    'The address is the Table Start address (in bytes) plus the
                    'Offset of the StringStorage area plus the string offset for
                    'the record
                    byteIdx = ntAddress + NT.OffsetToStringStorage + m_NameRecs(idxNameRecord).StringOffset
                    ' An upper bound of StringLength makes the buffer StringLength + 1 bytes, so
                    ' one byte past the string is read as well.
                    ReDim bytBuffer(m_NameRecs(idxNameRecord).StringLength)
                    ' If the read would pass the end of the file, the buffer is cut to what
                    ' remains. Example: 2000-byte file, byteIdx 1990, length 20: 1991 + 21 > 2000,
                    ' so the bound becomes 2000 - 1991 = 9, which is ten bytes at positions 1991
                    ' to 2000.
                    If ((byteIdx + 1) + bytBuffer.Length) > m_FileSizeBytes Then
                      ReDim bytBuffer(m_FileSizeBytes - (byteIdx + 1))
                      FileGet(ttfFileNo, bytBuffer, byteIdx + 1)
                    Else
                      FileGet(ttfFileNo, bytBuffer, byteIdx + 1)
                    End If

                    ' A Windows-platform string, or one with a leading zero byte, is UTF-16
                    ' big-endian text. The lone extra buffer byte is left out.
                    If bytBuffer(0) = 0 Or m_NameRecs(idxNameRecord).PlatformID = PlatformWindows Then
                      tempStringVal = System.Text.Encoding.BigEndianUnicode.GetString(bytBuffer, 0, bytBuffer.Length - (bytBuffer.Length Mod 2))
                    Else
                      ' Any other first byte is decoded as single-byte text in the system ANSI
                      ' code page.
                      tempStringVal = System.Text.Encoding.Default.GetString(bytBuffer)
                    End If
                    m_Strings(idxNameRecord) = tempStringVal
                  End If
                Next
              End With
            Case "OS/2"
              'Let's ck out the OS2 table, which should tell us what format to look for the font data in.
              'Set the file position to the beginning of the OS/2 Data Table
              ntAddress = ToLittleEndianL(Directories(idxTable).Offset)
              ' The OS/2 layout is chosen by table length alone. A short 68-byte version 0 table
              ' and a 100-byte version 5 table are read as Version0 and Version3; the fields used
              ' lie within both. Any other length leaves the metrics and mMetricsVersion
              ' unchanged, though the embedding below is still recomputed from them.
              Select Case Directories(idxTable).Length
                Case ttfMetricsLength.Version0, ttfMetricsLength.Version0Short
                  m_Metrics0.Initialize()
                  FileGet(ttfFileNo, m_Metrics0, ntAddress + 1)
                  With m_Metrics0
                    ' Only fsSelection and fsType are swapped here. Every other metric field stays
                    ' in file byte order, so readers such as Weight must swap it themselves.
                    .fsSelection = ToLittleEndianI(.fsSelection)
                    .fsType = ToLittleEndianI(.fsType)
                  End With
                  mMetricsVersion = ttfMetricsVersion.Version0
                  ' Panose bytes need no swap.
                  m_PanoseFamily.NumericValue = m_Metrics0.panose(0)
                Case ttfMetricsLength.Version1
                  m_Metrics1.Initialize()
                  FileGet(ttfFileNo, m_Metrics1, ntAddress + 1)
                  With m_Metrics1
                    .fsSelection = ToLittleEndianI(.fsSelection)
                    .fsType = ToLittleEndianI(.fsType)
                  End With
                  mMetricsVersion = ttfMetricsVersion.Version1
                  m_PanoseFamily.NumericValue = m_Metrics1.panose(0)
                Case ttfMetricsLength.Version3, ttfMetricsLength.Version5
                  m_Metrics3.Initialize()
                  FileGet(ttfFileNo, m_Metrics3, ntAddress + 1)
                  With m_Metrics3
                    .fsSelection = ToLittleEndianI(.fsSelection)
                    .fsType = ToLittleEndianI(.fsType)
                  End With
                  mMetricsVersion = ttfMetricsVersion.Version3
                  m_PanoseFamily.NumericValue = m_Metrics3.panose(0)
              End Select
              m_Embedding.NumericValue = GetEmbeddingValue()
            Case Else
          End Select

        Next

        ' Set only after both passes. An error anywhere jumps past it and leaves the result False.
        RefreshFontInfo = True
      End If
    End With
' Reached both on success and through On Error, so the file is always closed. Only a raised error
' marks the font invalid.
ErrHandler:
    FileClose(ttfFileNo)
    If Err.Number > 0 Then
      m_ValidFontFile = False
    End If

  End Function
  'Retrieves the specified NAMERECORD data for a given language
  'and platform if available. Returns an empty string otherwise.
  Private Function GetFontInfo(Optional Info As NameID = NameID.gfiFullFontName) As String
    Dim intX As Integer
    Dim strTemp As String = ""
    'if this is true we haven't initialized yet
    If IsNothing(m_NameRecs) Then
      Return ""
    End If
    On Error Resume Next
    ' Each Windows-platform match replaces the candidate, and one in the preferred LCID stops the
    ' search. A non-Windows match is kept only while the candidate is empty, so a non-empty
    ' Windows string wins whatever the record order.
    For intX = 0 To UBound(m_NameRecs)
      If m_NameRecs(intX).NameID = Info Then
        'check to see if this is a Macintosh or Windows Name record.
        If m_NameRecs(intX).PlatformID = PlatformWindows Then
          'export string
          strTemp = m_Strings(intX)
          'exit when we find our preferred locale.
          If m_NameRecs(intX).LanguageID = m_LocaleID Then
            Exit For
          End If
        Else 'if were not on Windows it might be a Macintosh
          'record, save it in case we can't find a Windows version of it.
          If Len(strTemp) = 0 Then
            strTemp = m_Strings(intX)
          End If
        End If
      End If
    Next
    'Office 97 was giving us stuff off the end of the strings.
    'this next block fixes this problem.
    If strTemp Is Nothing Then strTemp = ""
    If strTemp.Length > 0 Then
      ' Exactly one trailing "?" is dropped, so a name that really ends in "?" loses it too.
      If Right(strTemp, 1) = "?" Then
        strTemp = Left(strTemp, strTemp.Length - 1)
      End If
    End If
    Return strTemp
  End Function
  ''' <summary>
  ''' Tries family, family plus subfamily, then full name, keeping the first that a
  ''' System.Drawing.Font reports back under the same name. Returns False and leaves m_FaceName
  ''' unchanged if none does.
  ''' </summary>
  Private Function xGetFaceName() As Boolean
    Dim strFaces() As String
    Dim lngIdx As Long
    ReDim strFaces(2)
    'Grab the stuff we know to be true most of the time.
    strFaces(0) = GetFontInfo(NameID.gfiFontFamilyName)
    strFaces(1) = GetFontInfo(NameID.gfiFontFamilyName) & " " & GetFontInfo(NameID.gfiFontSubfamilyName)
    'This is the most specific face name, based on spec, this should be right.
    strFaces(2) = GetFontInfo(NameID.gfiFullFontName)

    On Error Resume Next
    For lngIdx = 0 To UBound(strFaces)
      ' GDI+ substitutes another family for a name it cannot find, so a differing Font.Name
      ' rejects the candidate.
      Dim objFont As System.Drawing.Font = New System.Drawing.Font(strFaces(lngIdx), 12)
      If objFont.Name = strFaces(lngIdx) Then
        m_FaceName = strFaces(lngIdx)
        Return True
      End If
    Next
    Return False
  End Function
#End Region
#Region "Utilities"
  Private Function ToLittleEndianI(ByRef value As Integer) As Integer
    Return ByteSwap(value)
  End Function

  ''' <summary>
  ''' Reverses all four bytes: each 16-bit half is swapped and the halves exchange places. Example:
  ''' bytes 00 00 01 00 read as &amp;H00010000 come back as 256.
  ''' </summary>
  Private Function ToLittleEndianL(ByRef value As Long) As Long
    Return MakeLong(ByteSwap(WordLo(value)), ByteSwap(WordHi(value)))
  End Function
  Private Function BitValue(wordin As Integer, bit As Integer) As Integer
    If (bit >= 0) And (bit <= 15) Then
      BitValue = wordin And (2 ^ bit)
    End If
  End Function
  Private Function BitValueI(WordIn As Integer, bit As Integer) As Boolean
    ' Only bits 0 to 15 are tested; any other bit number gives False.
    If (bit >= 0) And (bit <= 15) Then
      Return (WordIn And (2 ^ bit)) > 0
    Else
      Return False
    End If
  End Function
  'Turn the two bytes used to store word values into
  'Intel form from Big Endian or vice versa.
  Private Function ByteSwap(WordIn As Integer) As Integer
    Dim iHi As Integer
    Dim iLo As Integer
    Dim lngTimes256 As Long
    ' A negative input is lifted by 65536 so the high byte comes from its unsigned 16-bit form.
    If WordIn < 0 Then
      iHi = (WordIn + 65536) \ 256
    Else
      iHi = WordIn \ 256
    End If
    iLo = WordIn And &HFF
    lngTimes256 = iLo * 256&
    ' A shifted low byte of &H80 or more would exceed &H7FFF, so it is wrapped to its negative
    ' 16-bit value.
    If lngTimes256 > &H7FFF Then
      iLo = lngTimes256 - &H10000
    Else
      iLo = lngTimes256
    End If
    ByteSwap = iLo Or iHi
  End Function
  'Make a long from 2 integers with the integer passed in as
  'the high word given the proper bit values. ;)
  Private Function MakeLong(WordHi As Integer, WordLo As Integer) As Long
    ' The low word is masked to 16 bits so a negative value does not sign-fill the high word.
    MakeLong = (WordHi * 65536&) Or (WordLo And &HFFFF&)
  End Function
  'Return the High Word of a Long Integer
  Private Function WordHi(LongIn As Long) As Integer
    ' Returns the upper 16 bits as a signed value: &H80000000 gives -32768.
    WordHi = ((LongIn And &HFFFF0000) \ &H10000)
  End Function
  'Return the Low Word of a Long Integer
  Private Function WordLo(LongIn As Long) As Integer
    ' Maps the low 16 bits to -32768..32767, so &HFFFF gives -1.
    If (LongIn And &HFFFF&) > &H7FFF Then
      WordLo = (LongIn And &HFFFF&) - &H10000
    Else
      WordLo = (LongIn And &HFFFF&)
    End If
  End Function

  'Check to see if passed string is a file or folder???
  Private Function IsFile(ByVal SpecIn As String) As Boolean
    Dim lngAttribs As Long
    Dim blnResult As Boolean = False
    Try
      lngAttribs = GetAttr(SpecIn)
      If (lngAttribs And vbDirectory) = vbDirectory Then
        blnResult = False
      Else
        blnResult = True
      End If
    Catch objErr As Exception

      blnResult = False
    End Try
    Return blnResult
  End Function
#End Region
  ''' <summary>
  ''' Reads the table directory again and sets m_FileFormat only when a DSIG table is found and the
  ''' format is not already OpenType; other files keep their format. It overwrites the shared OT
  ''' field.
  ''' </summary>
  Public Sub xxGetOutlineFormat()
    Dim idxTable, numTables, fileNo As Integer
    Dim tagName As String
    Dim myOS As System.OperatingSystem
    Dim TableDirectory As TableDirectoryEntry

    myOS = Environment.OSVersion
    fileNo = FreeFile()
    FileOpen(fileNo, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
    FileGet(fileNo, OT)

    numTables = SwapInteger(OT.numTables)
    For idxTable = 0 To numTables - 1
      FileGet(fileNo, TableDirectory)
      tagName = TableDirectory.Tag.ToUpper
      If tagName.ToUpper = "DSIG" And
         m_FileFormat <> FontFileFormat.fmtOpenType Then
        'Outline formats look a lot different. ;)
        If myOS.Platform = PlatformID.Win32NT Then
          m_FileFormat = FontFileFormat.fmtOpenType
        Else
          'This only gets us to the format of the file, which
          'includes TrueType Collections which may or may not
          'contain TrueType (and/or PostScript, V 1.5/3.0).
          'The outline format only applies to TrueType fonts,
          'not TrueType Collections.
          m_FileFormat = FontFileFormat.fmtTrueType
        End If
      End If
    Next
    FileClose(fileNo)

    On Error GoTo 0
    If LCase(Right(m_FileNameTTF, 3)) = "ttc" Then
    End If
  End Sub

  Public Function VerifyFormat() As Boolean
    Dim booBase1, booBase2, booBase4, booBase5, booBase6, booBase8, booBase9, booBase10, booDSIG, booPostScript As Boolean
    Dim lngVersion, file_number, cpt, columns As Integer
    Dim strFileExt As String
    Dim ttcTemp As TTC_HEADER
    Dim te As TableDirectoryEntry
    Dim tagList As String = ""
    Dim tagName As String

    If Not System.IO.File.Exists(m_FileNameTTF) Then
      VerifyFormat = False
      m_ValidFontFile = False
      m_FileFormat = FontFileFormat.fmtNone
      Exit Function
    Else
      ' 12 bytes is the size of both the offset table and the TTC header read below. Anything
      ' shorter is rejected before opening.
      If FileLen(m_FileNameTTF) < 12 Then
        VerifyFormat = False
        m_ValidFontFile = False
        m_FileFormat = FontFileFormat.fmtNone
        Exit Function
      End If
    End If
    If m_FileNameTTF.Length > 0 Then
      Dim myFile As New System.IO.FileInfo(m_FileNameTTF)
      ' Kept for the string bounds check in RefreshFontInfo.
      m_FileSizeBytes = myFile.Length


      'Now check the file extension to determine if what type of
      'file it's supposed to be. Macintosh varies from file to file,
      'so we will assume that .ttf is a TrueType File.

      If LCase(Right(m_FileNameTTF, 3)) = "ttc" Then
        'Get a file handle to work with
        file_number = FreeFile()
        FileOpen(file_number, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(file_number, ttcTemp)
        FileClose(file_number)
        ' A .ttc file is accepted on the "ttcf" tag alone: the table checks below are skipped and
        ' OutlineType keeps its previous value. A .ttc without the tag falls through to the
        ' single-font checks.
        If ttcTemp.TTCTag = "ttcf" Then
          VerifyFormat = True
          m_ValidFontFile = True
          m_FileFormat = FontFileFormat.fmtTrueTypeCollection
          Exit Function
        End If
      End If
    End If
    file_number = FreeFile()
    FileOpen(file_number, m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
    FileGet(file_number, OT)
    ' Only the upper 16 bits of the sfnt version are compared, and only these two values are
    ' accepted.
    lngVersion = SwapInteger(OT.sfntVersionA)
    If lngVersion <> 1 And lngVersion <> &H4F54 Then

      'Not TrueType
      VerifyFormat = False
      m_ValidFontFile = False
      m_FileFormat = FontFileFormat.fmtNone
      FileClose(file_number)
      Exit Function
    End If


    ' Zero is the same in either byte order, so the count is tested before swapping.
    If OT.numTables = 0 Then
      VerifyFormat = False
      m_ValidFontFile = False
      m_FileFormat = FontFileFormat.fmtNone
      FileClose(file_number)
      Exit Function
    End If
    columns = SwapInteger(OT.numTables)
    'Collect the table tags
    For cpt = 0 To columns - 1
      ' Entries are read one after another from the end of the 12-byte offset table, 16 bytes
      ' each.
      FileGet(file_number, te)
      tagName = te.Tag.ToUpper
      ' Tags are joined into one upper-case string and found by substring. Matching is therefore
      ' case-insensitive, and "CFF" also matches any longer tag containing it.
      tagList &= tagName & ", "
    Next
    booBase1 = InStr(tagList, "CMAP") <> 0
    booBase4 = InStr(tagList, "HEAD") <> 0
    booBase2 = InStr(tagList, "HHEA") <> 0
    booBase5 = InStr(tagList, "HMTX") <> 0
    booBase6 = InStr(tagList, "MAXP") <> 0
    booBase8 = InStr(tagList, "NAME") <> 0
    booBase10 = InStr(tagList, "POST") <> 0

    booBase9 = InStr(tagList, "OS/2") <> 0
    booDSIG = InStr(tagList, "DSIG") <> 0
    booPostScript = InStr(tagList, "CFF") <> 0
    FileClose(file_number)

    ' cmap, head, hhea, hmtx, maxp, name and post must all be present. OS/2, DSIG and CFF only
    ' inform the format and outline type.
    If (Not booBase1) Or (Not booBase4) Or
        (Not booBase2) Or (Not booBase5) Or
        (Not booBase6) Or (Not booBase8) Or
        (Not booBase10) Then
      VerifyFormat = False
      m_ValidFontFile = False
      m_FileFormat = FontFileFormat.fmtNone
    Else
      'Determine if it is TrueType OpenType.
      If booDSIG Then
        ' A DSIG table on a Windows NT platform makes the file OpenType whatever its extension.
        ' Otherwise the extension decides, and an extension other than ttf or otf leaves
        ' m_FileFormat as it was.
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
          m_FileFormat = FontFileFormat.fmtOpenType
        Else
          'This only gets us to the format of the file, which
          'includes TrueType Collections which may or may not
          'contain TrueType (and/or PostScript, V 1.5/3.0).
          'The outline format only applies to TrueType fonts,
          'not TrueType Collections.
          strFileExt = Right(m_FileNameTTF, 3).ToLower
          Select Case strFileExt
            Case "ttf"
              m_FileFormat = FontFileFormat.fmtTrueType
            Case "otf"
              m_FileFormat = FontFileFormat.fmtOpenType
            Case Else
          End Select
        End If
      Else
        strFileExt = Right(m_FileNameTTF, 3).ToLower
        Select Case strFileExt
          Case "ttf"
            m_FileFormat = FontFileFormat.fmtTrueType
          Case "otf"
            m_FileFormat = FontFileFormat.fmtOpenType
          Case Else
        End Select
      End If
      'Determine if it is PostScript based or has a TrueType outline.
      If booPostScript Then
        m_OutlineType = FontOutlineType.Postscript
      Else
        m_OutlineType = FontOutlineType.TrueType
      End If
      VerifyFormat = True
      m_ValidFontFile = True
    End If

  End Function

  Public Property TrueTypeFile() As String
    Get
      Return m_FileNameTTF
    End Get
    Set(ByVal strValue As String)
      ' The name is cleared first, so a blank or missing path leaves TrueTypeFile empty. The
      ' validity, format and metrics from any earlier file stay as they were.
      m_FileNameTTF = ""
      If strValue.Trim.Length = 0 Then
        Exit Property
      End If
      'Check to see if we've been given a filename.
      Try
        If Not System.IO.File.Exists(strValue) Then
          Exit Property
        End If
      Catch objErr As Exception
        Exit Property
      End Try
      m_FileNameTTF = strValue
      ' The result is discarded; callers read ValidTrueTypeFile. Names and metrics are not loaded
      ' here; RefreshFontInfo does that.
      Dim retcode As Boolean = VerifyFormat()
    End Set
  End Property

  Public Property Broadcast() As Boolean
    Get
      Broadcast = m_Broadcast
    End Get
    Set(ByVal vNewValue As Boolean)
      m_Broadcast = vNewValue
    End Set
  End Property


  Public ReadOnly Property PanoseFamily() As PanoseFamilyType
    Get
      PanoseFamily = m_PanoseFamily
    End Get
  End Property
  Public ReadOnly Property Embedding() As EmbeddingType
    Get
      Embedding = m_Embedding
    End Get
  End Property

  Public ReadOnly Property OutlineType() As FontOutlineType
    Get
      OutlineType = m_OutlineType
    End Get
  End Property

  Public ReadOnly Property FileFormat() As FontFileFormat
    Get
      FileFormat = m_FileFormat
    End Get
  End Property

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
  Public ReadOnly Property Copyright() As String
    Get
      Copyright = GetFontInfo(NameID.gfiCopyrightNotice)
    End Get
  End Property
  Public ReadOnly Property Vendor() As String
    Get
      Vendor = GetFontInfo(NameID.gfiVendor)
    End Get
  End Property
  Public ReadOnly Property Author() As String
    Get
      Author = GetFontInfo(NameID.gfiAuthor)
    End Get
  End Property

  Public ReadOnly Property Description() As String
    Get
      Description = GetFontInfo(NameID.gfiDescription)
    End Get
  End Property



  Public ReadOnly Property VendorURL() As String
    Get
      VendorURL = GetFontInfo(NameID.gfiVendorURL)
    End Get
  End Property

  Public ReadOnly Property AuthorURL() As String
    Get
      AuthorURL = GetFontInfo(NameID.gfiAuthorURL)
    End Get
  End Property

  Public ReadOnly Property License() As String
    Get
      License = GetFontInfo(NameID.gfiLicense)
    End Get
  End Property
  Public ReadOnly Property LicenseURL() As String
    Get
      LicenseURL = GetFontInfo(NameID.gfiLicenseURL)
    End Get
  End Property

  Public ReadOnly Property FaceName() As String
    Get
      FaceName = m_FaceName
    End Get
  End Property

  Public ReadOnly Property FontFamily() As String
    Get
      FontFamily = GetFontInfo(NameID.gfiFontFamilyName)
    End Get
  End Property

  Public ReadOnly Property FullFamilyName() As String
    Get
      FullFamilyName = GetFontInfo(NameID.gfiFullFontName)
    End Get
  End Property
  Public ReadOnly Property Installed() As Boolean
    Get
      Installed = m_WasInstalled
    End Get
  End Property
  Public ReadOnly Property FontSubFamily() As String
    Get
      FontSubFamily = GetFontInfo(NameID.gfiFontSubfamilyName)
    End Get
  End Property
  Public ReadOnly Property PostscriptName() As String
    Get
      PostscriptName = GetFontInfo(NameID.gfiPostscriptName)
    End Get
  End Property

  Public ReadOnly Property Trademark() As String
    Get
      Trademark = GetFontInfo(NameID.gfiTrademark)
    End Get
  End Property

  Public ReadOnly Property UniqueIdentifier() As String
    Get
      UniqueIdentifier = GetFontInfo(NameID.gfiUniqueFontIdentifier)
    End Get
  End Property
  Public ReadOnly Property ValidTrueTypeFile() As Boolean
    Get
      ValidTrueTypeFile = m_ValidFontFile
    End Get
  End Property
  Public ReadOnly Property Version() As String
    Get
      Version = GetFontInfo(NameID.gfiVersionString)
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
  Public ReadOnly Property FileSizeString() As String
    Get
      Dim fss As String = "0k"
      If m_FileSizeBytes > 0 Then
        ' Size in KiB rounded by CInt, which rounds halves to even: 1536 bytes gives "2k", 2560
        ' gives "2k", and 1 to 512 bytes give "0k".
        fss = (CInt(m_FileSizeBytes / 1024)).ToString & "k"
      End If
      Return fss
    End Get
  End Property
  Public ReadOnly Property FontStringData() As cFontStringData
    Get
      Dim stringData As New cFontStringData
      stringData.Description = Description
      stringData.Vendor = Vendor
      stringData.VendorURL = VendorURL
      stringData.Designer = Author
      stringData.DesignerURL = AuthorURL
      stringData.Copyright = Copyright
      stringData.Trademark = Trademark
      stringData.License = License
      stringData.Version = Version
      stringData.Embedding = Embedding.StringValue
      Return stringData
    End Get
  End Property
  ''' <summary>
  ''' usWeightClass is stored unswapped, so it is swapped on each read: a normal weight stored as
  ''' -28671 comes back as 400. With no OS/2 table read, the zeroed Version0 metrics give 0.
  ''' </summary>
  Public ReadOnly Property Weight() As Integer
    Get
      Dim iWeight As Integer = 0
      Select Case mMetricsVersion
        Case ttfMetricsVersion.Version0
          iWeight = m_Metrics0.usWeightClass
        Case ttfMetricsVersion.Version1
          iWeight = m_Metrics1.usWeightClass
        Case ttfMetricsVersion.Version3
          iWeight = m_Metrics3.usWeightClass
      End Select
      iWeight = ToLittleEndianI(iWeight)
      Return iWeight
    End Get
  End Property

  ''' <summary>
  ''' Swaps the two bytes of a 16-bit value and returns it unsigned, 0 to 65535: &amp;H0100 gives 1,
  ''' and &amp;HFF00 read as -256 gives 255.
  ''' </summary>
  Private Function SwapInteger(ByVal i As Long) As Long
    ' Just flips around the two bytes in a two byte number.
    Return (i \ 256 And &HFF) Or ((i And &HFF) * 256)

  End Function

End Class
End Namespace
