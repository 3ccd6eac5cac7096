' Holds the font value names and file names from a registry section as two parallel arrays, loaded
' by RefreshCache when the object is built. Names are normalised so that TrueType and OpenType
' entries end in " (truetype)" or " (opentype)". GetFileByFont maps a font name and type to a file
' name: Type1 fonts through the cATM object, some TrueType collection fonts through a fixed table,
' and the others by trying name variants against the arrays and then the global font registry.
Imports microsoft.win32

Namespace lorsarex
Public Class cFontRegistryCache
    ''' <summary>
    ''' aKeys(i) is the lowercased, normalised value name and aValues(i) is its lowercased file
    ''' name, for the same i.
    ''' </summary>
    Private aKeys() As String
    Private aValues() As String
    Private _CacheIsValid As Boolean = False
    Public ReadOnly Property CacheIsValid() As Boolean
        Get
            Return _CacheIsValid
        End Get
    End Property
    Default Public ReadOnly Property pKeys(ByVal pIndex As Object) As String
        Get
            Return aKeys(CInt(pIndex))
        End Get
    End Property
    Public ReadOnly Property pValues(ByVal pIndex As Object) As String
        Get
            Return aValues(CInt(pIndex))
        End Get
    End Property
    Public ReadOnly Property pKeyCount() As Integer
        Get
            Dim ret As Integer = 0
            If Not (aKeys Is Nothing) Then
                ret = aKeys.Length
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Always returns a lowercase file name or "unknown".
    ''' </summary>
    Public Function GetFileByFont(ByVal pFontFullName As String, ByVal pFontType As eFontType, ByVal poAtm As cATM) As String
        Dim ret As String = "unknown", tCandidate As String
        Dim tPosition As Integer = -1
        ' All four slots start as the plain name; for types other than TrueType and OpenType, or
        ' when the name already carries its type marker, the search below just tries that name.
        Dim tSearchList() As String = New String() {pFontFullName, pFontFullName, pFontFullName, pFontFullName}
        Dim tRemoveList() As String = New String() {"", "", "", ""}
        If pFontType = eFontType.Type1 Then
            ret = poAtm.GetRawINIentry(pFontFullName)
            If ret.Length = 0 Then
                ret = "unknown"
            End If
            ret = ret.ToLower()
            Return ret
        End If
        If pFontType = eFontType.TrueType Then
            ' Special cases for specific fonts
            Select Case pFontFullName.ToLower
                Case "iskoolapota-bold"
                    ret = "iskpotab.ttf"
                Case "cambria"
                    ret = "cambria.ttc"
                Case "cambria math"
                    ret = "cambria.ttc"
                Case "simsun", "nsimsun", "simsun-pua"
                    ret = "simsun.ttc"
                Case "batang", "batangche", "gungsuh", "gungsuhche"
                    ret = "batang.ttc"
                Case "dotum", "dotumche", "gulim", "gulimche"
                    ret = "gulim.ttc"
                Case "meiryo", "meiryo ui"
                    ret = "meiryo.ttc"
                Case "ms gothic", "ms pgothic", "ms ui gothic"
                    ret = "msgothic.ttc"
                Case "ms mincho", "ms pmincho"
                    ret = "msmincho.ttc"
                Case "mingliu", "pmingliu", "mingliu_hkscs"
                    ret = "mingliu.ttc"
                Case "mingliu_hkscs-extb", "mingliu-extb", "pmingliu-extb"
                    ret = "mingliub.ttc"
            End Select
            If ret <> "unknown" Then
                Return ret
            End If
        End If
        Select Case pFontType
            Case eFontType.TrueType
                ' InStr here is case-sensitive. Example: Arial as TrueType is tried as "arial
                ' (truetype)", "arial (true type)", "arial(truetype)", then "arial"; the first
                ' matches the form RefreshCache writes.
                If InStr(pFontFullName, "TrueType") <= 0 Then
                    tSearchList(0) = pFontFullName & " (TrueType)"
                    tSearchList(1) = pFontFullName & " (True Type)"
                    tSearchList(2) = pFontFullName & "(TrueType)"
                    tSearchList(3) = pFontFullName   'if nothing else
                End If
            Case eFontType.OpenType
                If InStr(pFontFullName, "OpenType") <= 0 Then
                    tSearchList(0) = pFontFullName & " (OpenType)"
                    tSearchList(1) = pFontFullName & " (TrueType)"
                    tSearchList(2) = pFontFullName & " (True Type)"
                    tSearchList(3) = pFontFullName
                End If
        End Select

        For Each tCandidate In tSearchList
            If aKeys Is Nothing Then Exit For
            tPosition = Array.IndexOf(aKeys, tCandidate.ToLower)
            If tPosition > -1 Then
                ret = aValues(tPosition)
                ' A key with an empty file name does not end the search; the next variant is tried
                ' instead.
                If ret.Length = 0 Then
                    ret = "unknown"
                Else
                    Exit For
                End If
            End If
        Next
        ' When no variant matches, the global font registry lookup is the last resort; if that
        ' also finds nothing, "unknown" is returned.
        If ret = "unknown" Then
            Dim oEntry As cFontRegistryEntry = oGlobal.pFontRegistry.FindByFontName(pFontFullName, pFontType, poAtm)
            If oEntry IsNot Nothing Then ret = oEntry.pValue.ToLower
        End If
        Return ret
    End Function
    Public Sub New()
        RefreshCache()
    End Sub
    Public Sub RefreshCache()
        Dim tKey As Microsoft.Win32.RegistryKey = Nothing
        Dim tLastValuePos As Integer = -1
        Dim tValuePos As Integer = -1
        Dim tName As String = ""
        Dim tvalue As String = ""
        ' The cache counts as invalid until a full pass completes; if the section cannot be
        ' opened, the arrays keep whatever a previous refresh left in them.
        _CacheIsValid = False
        tKey = GetFontRegistrySection()
        If IsNothing(tKey) Then
            Exit Sub
        End If
        tLastValuePos = tKey.ValueCount - 1
        ' Both arrays are sized to the key's value count, one slot per value name.
        ReDim aKeys(0 To tLastValuePos)
        ReDim aValues(0 To tLastValuePos)
        Dim pNames() As String = tKey.GetValueNames()
        For Each tName In pNames
            tvalue = tKey.GetValue(tName).ToString.ToLower
            Select Case True
                Case tvalue.ToLower.IndexOf(".otf") > -1
                    ' Example: "Foo" with value foo.otf becomes "Foo (OpenType)"; "Foo(OpenType)"
                    ' already ends in the marker, so nothing is appended, and the next step puts
                    ' in the missing space.
                    If Not (Right(tName, 10).ToLower = "(OpenType)".ToLower) Then
                        tName = tName & " (OpenType)"
                    End If
                    If tName.IndexOf(" (OpenType)") = -1 Then
                        tName = tName.Replace("(OpenType)", " (OpenType)")
                    End If
                Case tvalue.ToLower.IndexOf(".ttf") > -1
                    If Not (Right(tName, 10).ToLower = "(TrueType)".ToLower) Then
                        tName = tName & " (TrueType)"
                    End If
                    If tName.IndexOf(" (TrueType)") = -1 Then
                        tName = tName.Replace("(TrueType)", " (TrueType)")
                    End If
            End Select
            tValuePos += 1
            ' Keys are lowercased, so lookups in GetFileByFont must use lowercase candidates.
            aKeys(tValuePos) = tName.ToLower
            aValues(tValuePos) = tvalue
        Next
        tKey.Close()
        _CacheIsValid = True
    End Sub
End Class
End Namespace
