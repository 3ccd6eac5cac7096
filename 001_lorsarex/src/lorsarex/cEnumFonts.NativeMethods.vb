' Declares the user32 and gdi32 calls that the font enumerator uses to get device contexts and to
' run EnumFontFamiliesEx with a managed callback.
Namespace lorsarex
Partial Public Class cEnumFonts
    Inherits System.Object

    Private Declare Function GetWindowDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function GetDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr

    Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Integer
    Public Declare Function DeleteDC Lib "gdi32" (ByVal hdc As Integer) As Boolean
    ''' <summary>
    ''' The same delegate type serves the counting, main and variation callbacks in cEnumFonts.
    ''' </summary>
    Public Declare Function EnumFontFamiliesEx Lib "gdi32.dll" Alias "EnumFontFamiliesExA" (ByVal hDC As IntPtr, ByRef lpLogFont As LOGFONT, ByVal lpEnumFontFamProc As EnumFontFamiliesExCallbackDelegate, ByVal LParam As Integer, ByVal dw As Integer) As Integer

End Class
End Namespace
