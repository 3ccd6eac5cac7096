' Builds an in-memory table of code points from a resource text, one comma-separated line per
' entry, keyed by the hex text in its first field, and answers description lookups from it. The
' constructor fills the table once, and GetDescription depends on it: it first checks three fixed
' ranges that share one name, then falls back to a primary-key search.
Namespace lorsarex
Public Class cUnicodeLookup
#Region "Variables"
    Private _dt As New DataTable
#End Region
#Region "Functions"
    Public Sub New()
        _dt.Columns.Add("id", Type.GetType("System.Int32"))
        _dt.Columns.Add("hex", Type.GetType("System.String"))
        _dt.Columns.Add("desc", Type.GetType("System.String"))
        Dim pk(0) As DataColumn
        pk(0) = _dt.Columns("hex")
        ' The hex text is the primary key, so a duplicate hex value in the resource makes Rows.Add
        ' throw a ConstraintException.
        _dt.PrimaryKey = pk

        Dim tmpData As String = My.Resources.UnicodeData
        Dim tmpSplit() As String = tmpData.Split(ControlChars.CrLf)
        Dim tmpLine() As String
        Dim tmpRow As DataRow
        For Each sItem As String In tmpSplit
            ' Any line feed left after splitting is removed here, so lines that end in CR LF yield
            ' clean fields.
            sItem = sItem.Replace(ControlChars.Lf, "")
            tmpLine = sItem.Split(",")
            ' Blank lines, such as one after a trailing line break, are skipped.
            If sItem.Length > 0 Then
                tmpRow = _dt.NewRow
                ' The numeric column holds the value of the hex field, so "0041" is stored as 65.
                tmpRow("id") = CLng("&h" & tmpLine(0))
                tmpRow("hex") = tmpLine(0)
                tmpRow("desc") = tmpLine(1)
                _dt.Rows.Add(tmpRow)
            End If
        Next
        tmpData = Nothing
    End Sub
    Public Function GetDescription(ByVal pHex As String)
        Dim tmpText As String = ""
        Dim tmpRow As DataRow = Nothing
        ' CLng needs pHex in VB literal form: "&H4E2D" gives 20013, which falls in the first range
        ' below.
        Dim tmpVal As Long = CLng(pHex)
        Select Case tmpVal
            'Chinese
            Case &H4E00 To &H9FFF
                tmpText = "CJK Unified Ideograph"
                'Korean
            Case &HAC00 To &HD7A3
                tmpText = "Hangul Syllable"
            Case &HE000 To &HF8FF
                tmpText = "Private Use"
            Case Else
        End Select
        If tmpText.Length > 0 Then
            Return tmpText
        End If
        ' "&h0041" becomes "0041"; the key search is an exact text match, so leading zeros must
        ' match the resource line.
        pHex = pHex.ToUpper.Replace("&H", "")
        tmpRow = _dt.Rows.Find(pHex)

        If Not IsNothing(tmpRow) Then
            tmpText = tmpRow("desc").ToString
            ' For example, "LATIN CAPITAL LETTER A" becomes "Latin Capital Letter A".
            tmpText = StrConv(tmpText, VbStrConv.ProperCase)
        End If
        ' An empty string means no range matched and no row was found.
        Return tmpText
    End Function

#End Region
End Class
End Namespace
