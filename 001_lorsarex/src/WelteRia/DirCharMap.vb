' Translates between font character-set codes, Windows code-page numbers and eCharacterMap values,
' and loads a code page's character table from an embedded resource into cUnicodeMap objects.
' LoadCharacterMap picks the resource from the map value, reports the matching character set
' through its ByRef argument, and fills the caller's array with one entry per resource line. Each
' cUnicodeMap keeps the hex code and description from its line, and can give back the character
' itself or a U+ form of its code.
Imports System.Runtime.InteropServices
Namespace WelteRia

Public Module mCharacterMap
    ''' <summary>
    ''' Gives a display name for a character set. DEFAULT and ANSI share "Western ANSI", and any set
    ''' not listed returns an empty string.
    ''' </summary>
    Public Function CharacterSetToString(ByRef pSet As eCharacterSet) As String
        Dim sCharSet As String = ""
        Select Case pSet
            Case eCharacterSet.DEFAULT_CHARSET
                sCharSet = "Western ANSI"
            Case eCharacterSet.ANSI_CHARSET
                sCharSet = "Western ANSI"
            Case eCharacterSet.HEBREW_CHARSET
                sCharSet = "Hebrew"
            Case eCharacterSet.RUSSIAN_CHARSET
                sCharSet = "Cyrillic"
            Case eCharacterSet.ARABIC_CHARSET
                sCharSet = "Arabic"
            Case eCharacterSet.BALTIC_CHARSET
                sCharSet = "Baltic"
            Case eCharacterSet.TURKISH_CHARSET
                sCharSet = "Turkish"
            Case eCharacterSet.GREEK_CHARSET
                sCharSet = "Greek"
            Case eCharacterSet.EASTEUROPE_CHARSET
                sCharSet = "Central / Eastern Europe"
            Case eCharacterSet.VIETNAMESE_CHARSET
                sCharSet = "Viet Nam"
        End Select
        Return sCharSet
    End Function

    ''' <summary>
    ''' Maps a code-page number to its character set, e.g. "1253" gives GREEK_CHARSET. Any number
    ''' not listed falls back to ANSI_CHARSET.
    ''' </summary>
    Public Function MaptoCharacterSet(ByVal pMapID As String) As eCharacterSet
        Select Case pMapID
            Case 1252 : Return eCharacterSet.ANSI_CHARSET
            Case 1253 : Return eCharacterSet.GREEK_CHARSET
            Case 1254 : Return eCharacterSet.TURKISH_CHARSET
            Case 1255 : Return eCharacterSet.HEBREW_CHARSET
            Case 1256 : Return eCharacterSet.ARABIC_CHARSET
            Case 1257 : Return eCharacterSet.BALTIC_CHARSET
            Case 1251 : Return eCharacterSet.RUSSIAN_CHARSET
            Case 1250 : Return eCharacterSet.EASTEUROPE_CHARSET
            Case 1258 : Return eCharacterSet.VIETNAMESE_CHARSET
            Case Else
                Return eCharacterSet.ANSI_CHARSET
        End Select
    End Function

    ''' <summary>
    ''' Starts as western_1252, so DEFAULT, ANSI and any unlisted set all give the 1252 map.
    ''' </summary>
    Public Function CharacterSetToMap(ByRef pSet As eCharacterSet) As eCharacterMap
        Dim map As eCharacterMap = eCharacterMap.western_1252
        Select Case pSet
            Case eCharacterSet.DEFAULT_CHARSET ' 1
                map = eCharacterMap.western_1252
            Case eCharacterSet.ANSI_CHARSET ' 0
                map = eCharacterMap.western_1252
            Case eCharacterSet.HEBREW_CHARSET ' 177
                map = eCharacterMap.hebrew_1255
            Case eCharacterSet.RUSSIAN_CHARSET ' 204
                map = eCharacterMap.cyrillic_1251
            Case eCharacterSet.ARABIC_CHARSET ' 178
                map = eCharacterMap.arabic_1256
            Case eCharacterSet.BALTIC_CHARSET ' 186
                map = eCharacterMap.baltic_1257
            Case eCharacterSet.TURKISH_CHARSET ' 162
                map = eCharacterMap.turkish_1254
            Case eCharacterSet.GREEK_CHARSET ' 161
                map = eCharacterMap.greek_1253
            Case eCharacterSet.EASTEUROPE_CHARSET ' 238
                map = eCharacterMap.eastern_1250
            Case eCharacterSet.VIETNAMESE_CHARSET ' 163
                map = eCharacterMap.viet_1258
        End Select
        Return map
    End Function

    ''' <summary>
    ''' Fills pArray from the chosen code page's resource text and sets pCharacterSet to the set
    ''' that matches pMapID. pArray must already have at least one slot per resource line, because
    ''' entries are stored by position and the array is never resized.
    ''' </summary>
    Public Sub LoadCharacterMap(ByRef pMapID As eCharacterMap, ByRef pCharacterSet As eCharacterSet, ByRef pArray() As cUnicodeMap)
        Dim sdt() As String
        Dim stmp() As String
        Dim s As String = ""
        Dim i As Integer = -1

        ' Each case picks the resource and also reports the character set, so a new code page
        ' needs both set here and a matching case in CharacterSetToMap.
        Select Case pMapID
            Case eCharacterMap.western_1252
                s = My.Resources.cp1252
                pCharacterSet = eCharacterSet.ANSI_CHARSET
            Case eCharacterMap.greek_1253
                s = My.Resources.cp1253
                pCharacterSet = eCharacterSet.GREEK_CHARSET
            Case eCharacterMap.turkish_1254
                s = My.Resources.cp1254
                pCharacterSet = eCharacterSet.TURKISH_CHARSET
            Case eCharacterMap.hebrew_1255
                s = My.Resources.cp1255
                pCharacterSet = eCharacterSet.HEBREW_CHARSET
            Case eCharacterMap.arabic_1256
                s = My.Resources.cp1256
                pCharacterSet = eCharacterSet.ARABIC_CHARSET
            Case eCharacterMap.baltic_1257
                s = My.Resources.cp1257
                pCharacterSet = eCharacterSet.BALTIC_CHARSET
            Case eCharacterMap.cyrillic_1251
                s = My.Resources.cp1251
                pCharacterSet = eCharacterSet.RUSSIAN_CHARSET
            Case eCharacterMap.eastern_1250
                s = My.Resources.cp1250
                pCharacterSet = eCharacterSet.EASTEUROPE_CHARSET
            Case eCharacterMap.viet_1258
                s = My.Resources.cp1258
                pCharacterSet = eCharacterSet.VIETNAMESE_CHARSET
        End Select
        Dim x As String
        Dim ub As eCharacterMap
        ' Lines are split on CR only. Any LF after it stays at the start of the next line, where
        ' it falls in field 0, which is never read.
        sdt = s.Split(vbCr)
        For Each x In sdt
            i += 1
            ' Each line must have at least three comma-separated fields: field 1 is the hex code
            ' and field 2 the description. The entry's index is the line's position, e.g. the
            ' third line becomes pArray(2) with index 2.
            stmp = x.Split(",")
            ' Every loaded entry starts with pHasGlyph False; only the property setter changes it
            ' afterward.
            pArray(i) = New cUnicodeMap(i, stmp(1), stmp(2), False)
        Next
    End Sub

