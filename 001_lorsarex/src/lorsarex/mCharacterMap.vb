' Builds arrays of cUnicodeMap entries for a character-map view. The entries come either from a
' bundled code-page table resource, with one comma-separated row per byte value, or from the glyph
' ranges a TrueType font reports through GDI. LoadCharacterMap and LoadCharacterMapForPrinting
' choose a table and hand back the matching charset through ByRef parameters. When the map is
' Unicode and the font is not a symbol font, they pass the work to LoadGlyphBlocks (every glyph in
' the font, read through GetUnicodeRangesForFont and Unsign) or to LoadGlyphBlocksForRange (one
' named block looked up in oGlobal.pUnicodeSubrangeList). Descriptions for Unicode entries come
' from oUnicodeLookup. The other helpers fill a combo box with map choices and convert between
' code-page numbers, eCharacterSet values, eCharacterMap values and display names.
Imports System.Runtime.InteropServices

Namespace lorsarex
Public Module mCharacterMap
    ''' <summary>
    ''' GDI fills a GLYPHSET block. When the buffer pointer is IntPtr.Zero it only returns the byte
    ''' size that buffer needs, so GetUnicodeRangesForFont calls it twice: once to size the buffer
    ''' and once to fill it.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Public Function GetFontUnicodeRanges(ByVal hds As IntPtr, ByVal lpgs As IntPtr) As UInt32
    End Function
    ''' <summary>
    ''' Uses the ANSI entry point and passes the whole ENUMLOGFONT by reference. Because ENUMLOGFONT
    ''' begins with a LOGFONT, GDI reads the leading LOGFONT fields and builds the font from them.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    ''' <summary>
    ''' Returns the object that was selected into the device context before the call.
    ''' GetUnicodeRangesForFont keeps that value so it can put the original font back before
    ''' deleting its own.
    ''' </summary>
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' One run of consecutive code points that a font supports. Both bounds are inclusive: High is
    ''' computed as Low plus the glyph count minus one, so a one-glyph run has Low equal to High.
    ''' </summary>
    Public Structure FontRange
        Public Low As UShort
        Public High As UShort
    End Structure

    ''' <summary>
    ''' Fills pArray with a fixed-size grid for printing. Unlike LoadCharacterMap it keeps rows
    ''' named "#UNDEFINED", so each array slot keeps a fixed position relative to its code point.
    ''' </summary>
    Sub LoadCharacterMapForPrinting(ByRef pMapID As eCharacterMap, ByRef pCharacterSet As eCharacterSet, ByRef pArray() As cUnicodeMap, pLogFont As ENUMLOGFONT, pIncludeControlCharacters As Boolean)

        Dim lString As String = ""
        Dim lLocalList() As String
        Dim lCodeParts() As String
        Dim lCodeIndex As Integer = -1
        Dim lUnicode As String = ""
        Dim lCharName As String = ""

        ' Selects the embedded table text and the charset reported back to the caller. A pMapID
        ' that matches no case leaves lString empty and pCharacterSet unchanged.
        Select Case pMapID
            Case eCharacterMap.western_1252
                lString = My.Resources.cp1252
                pCharacterSet = eCharacterSet.ANSI_CHARSET
            Case eCharacterMap.greek_1253
                lString = My.Resources.cp1253
                pCharacterSet = eCharacterSet.GREEK_CHARSET
            Case eCharacterMap.turkish_1254
                lString = My.Resources.cp1254
                pCharacterSet = eCharacterSet.TURKISH_CHARSET
            Case eCharacterMap.hebrew_1255
                lString = My.Resources.cp1255
                pCharacterSet = eCharacterSet.HEBREW_CHARSET
            Case eCharacterMap.arabic_1256
                lString = My.Resources.cp1256
                pCharacterSet = eCharacterSet.ARABIC_CHARSET
            Case eCharacterMap.baltic_1257
                lString = My.Resources.cp1257
                pCharacterSet = eCharacterSet.BALTIC_CHARSET
            Case eCharacterMap.cyrillic_1251
                lString = My.Resources.cp1251
                pCharacterSet = eCharacterSet.RUSSIAN_CHARSET
            Case eCharacterMap.eastern_1250
                lString = My.Resources.cp1250
                pCharacterSet = eCharacterSet.EASTEUROPE_CHARSET
            Case eCharacterMap.viet_1258
                lString = My.Resources.cp1258
                pCharacterSet = eCharacterSet.VIETNAMESE_CHARSET
            Case eCharacterMap.unicode
                pCharacterSet = eCharacterSet.UNICODE
        End Select

        ' Runs after the Select on purpose. A symbol font replaces whatever the map chose: the
        ' table becomes cp1252 and the charset reported back becomes SYMBOL_CHARSET.
        If Not IsNothing(pLogFont) Then
            If pLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                lString = My.Resources.cp1252
                pCharacterSet = eCharacterSet.SYMBOL_CHARSET
            End If
        End If

        'Create the character map array and populate them with the Unicode Code Points and Descriptions for the selected Map

        Dim lOffset As Integer = 0
        Dim lUnicodeCodePoint As Integer = -1

        ' The table path is taken for every code-page map, and also for a Unicode map when the
        ' font is a symbol font. VB's Or evaluates both sides, so the If() operator is what keeps
        ' lfCharSet from being read when pLogFont is Nothing.
        If pMapID <> eCharacterMap.unicode Or If(IsNothing(pLogFont), False, CInt(pLogFont.elfLogFont.lfCharSet) = eCharacterSet.SYMBOL_CHARSET) Then

            Dim llocal_list_count As Integer = 0
            ' Each table row is separated by a carriage return, and its position in the split
            ' array is taken as its byte value. Row 65 is therefore code point 65, whatever its
            ' fields say.
            lLocalList = lString.Split(vbCr)
            ' With control characters the grid covers bytes 0 to 255 (256 slots). Without them it
            ' covers 32 to 255 (224 slots, index 0 to 223), so slot 0 then holds byte 32.
            If pIncludeControlCharacters = True Then
                ReDim pArray(255)
                lOffset = 0
            Else
                ReDim pArray(223)
                lOffset = 32
            End If

            lUnicodeCodePoint = -1
            For Each item As String In lLocalList
                lUnicodeCodePoint += 1
                ' Rows below the offset are skipped, but lUnicodeCodePoint still advances on them,
                ' so the byte value stays aligned with the row number.
                If lUnicodeCodePoint >= lOffset Then
                    ' Each row used must contain at least three comma-separated fields. Field 1 is
                    ' the Unicode value, kept as text, and field 2 is the character name.
                    lCodeParts = item.Split(",")
                    lUnicode = lCodeParts(1)
                    lCharName = lCodeParts(2)

                    lCodeIndex += 1
                    ' Names are stored uppercase with an optional leading "#". For example,
                    ' "#UNDEFINED" becomes "Undefined" and "LATIN SMALL LETTER A" becomes "Latin
                    ' Small Letter A".
                    If Left(lCharName, 1) = "#" Then lCharName = lCharName.Substring(1)
                    lCharName = StrConv(lCharName, vbProperCase)
                    pArray(lCodeIndex) = New cUnicodeMap(lUnicodeCodePoint, lUnicode, lCharName, False)

                End If
            Next

        Else
            'Add "Special" code for loading full truetype font Unicode Range

            LoadGlyphBlocks(pArray, pLogFont)
        End If

    End Sub

    ''' <summary>
    ''' Screen version of the loader. It always leaves out bytes below 32 and drops "#UNDEFINED"
    ''' rows, so the array is only as long as the number of defined characters. pSubRange chooses
    ''' between the whole font and a single Unicode block when the glyph path is taken.
    ''' </summary>
    Sub LoadCharacterMap(ByRef pMapID As eCharacterMap, ByRef pCharacterSet As eCharacterSet, ByRef pSubRange As Integer, ByRef pArray() As cUnicodeMap, pLogFont As ENUMLOGFONT, pIncludeControlCharacters As Boolean)

        Dim lString As String = ""
        Dim lLocalList() As String
        Dim lCodeParts() As String
        Dim lCodeIndex As Integer = -1
        Dim lUnicode As String = ""
        Dim lCharName As String = ""

        Select Case pMapID
            Case eCharacterMap.western_1252
                lString = My.Resources.cp1252
                pCharacterSet = eCharacterSet.ANSI_CHARSET
            Case eCharacterMap.greek_1253
                lString = My.Resources.cp1253
                pCharacterSet = eCharacterSet.GREEK_CHARSET
            Case eCharacterMap.turkish_1254
                lString = My.Resources.cp1254
                pCharacterSet = eCharacterSet.TURKISH_CHARSET
            Case eCharacterMap.hebrew_1255
                lString = My.Resources.cp1255
                pCharacterSet = eCharacterSet.HEBREW_CHARSET
            Case eCharacterMap.arabic_1256
                lString = My.Resources.cp1256
                pCharacterSet = eCharacterSet.ARABIC_CHARSET
            Case eCharacterMap.baltic_1257
                lString = My.Resources.cp1257
                pCharacterSet = eCharacterSet.BALTIC_CHARSET
            Case eCharacterMap.cyrillic_1251
                lString = My.Resources.cp1251
                pCharacterSet = eCharacterSet.RUSSIAN_CHARSET
            Case eCharacterMap.eastern_1250
                lString = My.Resources.cp1250
                pCharacterSet = eCharacterSet.EASTEUROPE_CHARSET
            Case eCharacterMap.viet_1258
                lString = My.Resources.cp1258
                pCharacterSet = eCharacterSet.VIETNAMESE_CHARSET
            Case eCharacterMap.unicode
                pCharacterSet = eCharacterSet.UNICODE
        End Select

        If Not IsNothing(pLogFont) Then
            If pLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                lString = My.Resources.cp1252
                pCharacterSet = eCharacterSet.SYMBOL_CHARSET
            End If
        End If

        'Create the character map array and populate them with the Unicode Code Points and Descriptions for the selected Map

        Dim lOffset As Integer = 0
        Dim lUnicodeCodePoint As Integer = -1

        ' Uses the same path choice as the printing loader: a code-page table unless the map is
        ' Unicode and the font is not a symbol font.
        If pMapID <> eCharacterMap.unicode Or If(IsNothing(pLogFont), False, CInt(pLogFont.elfLogFont.lfCharSet) = eCharacterSet.SYMBOL_CHARSET) Then

            'Get number of items in correct range
            Dim llocal_list_count As Integer = 0
            ' Makes two passes over the same rows. The first counts the entries so the array can
            ' be sized exactly, and the second fills it. Both passes must apply the same offset
            ' and "#UNDEFINED" test, or the fill will run past the end of the array or leave slots
            ' empty.
            lLocalList = lString.Split(vbCr)
            lOffset = 32
            lUnicodeCodePoint = -1
            For Each item As String In lLocalList
                lUnicodeCodePoint += 1
                If lUnicodeCodePoint >= lOffset Then
                    lCodeParts = item.Split(",")
                    If lCodeParts(2) <> "#UNDEFINED" Then
                        llocal_list_count += 1
                    End If
                End If
            Next

            ' For example, if 220 of the rows from byte 32 upward are defined, this becomes ReDim
            ' pArray(219). If no rows are defined it becomes ReDim pArray(-1), a zero-length
            ' array.
            ReDim pArray(llocal_list_count - 1)

            lUnicodeCodePoint = -1
            For Each item As String In lLocalList
                lUnicodeCodePoint += 1
                If lUnicodeCodePoint >= lOffset Then
                    lCodeParts = item.Split(",")
                    lUnicode = lCodeParts(1)
                    lCharName = lCodeParts(2)



                    If lCharName <> "#UNDEFINED" Then
                        ' lCodeIndex is the next write position and starts at -1, so the first
                        ' defined row goes to slot 0. The code point passed alongside is the row
                        ' number, not the slot.
                        lCodeIndex += 1
                        If Left(lCharName, 1) = "#" Then lCharName = lCharName.Substring(1)
                        lCharName = StrConv(lCharName, vbProperCase)
                        pArray(lCodeIndex) = New cUnicodeMap(lUnicodeCodePoint, lUnicode, lCharName, False)
                    End If
                End If
            Next

        Else
            'Add "Special" code for loading full truetype font Unicode Range
            If pSubRange = 0 Then
                LoadGlyphBlocks(pArray, pLogFont)
            Else
                LoadGlyphBlocksForRange(pSubRange, pArray)
            End If
        End If



    End Sub

    ''' <summary>
    ''' Fills pArray with every code point of one named Unicode block. Slot 0 holds a blank
    ''' placeholder and the block's characters start at slot 1. It calls oUnicodeLookup without a
    ''' Nothing check, so the lookup must already exist.
    ''' </summary>
    Private Sub LoadGlyphBlocksForRange(pRangeIndex As Integer, ByRef pArray() As cUnicodeMap)

        Dim llocal_list_count As Integer = -1

        ' Looks up the block by its position in oGlobal.pUnicodeSubrangeList. This works because
        ' each entry's index equals its position, as LoadUnicodeSubRangeList builds them.
        Dim lSubRangeDetails As cUnicodeSubRange = oGlobal.pUnicodeSubrangeList(pRangeIndex)
        Dim lLowHex, lDesc As String
        Dim lUnicodeCodePoint As Integer = 1

        llocal_list_count = lSubRangeDetails.pElementCount
        ' The upper bound is pElementCount, so the array has pElementCount + 1 slots. The loop
        ' writes pEnd - pStart + 1 entries starting at slot 1, so pElementCount must be at least
        ' that many. For Basic Latin (0 to 127), slots 1 to 128 are filled.
        ReDim pArray(llocal_list_count)

        pArray(0) = New cUnicodeMap(0, 0, "", True)

        Dim lStart As Integer = lSubRangeDetails.pStart
        Dim lEnd As Integer = lSubRangeDetails.pEnd

        For indx As Integer = lStart To lEnd
            ' Builds the lookup key as "&h" plus at least four lowercase hex digits. For example,
            ' 65 becomes "&h0041", and 125184 keeps all five digits as "&h1e900".
            lLowHex = String.Format("&h{0:x4}", indx)
            lDesc = oUnicodeLookup.GetDescription(lLowHex)
            ' The first argument is the slot number, and the second is the actual code point.
            pArray(lUnicodeCodePoint) = New cUnicodeMap(lUnicodeCodePoint, indx, lDesc, True)
            lUnicodeCodePoint += 1
        Next


    End Sub

    ''' <summary>
    ''' Lists every code point the font reports, from 32 upward, in range order, with a description
    ''' for each. Ranges or parts of ranges below 32 are left out.
    ''' </summary>
    Private Sub LoadGlyphBlocks(ByRef pArray() As cUnicodeMap, pLogFont As ENUMLOGFONT)

        ' The ranges are read from the font once the font fields below have been set.
        Dim llist_of_ranges As List(Of FontRange)
        Dim lRange As New FontRange

        Dim llocal_list_count As Integer = 0
        Dim lUnicodeCodePoint As Integer = 0
        Dim lIndex As String
        Dim lFirstChar As String

        ' A font with no full name falls back to Arial, so the GDI query always has a face to
        ' create.
        If IsNothing(pLogFont.elfFullName) Then
            pLogFont.elfFullName = "Arial"
            pLogFont.elfLogFont.lfFaceName = "Arial"
        End If

        ' The charset byte is set to 1 before the font is created so that GDI picks the font by
        ' face name and not by a specific code page.
        pLogFont.elfLogFont.lfCharSet = 1

        llist_of_ranges = GetUnicodeRangesForFont(pLogFont)

        For index As Integer = 0 To llist_of_ranges.Count - 1
            lRange = llist_of_ranges(index)
            lFirstChar = -1

            ' For a range that starts below 32, the first code point above 31 is found by
            ' scanning. For example, range 0 to 126 gives a first character of 32. A range such as
            ' 0 to 31 has no such point, so lFirstChar stays -1 and the range adds nothing.
            If lRange.Low < 32 Then
                For looper As Integer = lRange.Low To lRange.High
                    If looper > 31 Then
                        lFirstChar = looper
                        Exit For
                    End If
                Next

            Else
                lFirstChar = lRange.Low
            End If

            ' lFirstChar is held as text, so it is converted with CDbl before each comparison. The
            ' single-glyph branch and the general branch give the same count of 1 when the first
            ' character equals High. For example, 32 to 126 adds 126 - 32 + 1 = 95 entries.
            If CDbl(lFirstChar) > -1 Then
                If CDbl(lFirstChar) = lRange.High Then
                    llocal_list_count += 1
                Else
                    llocal_list_count += (lRange.High - CDbl(lFirstChar)) + 1
                End If
            End If

        Next

        ' Sizes the array to the total from the first pass. If no range reaches 32 this becomes
        ' ReDim pArray(-1), a zero-length array.
        ReDim pArray(llocal_list_count - 1)

        ' The counter is reset and reused as the write position for the second pass. That pass
        ' repeats the first pass's range logic exactly, so it fills slot 0 through the last slot
        ' with no gaps.
        llocal_list_count = 0

        For index As Integer = 0 To llist_of_ranges.Count - 1
            lRange = llist_of_ranges(index)

            lFirstChar = -1

            If lRange.Low < 32 Then
                For looper As Integer = lRange.Low To lRange.High
                    If looper > 31 Then
                        lFirstChar = looper
                        Exit For
                    End If
                Next
            Else
                lFirstChar = lRange.Low
            End If

            If CDbl(lFirstChar) > -1 Then
                If CDbl(lFirstChar) = lRange.High Then
                    lIndex = String.Format("&h{0:x4}", CInt(lFirstChar))

                    Dim lDesc As String
                    ' Here the descriptions are optional: when oUnicodeLookup is Nothing each
                    ' entry gets an empty description and is still added.
                    If Not IsNothing(oUnicodeLookup) Then
                        lDesc = oUnicodeLookup.GetDescription(lIndex)
                    Else
                        lDesc = ""
                    End If
                    ' The first argument is the running slot number across all ranges, not the
                    ' code point. The code point is the second argument.
                    pArray(llocal_list_count) = New cUnicodeMap(llocal_list_count, lFirstChar, lDesc, True)
                    llocal_list_count += 1
                Else
                    For looper As Integer = lFirstChar To lRange.High
                        lIndex = String.Format("&h{0:x4}", looper)
                        Dim lDesc As String
                        If Not IsNothing(oUnicodeLookup) Then
                            lDesc = oUnicodeLookup.GetDescription(lIndex)
                        Else
                            lDesc = ""
                        End If
                        pArray(llocal_list_count) = New cUnicodeMap(llocal_list_count, looper, lDesc, True)
                        llocal_list_count += 1
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Measures a font's coverage. It creates the font from the LOGFONT part of pLogfont, selects
    ''' it into a screen device context, reads the GLYPHSET that GDI returns, and converts each
    ''' range into a FontRange.
    ''' </summary>
    Public Function GetUnicodeRangesForFont(ByVal pLogfont As ENUMLOGFONT) As List(Of FontRange)

        ' A Graphics made from the zero window handle gives a screen device context, which is
        ' enough to measure a font without drawing anything.
        Dim lGraphics As Graphics = Graphics.FromHwnd(IntPtr.Zero)

        Dim hdc As IntPtr = lGraphics.GetHdc
        Dim hfont As IntPtr = CreateFontIndirect(pLogfont)
        Dim hOldFont As IntPtr = SelectObject(hdc, hfont)

        Dim lGlyphSet As IntPtr
        ' The first call, with no buffer, only reports how many bytes the GLYPHSET needs. That
        ' size is used for the unmanaged buffer filled by the second call.
        Dim lsize As UInt32 = GetFontUnicodeRanges(hdc, IntPtr.Zero)
        lGlyphSet = Marshal.AllocHGlobal(CInt(lsize))

        Dim lresult As Integer = CInt(GetFontUnicodeRanges(hdc, lGlyphSet))

        Dim llist_of_ranges As New List(Of FontRange)
        ' In GLYPHSET, the range count is the DWORD at byte 12, after the size, flags and
        ' total-glyph fields. The range array starts at byte 16, and each range is 4 bytes: a
        ' 16-bit low code point followed by a 16-bit glyph count.
        Dim lcount As Integer = Marshal.ReadInt32(lGlyphSet, 12)

        For index As Integer = 0 To lcount - 1
            Dim lRange As New FontRange

            ' ReadInt16 returns a signed value, so code points from 0x8000 upward would come back
            ' negative. Unsign maps them back: 0xE000 is read as -8192 and restored to 57344.
            lRange.Low = Unsign(Marshal.ReadInt16(lGlyphSet, 16 + index * 4))
            ' The high bound is low plus count minus one, with the subtraction done in 16 bits
            ' before Unsign. For example, low 0x0020 and count 95 give 0x007E.
            lRange.High = CUShort(lRange.Low + Unsign(CShort(Marshal.ReadInt16(lGlyphSet, 18 + index * 4) - 1)))

            llist_of_ranges.Add(lRange)

        Next

        ' Cleanup runs in reverse order. The original font goes back into the device context
        ' before the created font is deleted, then the buffer is freed, and the device context is
        ' released before the Graphics is disposed.
        SelectObject(hdc, hOldFont)
        DeleteObject(hfont)
        Marshal.FreeHGlobal(lGlyphSet)
        lGraphics.ReleaseHdc(hdc)
        lGraphics.Dispose()

        Return llist_of_ranges

    End Function

    ''' <summary>
    ''' Reinterprets a 16-bit signed value as unsigned, adding 65536 to negative inputs. Not Input
    ''' equals -Input - 1, so 65535 - Not Input equals 65536 + Input. For example, -1 gives 65535
    ''' and -32768 gives 32768.
    ''' </summary>
    Public Function Unsign(Input As Short) As UShort
        If Input > -1 Then
            Return CUShort(Input)
        Else
            Return CUShort(65535 - Not Input)
        End If
    End Function

    ''' <summary>
    ''' Builds the table of named Unicode blocks with inclusive start and end code points. Each
    ''' entry's first argument equals its position in the list, from 0 to 280, so callers can use a
    ''' block number directly as a list index.
    ''' </summary>
    Public Function LoadUnicodeSubRangeList() As List(Of cUnicodeSubRange)

        Dim ItemList As New List(Of cUnicodeSubRange)

        ' Entry 0 has no real range. It stands for the whole font, which LoadCharacterMap treats
        ' as pSubRange = 0 and LoadCharacterSetsToListbox leaves out.
        ItemList.Add(New cUnicodeSubRange(0, 0, "All Characters", 0, 0))
        ' Bounds are decimal code points. For example, Adlam runs from 125184 to 125279, which is
        ' 96 code points. Blocks above 65535 lie outside the 16-bit range that
        ' GetUnicodeRangesForFont reports.
        ItemList.Add(New cUnicodeSubRange(1, 0, "Adlam", 125184, 125279))
        ItemList.Add(New cUnicodeSubRange(2, 0, "Aegean Numbers", 65792, 65855))
        ItemList.Add(New cUnicodeSubRange(3, 0, "Ahom", 71424, 71487))
        ItemList.Add(New cUnicodeSubRange(4, 0, "Alchemical Symbols", 128768, 128895))
        ItemList.Add(New cUnicodeSubRange(5, 0, "Alphabetic Presentation Forms", 64256, 64335))
        ItemList.Add(New cUnicodeSubRange(6, 0, "Anatolian Hieroglyphs", 82944, 83583))
        ItemList.Add(New cUnicodeSubRange(7, 0, "Ancient Greek Musical Notation", 119296, 119375))
        ItemList.Add(New cUnicodeSubRange(8, 0, "Ancient Greek Numbers", 65856, 65935))
        ItemList.Add(New cUnicodeSubRange(9, 0, "Ancient Symbols", 65936, 65999))
        ItemList.Add(New cUnicodeSubRange(10, 0, "Arabic", 1536, 1791))
        ItemList.Add(New cUnicodeSubRange(11, 0, "Arabic Extended-A", 2208, 2303))
        ItemList.Add(New cUnicodeSubRange(12, 0, "Arabic Mathematical Alphabetic Symbols", 126464, 126719))
        ItemList.Add(New cUnicodeSubRange(13, 0, "Arabic Presentation Forms-A", 64336, 65023))
        ItemList.Add(New cUnicodeSubRange(14, 0, "Arabic Presentation Forms-B", 65136, 65279))
        ItemList.Add(New cUnicodeSubRange(15, 0, "Arabic Supplement", 1872, 1919))
        ItemList.Add(New cUnicodeSubRange(16, 0, "Armenian", 1328, 1423))
        ItemList.Add(New cUnicodeSubRange(17, 0, "Arrows", 8592, 8703))
        ItemList.Add(New cUnicodeSubRange(18, 0, "Avestan", 68352, 68415))
        ItemList.Add(New cUnicodeSubRange(19, 0, "Balinese", 6912, 7039))
        ItemList.Add(New cUnicodeSubRange(20, 0, "Bamum", 42656, 42751))
        ItemList.Add(New cUnicodeSubRange(21, 0, "Bamum Supplement", 92160, 92735))
        ItemList.Add(New cUnicodeSubRange(22, 0, "Basic Latin", 0, 127))
        ItemList.Add(New cUnicodeSubRange(23, 0, "Bassa Vah", 92880, 92927))
        ItemList.Add(New cUnicodeSubRange(24, 0, "Batak", 7104, 7167))
        ItemList.Add(New cUnicodeSubRange(25, 0, "Bengali", 2432, 2559))
        ItemList.Add(New cUnicodeSubRange(26, 0, "Bhaiksuki", 72704, 72815))
        ItemList.Add(New cUnicodeSubRange(27, 0, "Block Elements", 9600, 9631))
        ItemList.Add(New cUnicodeSubRange(28, 0, "Bopomofo", 12544, 12591))
        ItemList.Add(New cUnicodeSubRange(29, 0, "Bopomofo Extended", 12704, 12735))
        ItemList.Add(New cUnicodeSubRange(30, 0, "Box Drawing", 9472, 9599))
        ItemList.Add(New cUnicodeSubRange(31, 0, "Brahmi", 69632, 69759))
        ItemList.Add(New cUnicodeSubRange(32, 0, "Braille Patterns", 10240, 10495))
        ItemList.Add(New cUnicodeSubRange(33, 0, "Buginese", 6656, 6687))
        ItemList.Add(New cUnicodeSubRange(34, 0, "Buhid", 5952, 5983))
        ItemList.Add(New cUnicodeSubRange(35, 0, "Byzantine Musical Symbols", 118784, 119039))
        ItemList.Add(New cUnicodeSubRange(36, 0, "CJK Compatibility", 13056, 13311))
        ItemList.Add(New cUnicodeSubRange(37, 0, "CJK Compatibility Forms", 65072, 65103))
        ItemList.Add(New cUnicodeSubRange(38, 0, "CJK Compatibility Ideographs", 63744, 64255))
        ItemList.Add(New cUnicodeSubRange(39, 0, "CJK Compatibility Ideographs Supplement", 194560, 195103))
        ItemList.Add(New cUnicodeSubRange(40, 0, "CJK Radicals Supplement", 11904, 12031))
        ItemList.Add(New cUnicodeSubRange(41, 0, "CJK Strokes", 12736, 12783))
        ItemList.Add(New cUnicodeSubRange(42, 0, "CJK Symbols and Punctuation", 12288, 12351))
        ItemList.Add(New cUnicodeSubRange(43, 0, "CJK Unified Ideographs", 19968, 40959))
        ItemList.Add(New cUnicodeSubRange(44, 0, "CJK Unified Ideographs Extension A", 13312, 19903))
        ItemList.Add(New cUnicodeSubRange(45, 0, "CJK Unified Ideographs Extension B", 131072, 173791))
        ItemList.Add(New cUnicodeSubRange(46, 0, "CJK Unified Ideographs Extension C", 173824, 177983))
        ItemList.Add(New cUnicodeSubRange(47, 0, "CJK Unified Ideographs Extension D", 177984, 178207))
        ItemList.Add(New cUnicodeSubRange(48, 0, "CJK Unified Ideographs Extension E", 178208, 183983))
        ItemList.Add(New cUnicodeSubRange(49, 0, "CJK Unified Ideographs Extension F", 183984, 191471))
        ItemList.Add(New cUnicodeSubRange(50, 0, "Carian", 66208, 66271))
        ItemList.Add(New cUnicodeSubRange(51, 0, "Caucasian Albanian", 66864, 66927))
        ItemList.Add(New cUnicodeSubRange(52, 0, "Chakma", 69888, 69967))
        ItemList.Add(New cUnicodeSubRange(53, 0, "Cham", 43520, 43615))
        ItemList.Add(New cUnicodeSubRange(54, 0, "Cherokee", 5024, 5119))
        ItemList.Add(New cUnicodeSubRange(55, 0, "Cherokee Supplement", 43888, 43967))
        ItemList.Add(New cUnicodeSubRange(56, 0, "Combining Diacritical Marks", 768, 879))
        ItemList.Add(New cUnicodeSubRange(57, 0, "Combining Diacritical Marks Extended", 6832, 6911))
        ItemList.Add(New cUnicodeSubRange(58, 0, "Combining Diacritical Marks Supplement", 7616, 7679))
        ItemList.Add(New cUnicodeSubRange(59, 0, "Combining Diacritical Marks for Symbols", 8400, 8447))
        ItemList.Add(New cUnicodeSubRange(60, 0, "Combining Half Marks", 65056, 65071))
        ItemList.Add(New cUnicodeSubRange(61, 0, "Common Indic Number Forms", 43056, 43071))
        ItemList.Add(New cUnicodeSubRange(62, 0, "Control Pictures", 9216, 9279))
        ItemList.Add(New cUnicodeSubRange(63, 0, "Coptic", 11392, 11519))
        ItemList.Add(New cUnicodeSubRange(64, 0, "Coptic Epact Numbers", 66272, 66303))
        ItemList.Add(New cUnicodeSubRange(65, 0, "Counting Rod Numerals", 119648, 119679))
        ItemList.Add(New cUnicodeSubRange(66, 0, "Cuneiform", 73728, 74751))
        ItemList.Add(New cUnicodeSubRange(67, 0, "Cuneiform Numbers and Punctuation", 74752, 74879))
        ItemList.Add(New cUnicodeSubRange(68, 0, "Currency Symbols", 8352, 8399))
        ItemList.Add(New cUnicodeSubRange(69, 0, "Cypriot Syllabary", 67584, 67647))
        ItemList.Add(New cUnicodeSubRange(70, 0, "Cyrillic", 1024, 1279))
        ItemList.Add(New cUnicodeSubRange(71, 0, "Cyrillic Extended-A", 11744, 11775))
        ItemList.Add(New cUnicodeSubRange(72, 0, "Cyrillic Extended-B", 42560, 42655))
        ItemList.Add(New cUnicodeSubRange(73, 0, "Cyrillic Extended-C", 7296, 7311))
        ItemList.Add(New cUnicodeSubRange(74, 0, "Cyrillic Supplement", 1280, 1327))
        ItemList.Add(New cUnicodeSubRange(75, 0, "Deseret", 66560, 66639))
        ItemList.Add(New cUnicodeSubRange(76, 0, "Devanagari", 2304, 2431))
        ItemList.Add(New cUnicodeSubRange(77, 0, "Devanagari Extended", 43232, 43263))
        ItemList.Add(New cUnicodeSubRange(78, 0, "Dingbats", 9984, 10175))
        ItemList.Add(New cUnicodeSubRange(79, 0, "Domino Tiles", 127024, 127135))
        ItemList.Add(New cUnicodeSubRange(80, 0, "Duployan", 113664, 113823))
        ItemList.Add(New cUnicodeSubRange(81, 0, "Early Dynastic Cuneiform", 74880, 75087))
        ItemList.Add(New cUnicodeSubRange(82, 0, "Egyptian Hieroglyphs", 77824, 78895))
        ItemList.Add(New cUnicodeSubRange(83, 0, "Elbasan", 66816, 66863))
        ItemList.Add(New cUnicodeSubRange(84, 0, "Emoticons", 128512, 128591))
        ItemList.Add(New cUnicodeSubRange(85, 0, "Enclosed Alphanumeric Supplement", 127232, 127487))
        ItemList.Add(New cUnicodeSubRange(86, 0, "Enclosed Alphanumerics", 9312, 9471))
        ItemList.Add(New cUnicodeSubRange(87, 0, "Enclosed CJK Letters and Months", 12800, 13055))
        ItemList.Add(New cUnicodeSubRange(88, 0, "Enclosed Ideographic Supplement", 127488, 127743))
        ItemList.Add(New cUnicodeSubRange(89, 0, "Ethiopic", 4608, 4991))
        ItemList.Add(New cUnicodeSubRange(90, 0, "Ethiopic Extended", 11648, 11743))
        ItemList.Add(New cUnicodeSubRange(91, 0, "Ethiopic Extended-A", 43776, 43823))
        ItemList.Add(New cUnicodeSubRange(92, 0, "Ethiopic Supplement", 4992, 5023))
        ItemList.Add(New cUnicodeSubRange(93, 0, "General Punctuation", 8192, 8303))
        ItemList.Add(New cUnicodeSubRange(94, 0, "Geometric Shapes", 9632, 9727))
        ItemList.Add(New cUnicodeSubRange(95, 0, "Geometric Shapes Extended", 128896, 129023))
        ItemList.Add(New cUnicodeSubRange(96, 0, "Georgian", 4256, 4351))
        ItemList.Add(New cUnicodeSubRange(97, 0, "Georgian Supplement", 11520, 11567))
        ItemList.Add(New cUnicodeSubRange(98, 0, "Glagolitic", 11264, 11359))
        ItemList.Add(New cUnicodeSubRange(99, 0, "Glagolitic Supplement", 122880, 122927))
        ItemList.Add(New cUnicodeSubRange(100, 0, "Gothic", 66352, 66383))
        ItemList.Add(New cUnicodeSubRange(101, 0, "Grantha", 70400, 70527))
        ItemList.Add(New cUnicodeSubRange(102, 0, "Greek Extended", 7936, 8191))
        ItemList.Add(New cUnicodeSubRange(103, 0, "Greek and Coptic", 880, 1023))
        ItemList.Add(New cUnicodeSubRange(104, 0, "Gujarati", 2688, 2815))
        ItemList.Add(New cUnicodeSubRange(105, 0, "Gurmukhi", 2560, 2687))
        ItemList.Add(New cUnicodeSubRange(106, 0, "Halfwidth and Fullwidth Forms", 65280, 65519))
        ItemList.Add(New cUnicodeSubRange(107, 0, "Hangul Compatibility Jamo", 12592, 12687))
        ItemList.Add(New cUnicodeSubRange(108, 0, "Hangul Jamo", 4352, 4607))
        ItemList.Add(New cUnicodeSubRange(109, 0, "Hangul Jamo Extended-A", 43360, 43391))
        ItemList.Add(New cUnicodeSubRange(110, 0, "Hangul Jamo Extended-B", 55216, 55295))
        ItemList.Add(New cUnicodeSubRange(111, 0, "Hangul Syllables", 44032, 55215))
        ItemList.Add(New cUnicodeSubRange(112, 0, "Hanunoo", 5920, 5951))
        ItemList.Add(New cUnicodeSubRange(113, 0, "Hatran", 67808, 67839))
        ItemList.Add(New cUnicodeSubRange(114, 0, "Hebrew", 1424, 1535))
        ItemList.Add(New cUnicodeSubRange(115, 0, "High Private Use Surrogates", 56192, 56319))
        ItemList.Add(New cUnicodeSubRange(116, 0, "High Surrogates", 55296, 56191))
        ItemList.Add(New cUnicodeSubRange(117, 0, "Hiragana", 12352, 12447))
        ItemList.Add(New cUnicodeSubRange(118, 0, "IPA Extensions", 592, 687))
        ItemList.Add(New cUnicodeSubRange(119, 0, "Ideographic Description Characters", 12272, 12287))
        ItemList.Add(New cUnicodeSubRange(120, 0, "Ideographic Symbols and Punctuation", 94176, 94207))
        ItemList.Add(New cUnicodeSubRange(121, 0, "Imperial Aramaic", 67648, 67679))
        ItemList.Add(New cUnicodeSubRange(122, 0, "Inscriptional Pahlavi", 68448, 68479))
        ItemList.Add(New cUnicodeSubRange(123, 0, "Inscriptional Parthian", 68416, 68447))
        ItemList.Add(New cUnicodeSubRange(124, 0, "Javanese", 43392, 43487))
        ItemList.Add(New cUnicodeSubRange(125, 0, "Kaithi", 69760, 69839))
        ItemList.Add(New cUnicodeSubRange(126, 0, "Kana Extended-A", 110848, 110895))
        ItemList.Add(New cUnicodeSubRange(127, 0, "Kana Supplement", 110592, 110847))
        ItemList.Add(New cUnicodeSubRange(128, 0, "Kanbun", 12688, 12703))
        ItemList.Add(New cUnicodeSubRange(129, 0, "Kangxi Radicals", 12032, 12255))
        ItemList.Add(New cUnicodeSubRange(130, 0, "Kannada", 3200, 3327))
        ItemList.Add(New cUnicodeSubRange(131, 0, "Katakana", 12448, 12543))
        ItemList.Add(New cUnicodeSubRange(132, 0, "Katakana Phonetic Extensions", 12784, 12799))
        ItemList.Add(New cUnicodeSubRange(133, 0, "Kayah Li", 43264, 43311))
        ItemList.Add(New cUnicodeSubRange(134, 0, "Kharoshthi", 68096, 68191))
        ItemList.Add(New cUnicodeSubRange(135, 0, "Khmer", 6016, 6143))
        ItemList.Add(New cUnicodeSubRange(136, 0, "Khmer Symbols", 6624, 6655))
        ItemList.Add(New cUnicodeSubRange(137, 0, "Khojki", 70144, 70223))
        ItemList.Add(New cUnicodeSubRange(138, 0, "Khudawadi", 70320, 70399))
        ItemList.Add(New cUnicodeSubRange(139, 0, "Lao", 3712, 3839))
        ItemList.Add(New cUnicodeSubRange(140, 0, "Latin Extended Additional", 7680, 7935))
        ItemList.Add(New cUnicodeSubRange(141, 0, "Latin Extended-A", 256, 383))
        ItemList.Add(New cUnicodeSubRange(142, 0, "Latin Extended-B", 384, 591))
        ItemList.Add(New cUnicodeSubRange(143, 0, "Latin Extended-C", 11360, 11391))
        ItemList.Add(New cUnicodeSubRange(144, 0, "Latin Extended-D", 42784, 43007))
        ItemList.Add(New cUnicodeSubRange(145, 0, "Latin Extended-E", 43824, 43887))
        ItemList.Add(New cUnicodeSubRange(146, 0, "Latin-1 Supplement", 128, 255))
        ItemList.Add(New cUnicodeSubRange(147, 0, "Lepcha", 7168, 7247))
        ItemList.Add(New cUnicodeSubRange(148, 0, "Letterlike Symbols", 8448, 8527))
        ItemList.Add(New cUnicodeSubRange(149, 0, "Limbu", 6400, 6479))
        ItemList.Add(New cUnicodeSubRange(150, 0, "Linear A", 67072, 67455))
        ItemList.Add(New cUnicodeSubRange(151, 0, "Linear B Ideograms", 65664, 65791))
        ItemList.Add(New cUnicodeSubRange(152, 0, "Linear B Syllabary", 65536, 65663))
        ItemList.Add(New cUnicodeSubRange(153, 0, "Lisu", 42192, 42239))
        ItemList.Add(New cUnicodeSubRange(154, 0, "Low Surrogates", 56320, 57343))
        ItemList.Add(New cUnicodeSubRange(155, 0, "Lycian", 66176, 66207))
        ItemList.Add(New cUnicodeSubRange(156, 0, "Lydian", 67872, 67903))
        ItemList.Add(New cUnicodeSubRange(157, 0, "Mahajani", 69968, 70015))
        ItemList.Add(New cUnicodeSubRange(158, 0, "Mahjong Tiles", 126976, 127023))
        ItemList.Add(New cUnicodeSubRange(159, 0, "Malayalam", 3328, 3455))
        ItemList.Add(New cUnicodeSubRange(160, 0, "Mandaic", 2112, 2143))
        ItemList.Add(New cUnicodeSubRange(161, 0, "Manichaean", 68288, 68351))
        ItemList.Add(New cUnicodeSubRange(162, 0, "Marchen", 72816, 72895))
        ItemList.Add(New cUnicodeSubRange(163, 0, "Masaram Gondi", 72960, 73055))
        ItemList.Add(New cUnicodeSubRange(164, 0, "Mathematical Alphanumeric Symbols", 119808, 120831))
        ItemList.Add(New cUnicodeSubRange(165, 0, "Mathematical Operators", 8704, 8959))
        ItemList.Add(New cUnicodeSubRange(166, 0, "Meetei Mayek", 43968, 44031))
        ItemList.Add(New cUnicodeSubRange(167, 0, "Meetei Mayek Extensions", 43744, 43775))
        ItemList.Add(New cUnicodeSubRange(168, 0, "Mende Kikakui", 124928, 125151))
        ItemList.Add(New cUnicodeSubRange(169, 0, "Meroitic Cursive", 68000, 68095))
        ItemList.Add(New cUnicodeSubRange(170, 0, "Meroitic Hieroglyphs", 67968, 67999))
        ItemList.Add(New cUnicodeSubRange(171, 0, "Miao", 93952, 94111))
        ItemList.Add(New cUnicodeSubRange(172, 0, "Miscellaneous Mathematical Symbols-A", 10176, 10223))
        ItemList.Add(New cUnicodeSubRange(173, 0, "Miscellaneous Mathematical Symbols-B", 10624, 10751))
        ItemList.Add(New cUnicodeSubRange(174, 0, "Miscellaneous Symbols", 9728, 9983))
        ItemList.Add(New cUnicodeSubRange(175, 0, "Miscellaneous Symbols and Arrows", 11008, 11263))
        ItemList.Add(New cUnicodeSubRange(176, 0, "Miscellaneous Symbols and Pictographs", 127744, 128511))
        ItemList.Add(New cUnicodeSubRange(177, 0, "Miscellaneous Technical", 8960, 9215))
        ItemList.Add(New cUnicodeSubRange(178, 0, "Modi", 71168, 71263))
        ItemList.Add(New cUnicodeSubRange(179, 0, "Modifier Tone Letters", 42752, 42783))
        ItemList.Add(New cUnicodeSubRange(180, 0, "Mongolian", 6144, 6319))
        ItemList.Add(New cUnicodeSubRange(181, 0, "Mongolian Supplement", 71264, 71295))
        ItemList.Add(New cUnicodeSubRange(182, 0, "Mro", 92736, 92783))
        ItemList.Add(New cUnicodeSubRange(183, 0, "Multani", 70272, 70319))
        ItemList.Add(New cUnicodeSubRange(184, 0, "Musical Symbols", 119040, 119295))
        ItemList.Add(New cUnicodeSubRange(185, 0, "Myanmar", 4096, 4255))
        ItemList.Add(New cUnicodeSubRange(186, 0, "Myanmar Extended-A", 43616, 43647))
        ItemList.Add(New cUnicodeSubRange(187, 0, "Myanmar Extended-B", 43488, 43519))
        ItemList.Add(New cUnicodeSubRange(188, 0, "NKo", 1984, 2047))
        ItemList.Add(New cUnicodeSubRange(189, 0, "Nabataean", 67712, 67759))
        ItemList.Add(New cUnicodeSubRange(190, 0, "New Tai Lue", 6528, 6623))
        ItemList.Add(New cUnicodeSubRange(191, 0, "Newa", 70656, 70783))
        ItemList.Add(New cUnicodeSubRange(192, 0, "Number Forms", 8528, 8591))
        ItemList.Add(New cUnicodeSubRange(193, 0, "Nushu", 110960, 111359))
        ItemList.Add(New cUnicodeSubRange(194, 0, "Ogham", 5760, 5791))
        ItemList.Add(New cUnicodeSubRange(195, 0, "Ol Chiki", 7248, 7295))
        ItemList.Add(New cUnicodeSubRange(196, 0, "Old Hungarian", 68736, 68863))
        ItemList.Add(New cUnicodeSubRange(197, 0, "Old Italic", 66304, 66351))
        ItemList.Add(New cUnicodeSubRange(198, 0, "Old North Arabian", 68224, 68255))
        ItemList.Add(New cUnicodeSubRange(199, 0, "Old Permic", 66384, 66431))
        ItemList.Add(New cUnicodeSubRange(200, 0, "Old Persian", 66464, 66527))
        ItemList.Add(New cUnicodeSubRange(201, 0, "Old South Arabian", 68192, 68223))
        ItemList.Add(New cUnicodeSubRange(202, 0, "Old Turkic", 68608, 68687))
        ItemList.Add(New cUnicodeSubRange(203, 0, "Optical Character Recognition", 9280, 9311))
        ItemList.Add(New cUnicodeSubRange(204, 0, "Oriya", 2816, 2943))
        ItemList.Add(New cUnicodeSubRange(205, 0, "Ornamental Dingbats", 128592, 128639))
        ItemList.Add(New cUnicodeSubRange(206, 0, "Osage", 66736, 66815))
        ItemList.Add(New cUnicodeSubRange(207, 0, "Osmanya", 66688, 66735))
        ItemList.Add(New cUnicodeSubRange(208, 0, "Pahawh Hmong", 92928, 93071))
        ItemList.Add(New cUnicodeSubRange(209, 0, "Palmyrene", 67680, 67711))
        ItemList.Add(New cUnicodeSubRange(210, 0, "Pau Cin Hau", 72384, 72447))
        ItemList.Add(New cUnicodeSubRange(211, 0, "Phags-pa", 43072, 43135))
        ItemList.Add(New cUnicodeSubRange(212, 0, "Phaistos Disc", 66000, 66047))
        ItemList.Add(New cUnicodeSubRange(213, 0, "Phoenician", 67840, 67871))
        ItemList.Add(New cUnicodeSubRange(214, 0, "Phonetic Extensions", 7424, 7551))
        ItemList.Add(New cUnicodeSubRange(215, 0, "Phonetic Extensions Supplement", 7552, 7615))
        ItemList.Add(New cUnicodeSubRange(216, 0, "Playing Cards", 127136, 127231))
        ItemList.Add(New cUnicodeSubRange(217, 0, "Private Use Area", 57344, 63743))
        ItemList.Add(New cUnicodeSubRange(218, 0, "Psalter Pahlavi", 68480, 68527))
        ItemList.Add(New cUnicodeSubRange(219, 0, "Rejang", 43312, 43359))
        ItemList.Add(New cUnicodeSubRange(220, 0, "Rumi Numeral Symbols", 69216, 69247))
        ItemList.Add(New cUnicodeSubRange(221, 0, "Runic", 5792, 5887))
        ItemList.Add(New cUnicodeSubRange(222, 0, "Samaritan", 2048, 2111))
        ItemList.Add(New cUnicodeSubRange(223, 0, "Saurashtra", 43136, 43231))
        ItemList.Add(New cUnicodeSubRange(224, 0, "Sharada", 70016, 70111))
        ItemList.Add(New cUnicodeSubRange(225, 0, "Shavian", 66640, 66687))
        ItemList.Add(New cUnicodeSubRange(226, 0, "Shorthand Format Controls", 113824, 113839))
        ItemList.Add(New cUnicodeSubRange(227, 0, "Siddham", 71040, 71167))
        ItemList.Add(New cUnicodeSubRange(228, 0, "Sinhala", 3456, 3583))
        ItemList.Add(New cUnicodeSubRange(229, 0, "Sinhala Archaic Numbers", 70112, 70143))
        ItemList.Add(New cUnicodeSubRange(230, 0, "Small Form Variants", 65104, 65135))
        ItemList.Add(New cUnicodeSubRange(231, 0, "Sora Sompeng", 69840, 69887))
        ItemList.Add(New cUnicodeSubRange(232, 0, "Soyombo", 72272, 72367))
        ItemList.Add(New cUnicodeSubRange(233, 0, "Spacing Modifier Letters", 688, 767))
        ItemList.Add(New cUnicodeSubRange(234, 0, "Specials", 65520, 65535))
        ItemList.Add(New cUnicodeSubRange(235, 0, "Sundanese", 7040, 7103))
        ItemList.Add(New cUnicodeSubRange(236, 0, "Sundanese Supplement", 7360, 7375))
        ItemList.Add(New cUnicodeSubRange(237, 0, "Superscripts and Subscripts", 8304, 8351))
        ItemList.Add(New cUnicodeSubRange(238, 0, "Supplemental Arrows-A", 10224, 10239))
        ItemList.Add(New cUnicodeSubRange(239, 0, "Supplemental Arrows-B", 10496, 10623))
        ItemList.Add(New cUnicodeSubRange(240, 0, "Supplemental Arrows-C", 129024, 129279))
        ItemList.Add(New cUnicodeSubRange(241, 0, "Supplemental Mathematical Operators", 10752, 11007))
        ItemList.Add(New cUnicodeSubRange(242, 0, "Supplemental Punctuation", 11776, 11903))
        ItemList.Add(New cUnicodeSubRange(243, 0, "Supplemental Symbols and Pictographs", 129280, 129535))
        ItemList.Add(New cUnicodeSubRange(244, 0, "Supplementary Private Use Area-A", 983040, 1048575))
        ItemList.Add(New cUnicodeSubRange(245, 0, "Supplementary Private Use Area-B", 1048576, 1114111))
        ItemList.Add(New cUnicodeSubRange(246, 0, "Sutton SignWriting", 120832, 121519))
        ItemList.Add(New cUnicodeSubRange(247, 0, "Syloti Nagri", 43008, 43055))
        ItemList.Add(New cUnicodeSubRange(248, 0, "Syriac", 1792, 1871))
        ItemList.Add(New cUnicodeSubRange(249, 0, "Syriac Supplement", 2144, 2159))
        ItemList.Add(New cUnicodeSubRange(250, 0, "Tagalog", 5888, 5919))
        ItemList.Add(New cUnicodeSubRange(251, 0, "Tagbanwa", 5984, 6015))
        ItemList.Add(New cUnicodeSubRange(252, 0, "Tags", 917504, 917631))
        ItemList.Add(New cUnicodeSubRange(253, 0, "Tai Le", 6480, 6527))
        ItemList.Add(New cUnicodeSubRange(254, 0, "Tai Tham", 6688, 6831))
        ItemList.Add(New cUnicodeSubRange(255, 0, "Tai Viet", 43648, 43743))
        ItemList.Add(New cUnicodeSubRange(256, 0, "Tai Xuan Jing Symbols", 119552, 119647))
        ItemList.Add(New cUnicodeSubRange(257, 0, "Takri", 71296, 71375))
        ItemList.Add(New cUnicodeSubRange(258, 0, "Tamil", 2944, 3071))
        ItemList.Add(New cUnicodeSubRange(259, 0, "Tangut", 94208, 100351))
        ItemList.Add(New cUnicodeSubRange(260, 0, "Tangut Components", 100352, 101119))
        ItemList.Add(New cUnicodeSubRange(261, 0, "Telugu", 3072, 3199))
        ItemList.Add(New cUnicodeSubRange(262, 0, "Thaana", 1920, 1983))
        ItemList.Add(New cUnicodeSubRange(263, 0, "Thai", 3584, 3711))
        ItemList.Add(New cUnicodeSubRange(264, 0, "Tibetan", 3840, 4095))
        ItemList.Add(New cUnicodeSubRange(265, 0, "Tifinagh", 11568, 11647))
        ItemList.Add(New cUnicodeSubRange(266, 0, "Tirhuta", 70784, 70879))
        ItemList.Add(New cUnicodeSubRange(267, 0, "Transport and Map Symbols", 128640, 128767))
        ItemList.Add(New cUnicodeSubRange(268, 0, "Ugaritic", 66432, 66463))
        ItemList.Add(New cUnicodeSubRange(269, 0, "Unified Canadian Aboriginal Syllabics", 5120, 5759))
        ItemList.Add(New cUnicodeSubRange(270, 0, "Unified Canadian Aboriginal Syllabics Extended", 6320, 6399))
        ItemList.Add(New cUnicodeSubRange(271, 0, "Vai", 42240, 42559))
        ItemList.Add(New cUnicodeSubRange(272, 0, "Variation Selectors", 65024, 65039))
        ItemList.Add(New cUnicodeSubRange(273, 0, "Variation Selectors Supplement", 917760, 917999))
        ItemList.Add(New cUnicodeSubRange(274, 0, "Vedic Extensions", 7376, 7423))
        ItemList.Add(New cUnicodeSubRange(275, 0, "Vertical Forms", 65040, 65055))
        ItemList.Add(New cUnicodeSubRange(276, 0, "Warang Citi", 71840, 71935))
        ItemList.Add(New cUnicodeSubRange(277, 0, "Yi Radicals", 42128, 42191))
        ItemList.Add(New cUnicodeSubRange(278, 0, "Yi Syllables", 40960, 42127))
        ItemList.Add(New cUnicodeSubRange(279, 0, "Yijing Hexagram Symbols", 19904, 19967))
        ItemList.Add(New cUnicodeSubRange(280, 0, "Zanabazar Square", 72192, 72271))


        Return ItemList

    End Function

    ''' <summary>
    ''' Fills the combo box in a fixed order: the ANSI entry, then each Unicode block, then eight
    ''' Windows code pages. The second constructor argument gives each label its numeric code, and
    ''' the third gives the block number for Unicode entries.
    ''' </summary>
    Sub LoadCharacterSetsToListbox(ByVal pListbox As ComboBox)

        Dim llist_of_items As New ArrayList

        ' If oGlobal is not yet set, the method returns before touching the combo box, so any
        ' existing items stay in place.
        If IsNothing(oGlobal) Then Exit Sub

        llist_of_items.Add((New cCharacterSetListItem("Windows ANSI Characters", 0, 0)))
        For Each item As cUnicodeSubRange In oGlobal.pUnicodeSubrangeList
            ' Index 0 ("All Characters") is skipped because the ANSI entry added above already
            ' takes the first position. Every block entry shares the code 199 and is identified by
            ' its block index.
            If item.pIndex > 0 Then
                llist_of_items.Add((New cCharacterSetListItem(item.pListBoxDesc, 199, item.pIndex)))
            End If
        Next

        llist_of_items.Add((New cCharacterSetListItem("Win-Arabic", 178, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Baltic", 186, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Cyrillic", 204, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Central/Eastern Europe", 238, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Greek", 161, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Hebrew", 177, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Turkish", 162, 0)))
        llist_of_items.Add((New cCharacterSetListItem("Win-Viet Nam", 163, 0)))

        ' Both ValueMember and DisplayMember bind to pText, so the selected value is the visible
        ' label. Setting SelectedIndex to 0 selects "Windows ANSI Characters".
        pListbox.DataSource = llist_of_items
        pListbox.ValueMember = "pText"
        pListbox.DisplayMember = "pText"
        pListbox.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Converts a code-page number, passed as text, to a charset. The text is compared numerically
    ''' with each case, so "1253" gives GREEK_CHARSET and "9999" gives UNICODE. Any other number
    ''' falls back to ANSI_CHARSET.
    ''' </summary>
    Public Function MaptoCharacterSet(ByVal pMapID As String) As eCharacterSet

        Dim lCharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET

        Select Case pMapID

            Case 1252
                lCharacterSet = eCharacterSet.ANSI_CHARSET
            Case 1253
                lCharacterSet = eCharacterSet.GREEK_CHARSET
            Case 1254
                lCharacterSet = eCharacterSet.TURKISH_CHARSET
            Case 1255
                lCharacterSet = eCharacterSet.HEBREW_CHARSET
            Case 1256
                lCharacterSet = eCharacterSet.ARABIC_CHARSET
            Case 1257
                lCharacterSet = eCharacterSet.BALTIC_CHARSET
            Case 1251
                lCharacterSet = eCharacterSet.RUSSIAN_CHARSET
            Case 1250
                lCharacterSet = eCharacterSet.EASTEUROPE_CHARSET
            Case 1258
                lCharacterSet = eCharacterSet.VIETNAMESE_CHARSET
            Case 9999
                Return eCharacterSet.UNICODE
            Case Else
                lCharacterSet = eCharacterSet.ANSI_CHARSET
        End Select

        Return lCharacterSet

    End Function


    ''' <summary>
    ''' Returns a display name for a charset. DEFAULT_CHARSET and ANSI_CHARSET both give "Western
    ''' ANSI", and any charset without a case, such as SYMBOL_CHARSET, gives an empty string.
    ''' </summary>
    Public Function CharacterSetToString(ByRef pSet As eCharacterSet) As String
        Dim lResult As String = ""

        Select Case pSet
            Case eCharacterSet.UNICODE
                lResult = "Unicode"
            Case eCharacterSet.DEFAULT_CHARSET
                lResult = "Western ANSI"
            Case eCharacterSet.ANSI_CHARSET
                lResult = "Western ANSI"
            Case eCharacterSet.HEBREW_CHARSET
                lResult = "Hebrew"
            Case eCharacterSet.RUSSIAN_CHARSET
                lResult = "Cyrillic"
            Case eCharacterSet.ARABIC_CHARSET
                lResult = "Arabic"
            Case eCharacterSet.BALTIC_CHARSET
                lResult = "Baltic"
            Case eCharacterSet.TURKISH_CHARSET
                lResult = "Turkish"
            Case eCharacterSet.GREEK_CHARSET
                lResult = "Greek"
            Case eCharacterSet.EASTEUROPE_CHARSET
                lResult = "Central / Eastern Europe"
            Case eCharacterSet.VIETNAMESE_CHARSET
                lResult = "Viet Nam"
        End Select

        Return lResult

    End Function

    ''' <summary>
    ''' Maps a charset back to its table map. DEFAULT and ANSI both map to western_1252, and that is
    ''' also the result for any charset without a case. pSet is passed ByRef but is only read.
    ''' </summary>
    Public Function CharacterSetToMap(ByRef pSet As eCharacterSet) As eCharacterMap
        Dim lMap As eCharacterMap = eCharacterMap.western_1252

        Select Case pSet
            Case eCharacterSet.DEFAULT_CHARSET
                lMap = eCharacterMap.western_1252
            Case eCharacterSet.ANSI_CHARSET
                lMap = eCharacterMap.western_1252
            Case eCharacterSet.HEBREW_CHARSET
                lMap = eCharacterMap.hebrew_1255
            Case eCharacterSet.RUSSIAN_CHARSET
                lMap = eCharacterMap.cyrillic_1251
            Case eCharacterSet.ARABIC_CHARSET
                lMap = eCharacterMap.arabic_1256
            Case eCharacterSet.BALTIC_CHARSET
                lMap = eCharacterMap.baltic_1257
            Case eCharacterSet.TURKISH_CHARSET
                lMap = eCharacterMap.turkish_1254
            Case eCharacterSet.GREEK_CHARSET
                lMap = eCharacterMap.greek_1253
            Case eCharacterSet.EASTEUROPE_CHARSET
                lMap = eCharacterMap.eastern_1250
            Case eCharacterSet.VIETNAMESE_CHARSET
                lMap = eCharacterMap.viet_1258
            Case eCharacterSet.UNICODE
                lMap = eCharacterMap.unicode
        End Select

        Return lMap

    End Function

    ''' <summary>
    ''' Sorts combo-box entries by label, ignoring case, for non-generic sorts that take an
    ''' IComparer. Both arguments must be cCharacterSetListItem instances, or the casts fail.
    ''' </summary>
    Public Class SortCharacterSetNameAscendingHelper
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim lType1 As cCharacterSetListItem = CType(x, cCharacterSetListItem)
            Dim lType2 As cCharacterSetListItem = CType(y, cCharacterSetListItem)
            Dim lName1 As String = lType1.pText
            Dim lName2 As String = lType2.pText

            ' Returns a negative number, zero or a positive number, as String.Compare does. For
            ' example, "win-greek" and "Win-Greek" compare as equal.
            Compare = String.Compare(lName1, lName2, True)
        End Function


    End Class

End Module
End Namespace
