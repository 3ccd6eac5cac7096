' Pairs a result code for a font operation with a readable message; assigning the code rewrites
' the message to that code's fixed text.
Namespace lorsarex
Public Class FontManagerResult

    Private _ResultCode As fmResultCode = fmResultCode.Success
    Private _ResultMessage As String = "OK"

    Public Property ResultCode As fmResultCode
        Get
            Return _ResultCode
        End Get
        Set(value As fmResultCode)
            ' The message is replaced on every assignment, so custom text must be set through
            ' ResultMessage after ResultCode; the reverse order loses it.
            _ResultCode = value
            Select Case value
                Case fmResultCode.NoAction
                    _ResultMessage = "No action taken"
                Case fmResultCode.Success
                    _ResultMessage = "OK"
                Case fmResultCode.FontAlreadyInstalled
                    _ResultMessage = "Font already installed."
                Case fmResultCode.FontNotInstalled
                    _ResultMessage = "Font not installed."
                Case fmResultCode.ApiAddFontResourceError
                    _ResultMessage = "Win32 API AddFontResource() error."
                Case fmResultCode.ApiRemoveFontResourceError
                    _ResultMessage = "Win32 API RemoveFontResource() error."
                Case fmResultCode.ApiRegistryError
                    _ResultMessage = "Win32 API Registry error."
                Case fmResultCode.UnknownError
                    _ResultMessage = "Unknown error."
                ' A code outside the listed cases, such as an integer cast to the enum, clears the
                ' message instead of keeping the old text.
                Case Else
                    _ResultMessage = ""
            End Select
        End Set
    End Property
    Public Property ResultMessage As String
        Get
            Return _ResultMessage
        End Get
        Set(value As String)
            _ResultMessage = value
        End Set
    End Property

End Class
End Namespace
