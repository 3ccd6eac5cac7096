' Bundles one font-enumeration progress step into an object: event name, counter, total count, and
' optionally a face name, font family and list index.
Namespace lorsarex
Public Class cEnumFontProgressParameters

    Public sEventToRaise As String = ""
    Public nCounterIndex As Integer = 0
    Public nFontCount As Integer = 0
    Public sFaceName As String = ""
    Public oFontFamily As cFontFamily = Nothing
    Public nListIndex As Integer = -1

    ''' <summary>
    ''' Omitted optional arguments take the same defaults as the field initializers, so only the
    ''' first three must be given.
    ''' </summary>
    Public Sub New(ByVal pEventToRaise As String, ByVal pCounterIndex As Integer, _
                   ByVal pFontCount As Integer, Optional ByVal pFaceName As String = "", Optional ByVal pFontFamily As cFontFamily = Nothing, _
                   Optional ByVal pListIndex As Integer = -1)

        sEventToRaise = pEventToRaise
        nCounterIndex = pCounterIndex
        nFontCount = pFontCount
        sFaceName = pFaceName
        oFontFamily = pFontFamily
        nListIndex = pListIndex
    End Sub

End Class
End Namespace
