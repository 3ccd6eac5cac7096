' Small string helpers: split a delimited list into trimmed items, shorten text to a pixel width
' with TextRenderer, and percent-encode text for URLs.
Namespace lorsarex.bralerel.[string]
Module [string]
    '----------------------------------------------------------------------------------------
    Public Function CsvToList(pCsvString As String, pDelim As String) As List(Of String)
        ' Split always yields at least one item, so an empty input returns a list holding one
        ' empty string.
        Dim sa As String() = pCsvString.Split(pDelim)
        Dim alist As List(Of String) = sa.ToList

        'Trim the items here
        If alist.Count > 0 Then
            For i As Integer = 0 To alist.Count - 1
                alist(i) = alist(i).Trim
            Next

        End If
        Return alist
    End Function


    Public Function CompactPath(ByVal MyString As String, ByVal Width As Integer, ByVal Font As System.Drawing.Font, ByVal FormatFlags As TextFormatFlags) As String

        ' The copy matters because ModifyString makes MeasureText write the shortened text into
        ' the string passed in, in place; the caller's string is left alone.
        Dim tmpString As String = String.Copy(MyString)

        ' Height 0 limits only the width. Which ellipsis style is applied comes from the
        ' FormatFlags the caller passes.
        TextRenderer.MeasureText(tmpString, Font, New Size(Width, 0), FormatFlags Or TextFormatFlags.ModifyString)

        Return tmpString

    End Function

    Public Function URLEncode(ByVal StringToEncode As String, Optional ByVal UsePlusRatherThanHexForSpace As Boolean = False) As String
        Dim TempAns As String = ""

        ' Only ASCII letters and digits pass through unchanged. For example, "a b!" becomes
        ' "a%20b%21", or "a+b%21" when plus is chosen for space.
        For CountBack As Integer = 1 To Len(StringToEncode)
            Select Case Asc(Mid(StringToEncode, CountBack, 1))

                Case 48 To 57, 65 To 90, 97 To 122  ' (0-9, A-Z, a-z)
                    TempAns = TempAns & Mid(StringToEncode, CountBack, 1)

                Case 32
                    If UsePlusRatherThanHexForSpace = True Then
                        TempAns = TempAns & "+"
                    Else
                        TempAns = TempAns & "%" & Hex(32)
                    End If

                Case Else
                    ' PadLeft keeps two hex digits for small codes, so a tab (9) becomes "%09".
                    TempAns = TempAns & "%" & Hex(Asc(Mid(StringToEncode, CountBack, 1))).PadLeft(2, "0"c)

            End Select
        Next CountBack

        Return TempAns

    End Function
End Module
End Namespace
