' Bundles one font-folder progress step into an object, holding the same six fields as
' cEnumFontProgressParameters, each copied from its constructor argument.
Namespace lorsarex
Public Class cFontFolderProgressParameters

    Public sEventToRaise As String = ""
    Public nCounterIndex As Integer = 0
    Public nFontCount As Integer = 0
    Public sFaceName As String = ""
    Public oFontFamily As cFontFamily = Nothing
    Public nListIndex As Integer = -1

    ''' <summary>
    ''' Every argument is required here, so callers must pass a face name, family and list index on
    ''' each call.
    ''' </summary>
    Public Sub New(ByVal pEventToRaise As String, ByVal pCounterIndex As Integer, _
                   ByVal pFontCount As Integer, ByVal pFaceName As String, ByVal pFontFamily As cFontFamily, _
                   ByVal pListIndex As Integer)

        sEventToRaise = pEventToRaise
        nCounterIndex = pCounterIndex
        nFontCount = pFontCount
        sFaceName = pFaceName
        oFontFamily = pFontFamily
        nListIndex = pListIndex
    End Sub

End Class
End Namespace
