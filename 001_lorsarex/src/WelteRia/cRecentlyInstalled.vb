' Keeps a list of font file names and compares them by lowercased file name only. So
' "C:\Fonts\Arial.TTF" and "arial.ttf" count as the same entry.
Namespace WelteRia
Public Class cRecentlyInstalled
    Dim _aList As New ArrayList

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns the new entry's index, or -1 when the name is already in the list. A Nothing
    ''' argument throws at ToLower.
    ''' </summary>
    Public Function Add(ByVal pFontFileName As String) As Integer
        Dim ret As Integer = -1
        pFontFileName = pFontFileName.ToLower
        pFontFileName = IO.Path.GetFileName(pFontFileName)
        If _aList.IndexOf(pFontFileName) = -1 Then
            _aList.Add(pFontFileName)
            ret = _aList.IndexOf(pFontFileName)
        End If
        Return ret
    End Function

    Public Sub Clear()
        _aList.Clear()
    End Sub

    Public Function IndexOf(ByVal pFontFileName As String) As Integer
        Dim ret As Integer = -1
        pFontFileName = pFontFileName.ToLower
        pFontFileName = IO.Path.GetFileName(pFontFileName)
        ret = _aList.IndexOf(pFontFileName)
        Return ret
    End Function

    ''' <summary>
    ''' Uses the same normalising as Add, so a lookup matches whatever the directory or letter case.
    ''' </summary>
    Public Function IsRecent(ByVal pFontFileName As String) As Boolean
        Dim ret As Integer = -1
        pFontFileName = pFontFileName.ToLower
        pFontFileName = IO.Path.GetFileName(pFontFileName)
        ret = _aList.IndexOf(pFontFileName)
        Return ret > -1
    End Function
#End Region

End Class
End Namespace
