Option Strict Off
Option Explicit On

Imports System.IO

Namespace lorsarex
''' <summary>
''' Writes a key of win.ini in the Windows folder, where Character Map looked up its font before
''' Vista.
''' </summary>
Public Class cIni

    ''' <summary>
    ''' Sets Font= in the [MSUCE] section of win.ini; returns 1 when written, 0 when not.
    ''' </summary>
    Public Shared Function WriteFontName(ByVal pFontName As String) As Integer
        Try
            WriteValue(Path.Combine(oGlobal.WindowsFolder, "win.ini"), "MSUCE", "Font", pFontName)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Replaces the key's line in the section, or adds the key (and the section) when missing.
    ''' </summary>
    Private Shared Sub WriteValue(ByVal pFile As String, ByVal pSection As String, ByVal pKey As String, ByVal pValue As String)
        Dim oLines As New List(Of String)
        Dim nSection As Integer = -1
        Dim nInsert As Integer = -1

        If File.Exists(pFile) Then oLines.AddRange(File.ReadAllLines(pFile))
        For i As Integer = 0 To oLines.Count - 1
            Dim sLine As String = oLines(i).Trim
            If sLine.StartsWith("[") Then
                If nSection >= 0 Then Exit For
                If String.Compare(sLine, "[" & pSection & "]", True) = 0 Then nSection = i : nInsert = i + 1
            ElseIf nSection >= 0 Then
                If sLine.Length > 0 Then nInsert = i + 1
                If sLine.ToLower.StartsWith(pKey.ToLower & "=") Then
                    oLines(i) = pKey & "=" & pValue
                    File.WriteAllLines(pFile, oLines.ToArray)
                    Exit Sub
                End If
            End If
        Next

        If nSection < 0 Then
            oLines.Add("[" & pSection & "]")
            nInsert = oLines.Count
        End If
        oLines.Insert(nInsert, pKey & "=" & pValue)
        File.WriteAllLines(pFile, oLines.ToArray)
    End Sub

End Class
End Namespace