End Module

''' <summary>
''' One character-table entry: its position, hex code string, description and glyph flag. The
''' parameterless constructor leaves the code and description empty.
''' </summary>
Public Class cUnicodeMap
    Private _Index As Integer
    Private _Hex As String = ""
    Private _Desc As String = ""
    Private _HasGlyph As Boolean = False
    Public Sub New()
    End Sub

    Public Sub New(ByVal pIndex As Integer, ByVal pHex As String, ByVal pDesc As String, ByVal pHasGlyph As Boolean)
        _Index = pIndex
        _Hex = pHex
        _Desc = pDesc
        _HasGlyph = pHasGlyph
    End Sub

    Public ReadOnly Property sCharacter() As String
        Get
            Dim s As String = ""
            If _Hex.Length > 0 Then
                ' Convert.ToInt32 with base 16 accepts a leading "0x", so "0x0041" becomes 65 and
                ' the property returns "A". An empty code returns an empty string.
                s = ChrW(Convert.ToInt32(_Hex, 16))
            End If
            Return s
        End Get
    End Property
    Public Property pIndex() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property
    Public Property pHex() As String
        Get
            Return _Hex
        End Get
        Set(ByVal value As String)
            _Hex = value
        End Set
    End Property
    ''' <summary>
    ''' Drops the first two characters and adds "U+", e.g. "0x20AC" becomes "U+20AC". A non-empty
    ''' code must therefore be at least two characters long.
    ''' </summary>
    Public ReadOnly Property pShortHex() As String
        Get
            Dim s As String
            s = _Hex
            If s.Length > 0 Then
                s = s.Substring(2)   ' nix leading '0x'
                s = "U+" & s
            End If
            Return s
        End Get
    End Property

    Public Property pDesc() As String
        Get
            Return _Desc
        End Get
        Set(ByVal value As String)
            _Desc = value
        End Set
    End Property
    Public Property pHasGlyph() As Boolean
        Get
            Return _HasGlyph
        End Get
        Set(ByVal value As Boolean)
            _HasGlyph = value
        End Set
    End Property


End Class
End Namespace
