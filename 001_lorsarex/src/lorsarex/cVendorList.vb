' Loads the vendors resource into this dictionary, one line per entry split at the first comma and
' keyed by the uppercased code. GetVendorString looks codes up with the same normalisation.
Namespace lorsarex
''' <summary>
''' Class that load the explanations of the two character vendor codes from Adobe fonts into a dictionary
''' to look them up later.
''' </summary>
Public Class cVendorList
    Inherits Dictionary(Of String, String)

    Public Sub New()
        Dim tAllText As String = My.Resources.vendors
        Dim tLines() As String
        Dim key As String = ""
        Dim value As String = ""
        Dim indexOfComma As Integer = 0

        tLines = Split(tAllText, vbCrLf)
        For Each tLine As String In tLines
            'Strip any tabs.
            tLine = tLine.Replace(vbTab, "")

            ' Lines without a comma, blank ones included, are skipped; the value keeps any later
            ' commas.
            If tLine.IndexOf(",") < 0 Then Continue For
            indexOfComma = tLine.IndexOf(",")
            key = tLine.Substring(0, indexOfComma)
            key = RTrim(key)
            key = LTrim(key)
            key = key.ToUpper

            value = tLine.Substring(indexOfComma + 1)
            value = RTrim(value)
            value = LTrim(value)
            Try
                ' A repeated key makes Add throw, and the empty Catch keeps the first entry.
                Me.Add(key, value)
            Catch ex As Exception

            End Try
        Next
    End Sub

    Public Function GetVendorString(pVendorCode As String) As String
        Dim result As String = ""

        If pVendorCode Is Nothing Then Return ""
        ' The code is uppercased and right-trimmed to match the stored keys; an unknown code
        ' returns "" through the caught exception.
        pVendorCode = pVendorCode.ToUpper
        pVendorCode = RTrim(pVendorCode)

        Try
            result = Me.Item(pVendorCode)
        Catch ex As Exception
            result = ""
        End Try

        Return result
    End Function
End Class
End Namespace
