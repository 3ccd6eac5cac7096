' Reads descriptive data from a TrueType or OpenType font file, or from the first font of a
' collection. Setting TrueTypeFile runs VerifyFormat, which checks the header and table directory
' and records the file size, format, outline type and valid flag. RefreshFontInfoNew must then be
' called to load the name records, their decoded strings and one version of the OS/2 metrics, and
' it returns False at once unless the file was verified. Text properties go through GetFontInfo's
' language-aware search of the parallel name-record and string arrays. Style, weight and embedding
' read whichever metrics structure mMetricsVersion names, and big-endian file values are reversed
' with the helper functions.
Namespace lorsarex
Public Class cTrueTypeInfo

	''' <summary>
	''' Name records from the 'name' table. m_Strings holds the decoded text at the same index; the
	''' two arrays are resized together, and m_Strings(i) stays Nothing for records that were
	''' skipped or had no length.
	''' </summary>
	Private m_NameRecs() As NAMERECORD
	''' <summary>
	''' Both fields keep these defaults until an OS/2 table is read, because they are only
	''' overwritten inside that branch of RefreshFontInfoNew.
	''' </summary>
	Private m_PanoseFamily As PanoseFamilyType = New PanoseFamilyType(PanoseFamilyType.enPanoseFamily.PAN_ANY)
	Private m_Embedding As EmbeddingType = New EmbeddingType(EmbeddingType.enEmbedding.Editable)
	Private m_OutlineType As fontindex.eFontOutlineType = fontindex.eFontOutlineType.TrueType
	''' <summary>
	''' Only the structure named by mMetricsVersion holds current data; the other two keep whatever
	''' an earlier read left in them.
	''' </summary>
	Private m_Metrics0 As WindowsMetricsV0
	Private m_Metrics1 As WindowsMetricsV1
	Private m_Metrics3 As WindowsMetricsV3
	Private mMetricsVersion As ttfMetricsVersion
	Private m_Broadcast As Boolean = False
	Private m_Strings() As String
	''' <summary>
	''' Set by VerifyFormat. RefreshFontInfoNew reads it to decide whether to start from the
	''' collection header.
	''' </summary>
	Private m_FileFormat As FontFileFormat = FontFileFormat.fmtNone
	Private m_Tables() As String
	Private m_TableCount As Integer
	''' <summary>
	''' Four ASCII characters from the OS/2 vendor field. It is reset to Nothing at the start of
	''' every refresh and filled only when an OS/2 table of a recognised length is read.
	''' </summary>
	Private m_VendorCode As String = Nothing
	Private m_VendorCodeString As String = Nothing
	''' <summary>
	''' Set by VerifyFormat from the file length. RefreshFontInfoNew uses it to cut back string
	''' reads that would run past the end of the file.
	''' </summary>
	Private m_FileSizeBytes As Long = 0

	''' <summary>
	''' The single-font header as read by VerifyFormat, with the 4-byte version split into two
	''' Shorts. RefreshFontInfoNew declares a local OT of another type that hides this field.
	''' </summary>
	Private OT As OFFSETTABLE_OLD

	Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Long, _
																ByVal wMsg As Long, _
																ByVal wParam As Long, _
																ByVal lParam As Long) As Long
	Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
	Private Const HWND_BROADCAST As Long = &HFFFF&
	Private Const PlatformMacintosh As Integer = 1
	Private Const PlatformWindows As Integer = 3
	Private Const WM_FONTCHANGE As Long = &H1D

#Region "Win32 TrueType ""FONT"" Resource Format"

	''' <summary>
	''' Each metrics structure follows an OS/2 table field for field, so its byte size equals a
	''' ttfMetricsLength value (78, 86 or 96) and FileGet fills it in one read. Values arrive in
	''' file byte order and are swapped only where they are used.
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
		<VBFixedArray(3)> Public achVendID() As Byte
		Public fsSelection As Short
		Public usFirstCharIndex As Short
		Public usLastCharIndex As Short
		Public sTypoAscender As Short
		Public sTypoDescender As Short
		Public sTypoLineGap As Short
		Public usWinAscent As Short
		Public usWinDescent As Short
		''' <summary>
		''' Sizes the panose and vendor arrays to 10 and 4 bytes. It is called before each FileGet
		''' into the structure.
		''' </summary>
		Public Sub Initialize()
			ReDim panose(9)
			ReDim achVendID(3)
		End Sub
	End Structure
	Private Structure WindowsMetricsV1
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
		<VBFixedArray(3)> Public achVendID() As Byte
		Public fsSelection As Short
		Public usFirstCharIndex As Short
		Public usLastCharIndex As Short
		Public sTypoAscender As Short
		Public sTypoDescender As Short
		Public sTypoLineGap As Short
		Public usWinAscent As Short
		Public usWinDescent As Short
		Public ulCodePageRange1 As Integer
		Public ulCodePageRange2 As Integer
		Public Sub Initialize()
			ReDim panose(9)
			ReDim achVendID(3)
		End Sub
	End Structure
	Private Structure WindowsMetricsV3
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
		<VBFixedArray(3)> Public achVendID() As Byte
		Public fsSelection As Short
		Public usFirstCharIndex As Short
		Public usLastCharIndex As Short
		Public sTypoAscender As Short
		Public sTypoDescender As Short
		Public sTypoLineGap As Short
		Public usWinAscent As Short
		Public usWinDescent As Short
		Public ulCodePageRange1 As Integer
		Public ulCodePageRange2 As Integer
		Public sxHeight As Short
		Public sCapHeight As Short
		Public usDefaultChar As Short
		Public usBreakChar As Short
		Public usMaxContent As Short
		Public Sub Initialize()
			ReDim panose(9)
			ReDim achVendID(3)
		End Sub
	End Structure
	''' <summary>
	''' 12 bytes: a four-character tag followed by two Integers. VerifyFormat compares the tag with
	''' ttcf.
	''' </summary>
	Private Structure TTC_HEADER
		<VBFixedString(4)> Public TTCTag As String
		Public Version As Integer
		Public numFonts As Integer
	End Structure

	''' <summary>
	''' 16-byte directory entry. TableDirectoryEntry has the same layout; VerifyFormat uses that one
	''' and RefreshFontInfoNew uses this one.
	''' </summary>
	Private Structure TABLEDIRECTORY
		<VBFixedString(4)> Public Tag As String
		Public Checksum As Integer
		Public Offset As Integer
		Public Length As Integer
	End Structure
	Private Structure TableDirectoryEntry
		<VBFixedString(4)> Public Tag As String
		Public Checksum As Integer
		Public Offset As Integer
		Public Length As Integer
	End Structure
	Private Structure TableEntry
		Public sName As String
		Public sDescription As String
	End Structure
	''' <summary>
	''' Only MagicNumber is used. It lies 12 bytes into the structure, after three Integers.
	''' </summary>
	Private Structure FONTHEADER
		Public TableVersionNumber As Integer
		Public FontRevision As Integer
		Public CheckSumAdjustment As Integer
		Public MagicNumber As Integer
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
	''' Six Shorts, 12 bytes in all, read one after another directly behind the naming table header.
	''' </summary>
	Private Structure NAMERECORD
		Public PlatformID As Short
		Public PlatformSpecificEncodingID As Short
		Public LanguageID As Short
		Public NameID As Short
		Public StringLength As Short
		Public StringOffset As Short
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
	''' 6-byte header at the start of the name table. OffsetToStringStorage is counted from the
	''' table start.
	''' </summary>
	Private Structure NAMINGTABLE
		Public FormatSelector As Short
		Public NumberOfNameRecords As Short
		Public OffsetToStringStorage As Short
	End Structure
	Private Structure NAMINGTABLE_OLD
		Public FormatSelector As Integer
		Public NameRecords As Integer
		Public offsStrings As Integer
	End Structure
	''' <summary>
	''' Numeric name IDs compared with NAMERECORD.NameID. The values jump from 14 to 19.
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
	''' 12 bytes. NumberOfTables is the only field converted and used.
	''' </summary>
	Private Structure OFFSETTABLE
		Public Version As Integer
		Public NumberOfTables As Short
		Public SearchRange As Short
		Public EntrySelector As Short
		Public RangeShift As Short
	End Structure
	Private Structure OFFSETTABLE_OLD
		Public sfntVersionA As Short
		Public sfntVersionB As Short
		Public numTables As Short
		Public SearchRange As Short
		Public EntrySelector As Short
		Public RangeShift As Short
	End Structure
	''' <summary>
	''' Bit positions within fsType. GetEmbeddingValue tests positions 1 to 3.
	''' </summary>
	Private Enum WindowsMetricsEmbeddingBit
		bitInstallable = 0
		bitRestricted = 1
		bitPrintPreview = 2
		bitEditable = 3
	End Enum
	Private Enum WindowsMetricsSelectionBit
		bitItalic = 0
		bitUnderscore = 1
		bitNegative = 2
		bitOutlined = 3
		bitStrikeout = 4
		bitBold = 5
		bitRegular = 6
	End Enum
	''' <summary>
	''' Byte lengths of OS/2 tables, matched exactly against the directory length in
	''' RefreshFontInfoNew.
	''' </summary>
	Private Enum ttfMetricsLength
		Version0Short = 68
		Version0 = 78
		Version1 = 86
		Version3 = 96
		Version5 = 100
	End Enum
	Private Enum ttfMetricsVersion
		Version0 = 0
		Version1 = 1
		Version3 = 3
	End Enum
	''' <summary>
	''' Index into the 10-byte panose array. Only FamilyType, byte 0, is read.
	''' </summary>
	Private Enum PanoseBit
		FamilyType = 0
		SerifStyle = 1
		Weight = 2
		Proportion = 3
		Contrast = 4
		StrokeVariation = 5
		ArmStyle = 6
		Letterform = 7
		Midline = 8
		XHeight = 9
	End Enum

#End Region

	''' <summary>
	''' Makes two passes over the name records. The first pass takes a Windows-platform record whose
	''' language is the system LCID or 1033, and stops there; a non-Windows match fills the result
	''' only while it is still empty, and a later Windows match still replaces it. If nothing was
	''' found, the second pass takes the first record with the ID and any non-Nothing string,
	''' whatever its platform or language. Example: a Macintosh 'Foo' at index 0 and a Windows 1033
	''' 'Foo Sans' at index 3 give 'Foo Sans'.
	''' </summary>
	Private Function GetFontInfo(Optional ByVal Info As NameID = NameID.gfiFullFontName) As String
		' get the desired item from the given font's "Names" table
		Dim I As Integer
		Dim retstr As String = ""
		' No name table has been loaded yet, so every text property returns an empty string.
		If IsNothing(m_NameRecs) Then Return ""
		' From here on, any runtime error skips to the next statement instead of propagating.
		On Error Resume Next
		For I = 0 To UBound(m_NameRecs)
			If m_NameRecs(I).NameID = CShort(Info) Then
				If m_NameRecs(I).PlatformID = PlatformWindows Then
					If Not IsNothing(m_Strings(I)) Then
						' A Windows record in another language is passed over here, but the second
						' pass can still return it.
						If m_NameRecs(I).LanguageID = m_LocaleID Or m_NameRecs(I).LanguageID = 1033 Then
							retstr = m_Strings(I)
							Exit For
						End If
					End If
				Else
					If Len(retstr) = 0 And Not IsNothing(m_Strings(I)) Then
						If Len(m_Strings(I)) > 0 Then retstr = m_Strings(I)
					End If
				End If
			End If
		Next
		If retstr Is Nothing Then retstr = ""
		If retstr.Length = 0 Then
			For I = 0 To UBound(m_NameRecs)
				If m_NameRecs(I).NameID = CShort(Info) Then
					If Not IsNothing(m_Strings(I)) Then
						retstr = m_Strings(I)
						Exit For
					End If
				End If
			Next
		End If
		If retstr.Length > 0 Then
			' One trailing '?' is removed.
			If Right(retstr, 1) = "?" Then
				retstr = Left(retstr, retstr.Length - 1)
			End If
		End If
		' Spaces are trimmed after the question mark is removed, so 'Name ?' ends as 'Name'.
		retstr = LTrim(RTrim(retstr))
		Return retstr
	End Function

	''' <summary>
	''' The candidates are the family name, the family plus subfamily, and the full name. Each pass
	''' builds a 12-point Font from the family-plus-subfamily name and compares the name that Font
	''' reports with that pass's candidate. The first equal candidate is stored in m_FaceName and
	''' True is returned; with no match the result stays False and m_FaceName is unchanged.
	''' </summary>
	Private Function xGetFaceName() As Boolean
		' find out what the correct face name is: not quite as easy as it sounds...
		Dim fntNames(2) As String
		Dim lngFont As Long
		Dim fntTest As Font

		fntNames(0) = Me.GetFontInfo(NameID.gfiFontFamilyName)
		fntNames(1) = Me.GetFontInfo(NameID.gfiFontFamilyName) & " " & _
									Me.GetFontInfo(NameID.gfiFontSubfamilyName)
		fntNames(2) = Me.GetFontInfo(NameID.gfiFullFontName)

		On Error Resume Next
		For lngFont = 0 To 2
			fntTest = New Font(fntNames(1), 12.0)
			If fntTest.Name = fntNames(lngFont) Then
				Me.m_FaceName = fntNames(lngFont)
				xGetFaceName = True
				Exit Function
			End If
		Next lngFont

	End Function

	''' <summary>
	''' 16-bit reversal for Shorts read from the big-endian file; ByteSwap does the arithmetic.
	''' </summary>
	Private Function ToLittleEndianI(ByRef value As Integer) As Integer
		Return ByteSwap(value)
	End Function

	''' <summary>
	''' Reverses all four bytes: the swapped low word becomes the high word, and the swapped high
	''' word becomes the low word. Example: &amp;H01020304 splits into &amp;H0102 and &amp;H0304,
	''' which swap to &amp;H0201 and &amp;H0403, giving &amp;H04030201.
	''' </summary>
	Private Function ToLittleEndianL(ByRef value As Long) As Long
		Return MakeLong(ByteSwap(WordLo(value)), ByteSwap(WordHi(value)))
	End Function

	''' <summary>
	''' Returns the bit's place value when it is set, else 0; e.g. Wordin &amp;H21 with bit 5 gives
	''' 32. Bits outside 0 to 15 return the default 0.
	''' </summary>
	Private Function BitValue(ByVal Wordin As Integer, ByVal bit As Integer) As Integer
		' return the specified bit value as an integer mask
		If bit >= 0 And bit <= 15 Then
			BitValue = Wordin And CLng(2 ^ bit)
		End If
	End Function

	''' <summary>
	''' Bits outside 0 to 15 give False. For a negative word, bit 15 tests True, since the And
	''' yields the positive mask 32768.
	''' </summary>
	Private Function BitValueI(ByVal WordIn As Integer, ByVal bit As Integer) As Boolean
		' return the specified bit value as a boolean (0 or 1)
		If bit >= 0 And bit <= 15 Then
			BitValueI = ((WordIn And CLng(2 ^ bit)) > 0)
		Else
			BitValueI = 0
		End If
	End Function

	''' <summary>
	''' Expects a value in Short range. The high byte is taken after shifting negatives into 0 to
	''' 65535, and the low byte moved up is brought back into Short range, so the result always fits
	''' a Short. Example: 258 (&amp;H0102) gives 513 (&amp;H0201); -2 (&amp;HFFFE) gives b1 = 255
	''' and b0 = -512, so the result is -257 (&amp;HFEFF).
	''' </summary>
	Private Function ByteSwap(ByVal WordIn As Integer) As Integer
		' swap the bytes within a 16-bit integer
		Dim b1 As Integer
		Dim b0 As Integer
		Dim h As Long

		If WordIn < 0 Then
			b1 = ((WordIn + &H10000) \ &H100)
		Else
			b1 = (WordIn \ &H100)
		End If

		b0 = (WordIn And &HFF)
		h = (b0 * &H100&)

		If h > &H7FFF Then
			b0 = h - &H10000
		Else
			b0 = CInt(h)
		End If

		ByteSwap = b0 Or b1

	End Function

	''' <summary>
	''' The low word is masked to 16 bits so that a negative value does not spread its sign into the
	''' high half.
	''' </summary>
	Private Function MakeLong(ByVal WordHi As Integer, ByVal WordLo As Integer) As Long
		MakeLong = (WordHi * &H10000&) Or (WordLo And &HFFFF&)
	End Function

	''' <summary>
	''' The literal &amp;HFFFF0000 is an Integer and sign-extends to Long, so bits above 31 are kept
	''' and a negative input yields a negative word.
	''' </summary>
	Private Function WordHi(ByVal LongIn As Long) As Integer
		WordHi = CInt((LongIn And &HFFFF0000) \ &H10000)
	End Function

	''' <summary>
	''' Returns the low 16 bits as a signed Short-range value; e.g. &amp;H1234FFFE gives -2.
	''' </summary>
	Private Function WordLo(ByVal LongIn As Long) As Integer
		If ((LongIn And &HFFFF) > &H7FFF) Then
			WordLo = CInt((LongIn And &HFFFF) - &H10000)
		Else
			WordLo = CInt(LongIn And &HFFFF)
		End If
	End Function

	''' <summary>
	''' True for any path whose attributes lack the directory bit. If GetAttr throws, for example on
	''' a missing path, the result is False.
	''' </summary>
	Private Function IsFile(ByVal SpecIn As String) As Boolean
		Dim attrib As Long
		Dim errA As Exception
		Dim result As Boolean = False

		Try
			attrib = GetAttr(SpecIn)
			' if it's a directory or device...
			If ((attrib And vbDirectory) = vbDirectory) Then
				result = False
			Else
				result = True
			End If
		Catch errA
			result = False
		End Try

		Return result

	End Function

	''' <summary>
	''' Reads the 'head', 'name' and 'OS/2' tables of a single sfnt file, or of the first font of a
	''' collection, into the name record, string and metrics fields. Returns True only when the head
	''' magic number matches and no error occurs.
	''' </summary>
	Public Function RefreshFontInfoNew(ByVal pOnlyEssentials As Boolean) As Boolean
		Dim FH As FONTHEADER
		Dim NT As NAMINGTABLE
		' This local OFFSETTABLE hides the OFFSETTABLE_OLD field that VerifyFormat fills.
		Dim OT As OFFSETTABLE
		Dim TD() As TABLEDIRECTORY
		Dim I As Integer
		Dim use As Boolean
		Dim tPos As Integer
		Dim fPos As Integer
		Dim bPos As Integer
		Dim sString As String
		Dim tString() As Byte
		Dim lpDebugString As String = ""
		Dim j As Integer
		Dim fs As Integer

		use = False
		Me.m_VendorCode = Nothing
		Me.m_VendorCodeString = Nothing
		On Error GoTo EH
		' Requires a prior successful VerifyFormat. This return comes before the file is opened,
		' so the EH cleanup is not reached.
		If Not m_ValidFontFile Then Return False
		fs = FreeFile()
		FileOpen(fs, Me.m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
		If Me.m_FileNameTTF.ToLower.IndexOf("simsun.ttc") > -1 Then
			lpDebugString = ""
		End If
		' FileGet without a position reads from the start of the freshly opened file. A
		' collection's 12-byte header is followed by the offset of each font, and the first font's
		' offset table is read there. The directory entries follow the 12-byte offset table
		' directly, so TD is read with no position either.
		If m_FileFormat = FontFileFormat.fmtTrueTypeCollection Then
			FileGet(fs, fPos, 13)
			' e.g. a stored offset of 12 is converted and then read from position 13, since
			' FileGet positions start at 1.
			FileGet(fs, OT, ToLittleEndianL(fPos) + 1)
		Else
			FileGet(fs, OT)
		End If
		' ToLittleEndianI keeps the result within Short range, so assigning it back cannot
		' overflow.
		OT.NumberOfTables = ToLittleEndianI(OT.NumberOfTables)
		ReDim TD(OT.NumberOfTables - 1)
		FileGet(fs, TD)

		' Lengths are converted only up to the head entry, because the loop exits there. The OS/2
		' length test below compares TD(I).Length, so it can match only where this conversion has
		' happened.
		For I = 0 To OT.NumberOfTables - 1
			TD(I).Length = ToLittleEndianL(TD(I).Length)
			If TD(I).Tag.ToLower = "head" Then
				' get position of font header
				fPos = CInt(ToLittleEndianL(TD(I).Offset))
				' this is the 'FONT DATA' table
				FileGet(fs, FH, fPos + 1)
				' If no head entry is found, the flag keeps its True value and reading continues.
				m_ValidFontFile = (&H5F0F3CF5 = ToLittleEndianL(FH.MagicNumber))
				Exit For
			End If
		Next

		If Me.m_ValidFontFile Then

			For I = 0 To OT.NumberOfTables - 1
				' Tags are compared in upper case, so the lowercase 'name' tag matches NAME.
				Select Case TD(I).Tag.ToUpper
					Case "NAME"
						' get position of naming table
						tPos = CInt(ToLittleEndianL(TD(I).Offset))

						' read the 'Naming' table
						FileGet(fs, NT, tPos + 1)
						NT.NumberOfNameRecords = ToLittleEndianI(NT.NumberOfNameRecords)
						NT.OffsetToStringStorage = ToLittleEndianI(NT.OffsetToStringStorage)
						' Zero records give empty arrays, so the string loop does nothing.
						ReDim m_NameRecs(NT.NumberOfNameRecords - 1)
						For j = 0 To UBound(m_NameRecs)
							' Read with no position, so each record continues straight after the
							' naming table header or the previous record.
							FileGet(fs, m_NameRecs(j))
							m_NameRecs(j).PlatformID = ToLittleEndianI(m_NameRecs(j).PlatformID)
							m_NameRecs(j).PlatformSpecificEncodingID = ToLittleEndianI(m_NameRecs(j).PlatformSpecificEncodingID)
							m_NameRecs(j).LanguageID = ToLittleEndianI(m_NameRecs(j).LanguageID)
							m_NameRecs(j).NameID = ToLittleEndianI(m_NameRecs(j).NameID)
							m_NameRecs(j).StringLength = ToLittleEndianI(m_NameRecs(j).StringLength)
							m_NameRecs(j).StringOffset = ToLittleEndianI(m_NameRecs(j).StringOffset)
						Next j
						' Rebuilt on every refresh, so strings from a previously read font are not
						' kept.
						ReDim m_Strings(UBound(m_NameRecs))

						' read each 'Name' record
						For j = 0 To UBound(m_NameRecs)
							' if we seek all Info, then continue.
							If pOnlyEssentials Then
								' otherwise, we are only interested in the following
								use = ((m_NameRecs(j).NameID = NameID.gfiFontFamilyName) Or _
									  (m_NameRecs(j).NameID = NameID.gfiFullFontName) Or _
									  (m_NameRecs(j).NameID = NameID.gfiVendor))
							Else
								use = True
							End If
							' With pOnlyEssentials, only family (1), full name (4) and vendor (8)
							' strings are decoded. The other records stay in m_NameRecs with
							' Nothing strings, and GetFontInfo returns empty text for them.
							If use Then
								' StringOffset is a Short, so an offset above &H7FFF becomes
								' negative after conversion and the record is skipped.
								If (m_NameRecs(j).StringLength > 0) And (m_NameRecs(j).StringOffset >= 0) Then
									' String position = table offset + storage offset + record
									' offset, e.g. 1000 + 300 + 20 = 1320, read from file position
									' 1321. Records with a zero length are skipped and keep
									' Nothing.
									bPos = tPos + NT.OffsetToStringStorage + m_NameRecs(j).StringOffset
									' The upper bound is StringLength, so the buffer holds one
									' byte more than the string. Near the end of the file it is
									' cut back to the bytes that remain: size 2000, bPos 1990 and
									' length 20 give a 21-byte buffer that would end past 2000, so
									' it becomes 10 bytes, offsets 1990 to 1999.
									ReDim tString(m_NameRecs(j).StringLength)
									If bPos + 1 + tString.Length > m_FileSizeBytes Then
										ReDim tString(m_FileSizeBytes - (bPos + 1))
										FileGet(fs, tString, bPos + 1)
									Else
										FileGet(fs, tString, bPos + 1)
									End If
									' Windows-platform strings are big-endian UTF-16, as are others
									' whose first byte is zero, the high byte of a Latin character.
									' The lone extra buffer byte is left out. Other strings are
									' read as single-byte ANSI.
									If tString(0) = 0 Or m_NameRecs(j).PlatformID = PlatformWindows Then
										' e.g. StringLength 20 gives a 21-byte buffer, of which 20
										' bytes decode to 10 characters. The ANSI branch below
										' decodes the whole buffer, extra byte included.
										sString = System.Text.Encoding.BigEndianUnicode.GetString(tString, 0, tString.Length - (tString.Length Mod 2))
									Else
										sString = System.Text.Encoding.Default.GetString(tString)
									End If
									m_Strings(j) = sString
								End If
							End If
						Next
					Case "OS/2"
						' 3. check for the OS/2 table
						fPos = CInt(ToLittleEndianL(TD(I).Offset))
						' The OS/2 version is chosen by the exact table length, which equals the
						' byte size of the matching structure. A short 68-byte version 0 table
						' and a 100-byte version 5 table are read as Version0 and Version3; the
						' fields used here lie within both. Any other length reads nothing and
						' leaves the previous metrics and version in place, but the embedding
						' value is still recalculated.
						Select Case TD(I).Length
							Case ttfMetricsLength.Version0, ttfMetricsLength.Version0Short
								' Each branch sizes the arrays, reads the record at the table
								' offset, converts only fsSelection and fsType, and records which
								' structure is current. usWeightClass stays raw and is converted
								' in Weight.
								m_Metrics0.Initialize()
								FileGet(fs, m_Metrics0, fPos + 1)
								m_Metrics0.fsSelection = ToLittleEndianI(m_Metrics0.fsSelection)
								m_Metrics0.fsType = ToLittleEndianI(m_Metrics0.fsType)
								mMetricsVersion = ttfMetricsVersion.Version0
								' The panose family value is a single byte, so it needs no byte
								' swap and is cast straight to the family enum.
								m_PanoseFamily.NumericValue = CType(m_Metrics0.panose(PanoseBit.FamilyType), PanoseFamilyType.enPanoseFamily)
								' The four vendor bytes decode as ASCII into m_VendorCode, the key
								' that pVendorCodeString looks up.
								m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics0.achVendID)
							Case ttfMetricsLength.Version1
								' this call retrieves a little more information than v0
								m_Metrics1.Initialize()
								FileGet(fs, m_Metrics1, fPos + 1)
								m_Metrics1.fsSelection = ToLittleEndianI(m_Metrics1.fsSelection)
								m_Metrics1.fsType = ToLittleEndianI(m_Metrics1.fsType)
								mMetricsVersion = ttfMetricsVersion.Version1
								m_PanoseFamily.NumericValue = CType(m_Metrics1.panose(PanoseBit.FamilyType), PanoseFamilyType.enPanoseFamily)
								m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics1.achVendID)
							Case ttfMetricsLength.Version3, ttfMetricsLength.Version5
								m_Metrics3.Initialize()
								FileGet(fs, m_Metrics3, fPos + 1)
								m_Metrics3.fsSelection = ToLittleEndianI(m_Metrics3.fsSelection)
								m_Metrics3.fsType = ToLittleEndianI(m_Metrics3.fsType)
								mMetricsVersion = ttfMetricsVersion.Version3
								m_PanoseFamily.NumericValue = CType(m_Metrics3.panose(PanoseBit.FamilyType), PanoseFamilyType.enPanoseFamily)
								m_VendorCode = System.Text.Encoding.ASCII.GetString(m_Metrics3.achVendID)
						End Select
						' Recomputed from whichever metrics version is current, after the branch
						' above has updated it.
						m_Embedding.NumericValue = GetEmbeddingValue()

				End Select
			Next

			RefreshFontInfoNew = True
		End If

' Reached both after success and on error. The file is closed either way, and any error marks the
' font invalid.
EH:

		FileClose(fs)
		If Err.Number > 0 Then
			m_ValidFontFile = False
		End If
	End Function
	''' <summary>
	''' Checks, in order: that the file exists, a length of at least 12 bytes, a ttcf tag for .ttc
	''' files, the sfnt version and a non-zero table count, and then the presence of seven required
	''' tables. Each failure path sets m_ValidFontFile to False and m_FileFormat to fmtNone. A
	''' collection is accepted on its tag alone, so its outline type is left as it was.
	''' </summary>
	Public Function VerifyFormat() As Boolean
		' verify that file is indeed a font file
		' and set Me.ValidTrueType flag

		' Test for TrueType or OpenType
		Dim bDSIG, bCFF, bOS2, bCMAP, bHEAD, bHHEA, bHMTX, bMAXP, bNAME, bPOST As Boolean
		Dim sTables As String = ""
		Dim dirEntry As TableDirectoryEntry = New TableDirectoryEntry
		Dim ttcHeader As TTC_HEADER = New TTC_HEADER
		Dim fs As Integer
		Dim tableCount As Integer
		Dim sExt As String
		Dim vFileInfo As IO.FileInfo
		Dim idx As Integer
		Dim etagvalue As String

		' check if file even exists
		If Not IO.File.Exists(Me.m_FileNameTTF) Then
			VerifyFormat = False
			Me.m_ValidFontFile = False
			m_FileFormat = FontFileFormat.fmtNone
			Exit Function
		End If
		' Twelve bytes is the size of both the collection header and the offset table read below.
		If FileLen(Me.m_FileNameTTF) < 12 Then
			VerifyFormat = False
			Me.m_ValidFontFile = False
			m_FileFormat = FontFileFormat.fmtNone
			Exit Function
		End If
		' get file extension (four character!)

		sExt = System.IO.Path.GetExtension(Me.m_FileNameTTF).ToLower
		' GetExtension includes the dot, so '.TTF' becomes 'ttf'. A file with no extension yields
		' an empty string and matches no case below.
		sExt = Right(sExt, 3)

		If Me.m_FileNameTTF.Length > 0 Then
			vFileInfo = New System.IO.FileInfo(Me.m_FileNameTTF)
			' Recorded before any format check, so the size is kept even for a file that is
			' rejected later.
			Me.m_FileSizeBytes = vFileInfo.Length
			If sExt = "ttc" Then
				' check if the file is a true type collection
				Try
					fs = FreeFile()
					FileOpen(fs, Me.m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
					FileGet(fs, ttcHeader)
					FileClose(fs)
				Catch ex As System.Exception
					VerifyFormat = False
					Me.m_ValidFontFile = False
					m_FileFormat = FontFileFormat.fmtNone
					Exit Function
				End Try
				' the ttcTag needs to be 'ttcf'
				With ttcHeader
					' A .ttc file without this tag is not rejected here; it falls through to the
					' single-font header check.
					If .TTCTag = "ttcf" Then
						VerifyFormat = True
						Me.m_ValidFontFile = True
						m_FileFormat = FontFileFormat.fmtTrueTypeCollection
						Exit Function
					End If
				End With
			End If
		End If
		' check if the file has a valid header
		Try
			fs = FreeFile()
			FileOpen(fs, Me.m_FileNameTTF, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
			' Reads the first 12 bytes into the OT field. The file stays open so that the
			' directory entries can be read straight after it.
			FileGet(fs, OT)

		Catch ex As System.Exception
			VerifyFormat = False
			Me.m_ValidFontFile = False
			m_FileFormat = FontFileFormat.fmtNone
			Exit Function
		End Try

		' SwapInteger reverses the first two file bytes: bytes 00 01 read as the Short 256, which
		' swaps to 1. Only 1 or &H4F54 passes.
		Dim intVal As Integer = CInt(SwapInteger(OT.sfntVersionA))

		If (intVal <> &H1) And (intVal <> &H4F54) Then
			Me.m_ValidFontFile = False
			m_FileFormat = FontFileFormat.fmtNone
			FileClose(fs)
			Return False
		End If

		' Zero reads the same in either byte order, so the raw field can be tested before
		' conversion.
		If OT.numTables = 0 Then
			Me.m_ValidFontFile = False
			m_FileFormat = FontFileFormat.fmtNone
			FileClose(fs)
			Return False
		End If

		tableCount = CInt(SwapInteger(OT.numTables))
		' Entries are read back to back from the current position, 16 bytes each.
		For idx = 0 To (tableCount - 1)
			FileGet(fs, dirEntry)
			etagvalue = dirEntry.Tag.ToUpper
			sTables = sTables & etagvalue & ", "
		Next
		' The tags are joined as 'CMAP, HEAD, ...'. A search can match only inside one tag,
		' because none of the searched names contains a comma or a space; 'CFF' matches any tag
		' containing those three letters.
		bCMAP = (InStr(sTables, "CMAP") <> 0)
		bHEAD = (InStr(sTables, "HEAD") <> 0)
		bHHEA = (InStr(sTables, "HHEA") <> 0)
		bHMTX = (InStr(sTables, "HMTX") <> 0)
		bMAXP = (InStr(sTables, "MAXP") <> 0)
		bNAME = (InStr(sTables, "NAME") <> 0)
		bPOST = (InStr(sTables, "POST") <> 0)
		bOS2 = (InStr(sTables, "OS/2") <> 0)
		bDSIG = (InStr(sTables, "DSIG") <> 0)
		bCFF = (InStr(sTables, "CFF") <> 0)

		FileClose(fs)

		Dim isWindowsNT As Boolean
		' Seven tables are required. OS/2, DSIG and CFF only steer the format and outline type.
		If (Not bCMAP) Or (Not bHEAD) Or (Not bHHEA) Or (Not bHMTX) Or _
			(Not bMAXP) Or (Not bNAME) Or (Not bPOST) Then
			VerifyFormat = False
			Me.m_ValidFontFile = False
			m_FileFormat = FontFileFormat.fmtNone
			Exit Function
		ElseIf bDSIG Then
			' With a DSIG table, an NT-family platform always reports OpenType whatever the
			' extension. Elsewhere, and whenever there is no DSIG, the extension decides, and an
			' extension other than ttf or otf leaves m_FileFormat as it was.
			isWindowsNT = System.Environment.OSVersion.Platform = PlatformID.Win32NT
			If isWindowsNT Then
				m_FileFormat = FontFileFormat.fmtOpenType
			Else
				Select Case sExt
					Case "ttf"
						m_FileFormat = FontFileFormat.fmtTrueType
					Case "otf"
						m_FileFormat = FontFileFormat.fmtOpenType
				End Select

			End If
		Else
			' bDSIG = False
			Select Case sExt
				Case "ttf"
					m_FileFormat = FontFileFormat.fmtTrueType
				Case "otf"
					m_FileFormat = FontFileFormat.fmtOpenType
			End Select
		End If

		' A CFF table marks PostScript outlines; otherwise TrueType outlines are assumed.
		If bCFF Then
			m_OutlineType = fontindex.eFontOutlineType.Postscript
		Else
			m_OutlineType = fontindex.eFontOutlineType.TrueType
		End If
		VerifyFormat = True
		Me.m_ValidFontFile = True

	End Function
	''' <summary>
	''' Setting clears the stored name first, so a blank value leaves an empty file name while the
	''' valid flag keeps its old value. A non-blank value is verified at once. Value must not be
	''' Nothing, since Trim is called on it. RefreshFontInfoNew is not run here.
	''' </summary>
	Public Property TrueTypeFile() As String
		Get
			Return Me.m_FileNameTTF
		End Get
		Set(ByVal Value As String)
			Me.m_FileNameTTF = ""
			If Value.Trim.Length = 0 Then Exit Property
			Me.m_FileNameTTF = Value
			Dim bOK As Boolean = Me.VerifyFormat
			Me.m_ValidFontFile = bOK
		End Set
	End Property
	Public Property Broadcast() As Boolean
		Get
			Return m_Broadcast
		End Get
		Set(ByVal Value As Boolean)
			m_Broadcast = Value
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
	Public ReadOnly Property OutlineType() As fontindex.eFontOutlineType
		Get
			OutlineType = m_OutlineType
		End Get
	End Property
	Public ReadOnly Property FileFormat() As FontFileFormat
		Get
			FileFormat = m_FileFormat
		End Get
	End Property

	''' <summary>
	''' Style flags come from fsSelection of the current metrics structure, using bits 5, 0, 4, 1
	''' and 6 for bold, italic, strikeout, underline and regular.
	''' </summary>
	Public ReadOnly Property IsBold() As Boolean
		Get
			Return Me.GetFsSelectionBit(WindowsMetricsSelectionBit.bitBold)
		End Get
	End Property

	Public ReadOnly Property IsItalic() As Boolean
		Get
			Return Me.GetFsSelectionBit(WindowsMetricsSelectionBit.bitItalic)
		End Get
	End Property
	Public ReadOnly Property IsStrikeout() As Boolean
		Get
			Return Me.GetFsSelectionBit(WindowsMetricsSelectionBit.bitStrikeout)
		End Get
	End Property

	Public ReadOnly Property IsUnderlined() As Boolean
		Get
			Return Me.GetFsSelectionBit(WindowsMetricsSelectionBit.bitUnderscore)
		End Get
	End Property
	Public ReadOnly Property IsRegular() As Boolean
		Get
			Return Me.GetFsSelectionBit(WindowsMetricsSelectionBit.bitRegular)
		End Get
	End Property
	Public ReadOnly Property Copyright() As String
		Get
			' try the best fit language option first
			Copyright = GetFontInfo(NameID.gfiCopyrightNotice)

		End Get
	End Property
	''' <summary>
	''' Prefers the name that the global vendor list gives for the OS/2 vendor code, and falls back
	''' to name record 8 when that lookup is empty.
	''' </summary>
	Public ReadOnly Property Vendor() As String
		Get

			Dim tStr As String = ""
			tStr = Me.pVendorCodeString
			If tStr.Length = 0 Then
				tStr = GetFontInfo(NameID.gfiVendor)
			End If
			Return tStr

		End Get
	End Property
	Public ReadOnly Property pVendorCode() As String
		Get
			Return m_VendorCode
		End Get
	End Property
	Public ReadOnly Property pVendorCodeString() As String
		Get
			Return modGlobals.oVendorList.GetVendorString(m_VendorCode)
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

	Public ReadOnly Property FaceName() As String
		Get
			Return m_FaceName
		End Get
	End Property

	Public ReadOnly Property FontFamily() As String
		Get
			' retrieves the common name used to group like typefaces
			Return GetFontInfo(NameID.gfiFontFamilyName)
		End Get
	End Property

	Public ReadOnly Property FullFamilyName() As String
		Get
			' the full font family name eg. Arial MT Regular
			Return GetFontInfo(NameID.gfiFullFontName)
		End Get
	End Property

	Public ReadOnly Property Installed() As Boolean
		Get
			Installed = m_WasInstalled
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
	Public ReadOnly Property ValidTrueTypeFile() As Boolean
		Get
			Return Me.m_ValidFontFile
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
			FileSizeBytes = m_FileSizeBytes
		End Get
	End Property
	''' <summary>
	''' CInt rounds halves to even: 1536 bytes (1.5) gives '2k', 2560 bytes (2.5) gives '2k', and
	''' 512 bytes (0.5) gives '0k'.
	''' </summary>
	Public ReadOnly Property FileSizeString() As String
		Get
			FileSizeString = "0k"
			If m_FileSizeBytes > 0 Then
				FileSizeString = CInt(m_FileSizeBytes / 1024).ToString & "k"
			End If
		End Get
	End Property

	Public ReadOnly Property FontStringData() As cFontStringData
		Get
			' Built anew on every access; each text field runs its own GetFontInfo scan over the
			' name records.
			Dim data As cFontStringData = New cFontStringData
			data.Description = Me.Description
			data.pVendor = Me.Vendor
			data.VendorURL = Me.VendorURL
			data.Designer = Me.Author
			data.DesignerURL = Me.AuthorURL
			data.Copyright = Me.Copyright
			data.Trademark = Me.Trademark
			data.License = Me.License
			data.Version = Me.Version
			data.Embedding = Me.Embedding.StringValue
			Return data
		End Get
	End Property
	Public ReadOnly Property Weight() As Integer
		' returns a value from 100 to 900
		Get
			Dim nWeight As Integer = 0

			Select Case mMetricsVersion
				Case ttfMetricsVersion.Version0
					nWeight = m_Metrics0.usWeightClass
				Case ttfMetricsVersion.Version1
					nWeight = m_Metrics1.usWeightClass
				Case ttfMetricsVersion.Version3
					nWeight = m_Metrics3.usWeightClass
			End Select
			' usWeightClass is stored in file byte order, so it is converted on every read: raw
			' bytes 01 90 read as -28671 and convert to 400. With no OS/2 table read, the result
			' is 0.
			nWeight = ToLittleEndianI(nWeight)
			Return nWeight
		End Get
	End Property

	Private m_WasInstalled As Boolean
	Private m_ValidFontFile As Boolean = False
	Private m_FileNameTTF As String
	Private m_FaceName As String

	''' <summary>
	''' Taken once when the object is created. GetFontInfo prefers Windows name records in this
	''' language.
	''' </summary>
	Private m_LocaleID As Integer = GetSystemDefaultLCID()

	''' <summary>
	''' mMetricsVersion defaults to Version0, so before any OS/2 read this tests a zeroed m_Metrics0
	''' and every bit reports False.
	''' </summary>
	Private Function GetFsSelectionBit(ByVal pBit As WindowsMetricsSelectionBit) As Boolean
		' Mask off the specified bit of the selection flags
		Dim bIsSet As Boolean
		Select Case mMetricsVersion
			Case ttfMetricsVersion.Version0
				bIsSet = BitValueI(m_Metrics0.fsSelection, pBit)
			Case ttfMetricsVersion.Version1
				bIsSet = BitValueI(m_Metrics1.fsSelection, pBit)
			Case ttfMetricsVersion.Version3
				bIsSet = BitValueI(m_Metrics3.fsSelection, pBit)
		End Select
		Return bIsSet
	End Function

	''' <summary>
	''' Tests fsType bits 3, 2 and 1: fsBit0 holds bit 3, fsBit1 bit 2 and fsBit2 bit 1. The first
	''' true case wins: none set gives Installable, then bit 3 beats bit 2, which beats bit 1.
	''' Example: &amp;H0C gives Editable, &amp;H04 PrintPreview and &amp;H02 Restricted, while
	''' &amp;H01 gives Installable because bit 0 is not tested.
	''' </summary>
	Private Function GetEmbeddingValue() As EmbeddingType.enEmbedding
		Dim fsBit0 As Boolean
		Dim fsBit1 As Boolean
		Dim fsBit2 As Boolean
		Dim fsBit3 As Boolean = False

		fsBit0 = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitEditable)
		fsBit1 = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitPrintPreview)
		fsBit2 = GetEmbeddingBit(WindowsMetricsEmbeddingBit.bitRestricted)

		Dim e As EmbeddingType.enEmbedding
		Select Case True
			Case (Not fsBit0) And (Not fsBit1) And (Not fsBit2)
				e = EmbeddingType.enEmbedding.Installable
			Case (fsBit0)
				e = EmbeddingType.enEmbedding.Editable
			Case (fsBit1)
				e = EmbeddingType.enEmbedding.PrintPreview
			Case (fsBit2)
				e = EmbeddingType.enEmbedding.Restricted
		End Select
		Return e

	End Function
	''' <summary>
	''' Uses the same version dispatch as GetFsSelectionBit, applied to fsType.
	''' </summary>
	Private Function GetEmbeddingBit(ByVal pBit As WindowsMetricsEmbeddingBit) As Boolean
		' Mask off the specified bit of the embedding flags
		Dim bIsSet As Boolean
		Select Case mMetricsVersion
			Case ttfMetricsVersion.Version0
				bIsSet = BitValueI(m_Metrics0.fsType, pBit)
			Case ttfMetricsVersion.Version1
				bIsSet = BitValueI(m_Metrics1.fsType, pBit)
			Case ttfMetricsVersion.Version3
				bIsSet = BitValueI(m_Metrics3.fsType, pBit)
		End Select
		Return bIsSet

	End Function


	''' <summary>
	''' Swaps the two low bytes only and drops any higher bits. Example: 256 (&amp;H0100) gives 1,
	''' and &amp;H1234 gives &amp;H3412.
	''' </summary>
	Private Function SwapInteger(ByVal i As Long) As Long
		' swap a long
		' MSB comes first with true type fonts...
		SwapInteger = (((i \ &H100) And &HFF) Or ((i And &HFF) * &H100))
	End Function

End Class
End Namespace
