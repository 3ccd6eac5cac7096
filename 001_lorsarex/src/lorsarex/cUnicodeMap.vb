' Holds one character entry (a slot index, a numeric code point, a description and a glyph flag)
' and formats it for display. The code point is kept as a number, and the hex-string properties,
' the tooltip and sCharacter all derive text from it. Code points above FFFF go through
' StringFromHex, which formats the number as U+ text, parses it back and decodes it as UTF-32.
Namespace lorsarex
Public Class cUnicodeMap
#Region "Variables"
    Private _Index As Int32
    Private _Hex As Int64 = 0
    Private _Desc As String = ""
    Private _HasGlyph As Boolean = False
#End Region
#Region "Functions"
    Public Sub New()
    End Sub
    Public Sub New(ByVal pIndex As Integer, ByVal pHex As String, ByVal pDesc As String, ByVal pHasGlyph As Boolean)
        _Index = pIndex
        ' Val reads "&H41" as 65 but plain "41" as decimal 41, and it stops at the first
        ' non-digit, so "1F600" yields 1.
        If pHex.Length > 0 Then _Hex = Val(pHex)
        _Desc = pDesc
        _HasGlyph = pHasGlyph
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' With the symbol charset the slot index is shown, e.g. "Character Code: 0x41"; otherwise it
    ''' shows the code point and description, e.g. "U+0041: Latin Capital Letter A".
    ''' </summary>
    Public ReadOnly Property pTooltip(ByVal pCharset As eCharacterSet) As String
        Get
            Dim tmpText As String = ""
            If pCharset = eCharacterSet.SYMBOL_CHARSET Then
                tmpText = "Character Code: {0}"
                tmpText = String.Format(tmpText, pIndexHexString)
            Else
                tmpText = "{0}: {1}"
                tmpText = String.Format(tmpText, pLongHexString, pDesc)
            End If
            Return tmpText
        End Get
    End Property
    Public ReadOnly Property sCharacter As String
        Get
            Dim tmpText As String = ""
            ' ChrW only accepts values up to FFFF, so larger code points are decoded through
            ' UTF-32 instead.
            If _Hex > &HFFFF Then
                tmpText = StringFromHex()
            Else
                tmpText = ChrW(_Hex)
            End If
            Return tmpText
        End Get
    End Property
    Public Function StringFromHex() As String
        Dim tmpText As String = pLongHexString
        If tmpText.StartsWith("U+", StringComparison.InvariantCultureIgnoreCase) Then
            tmpText = tmpText.Substring(2)
        End If
        ' For 128512 the text is "U+1F600", trimmed to "1F600" and parsed back to 128512. Boxed as
        ' Object, the late-bound GetBytes call gives four little-endian bytes, which UTF-32
        ' decodes as a surrogate pair.
        Dim tmpCodePoint As Object = Int32.Parse(tmpText, Globalization.NumberStyles.HexNumber)
        Dim tmpBytes = BitConverter.GetBytes(tmpCodePoint)
        Return Text.Encoding.UTF32.GetString(tmpBytes)
    End Function

    Public Property pIndex As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property
    Public Property pHex As String
        Get
            ' Returns the code point as decimal text, not hex; the setter converts the string to a
            ' number, so "&H41" and "65" both store 65.
            Return _Hex
        End Get
        Set(ByVal value As String)
            _Hex = value
        End Set
    End Property
    Public ReadOnly Property pUnicodeString As String
        Get
            ' x4 pads to at least four digits: 65 gives "u0041" and 128512 gives "u1F600".
            Return "u" & String.Format("{0:x4}", _Hex).ToUpper
        End Get
    End Property
    Public ReadOnly Property pShortHexString As String
        Get
            Return String.Format("{0:x4}", _Hex).ToUpper
        End Get
    End Property
    Public ReadOnly Property pLongHexString As String
        Get
            Return "U+" & String.Format("{0:x4}", _Hex).ToUpper
        End Get
    End Property
    Public ReadOnly Property pIndexHexString As String
        Get
            ' There is no padding here: an index of 10 gives "0xA".
            Return "0x" & String.Format("{0:x}", _Index).ToUpper
        End Get
    End Property
    Public ReadOnly Property pDecimal As Long
        Get
            Return _Hex
        End Get
    End Property
    Public Property pDesc As String
        Get
            Return _Desc
        End Get
        Set(value As String)
            _Desc = value
        End Set
    End Property
    Public Property pHasGlyph As Boolean
        Get
            Return _HasGlyph
        End Get
        Set(value As Boolean)
            _HasGlyph = value
        End Set
    End Property

#End Region

    Public ReadOnly Property p As Object
End Class
End Namespace
