' Keeps a list of font file names, each reduced to its lowercase file name without a directory, so
' lookups ignore case and path. Add, IndexOf and IsRecent all normalize the same way before they
' consult the shared list.
#Region "Namespace Wrapper"
Namespace lorsarex
#End Region

Public Class cRecentlyInstalled
  Private _aList As New ArrayList

  Public Function Add(ByVal pFontFileName As String) As Integer
    ' Stays -1 when the name is already listed, so a duplicate is never stored; for example,
    ' Add("C:\Fonts\Arial.TTF") stores "arial.ttf" and a later Add("arial.ttf") returns -1.
    Dim nToIndex As Integer = -1
    pFontFileName = pFontFileName.ToLower
    pFontFileName = System.IO.Path.GetFileName(pFontFileName)
    If _aList.IndexOf(pFontFileName) = -1 Then
      _aList.Add(pFontFileName)
      nToIndex = _aList.IndexOf(pFontFileName)
    End If
    Return nToIndex
  End Function

  Public Sub Clear()
    _aList.Clear()
  End Sub

  Public Function IndexOf(ByVal pFontFileName As String) As Integer
    pFontFileName = pFontFileName.ToLower
    pFontFileName = System.IO.Path.GetFileName(pFontFileName)
    Return _aList.IndexOf(pFontFileName)
  End Function

  Public Function IsRecent(ByVal pFontFileName As String) As Boolean
    pFontFileName = pFontFileName.ToLower
    pFontFileName = System.IO.Path.GetFileName(pFontFileName)
    Return _aList.IndexOf(pFontFileName) > -1
  End Function

End Class

#Region "Namespace Wrapper"
End Namespace
#End Region
