Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace lorsarex
''' <summary>
''' Sets the space between a rich text box's border and its text, through EM_SETRECT.
''' </summary>
Module RichTextBox_Extensions

    Private Const EM_SETRECT As Integer = &HB3

    <DllImport("user32", CharSet:=CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByRef lParam As RECT) As IntPtr
    End Function

    <Extension()>
    Public Sub SetInnerMargins(ByVal pBox As RichTextBox, ByVal pLeft As Integer, ByVal pTop As Integer, ByVal pRight As Integer, ByVal pBottom As Integer)
        Dim r As Rectangle = pBox.ClientRectangle
        ' Each margin is taken off its own side of the client area; a 200 by 100 client with
        ' margins of 5 gives left 5, top 5, right 195 and bottom 95.
        Dim rc As New RECT(r.Left + pLeft, r.Top + pTop, r.Right - pRight, r.Bottom - pBottom)
        ' Reading Handle creates the control's window first if it has none yet.
        SendMessage(pBox.Handle, EM_SETRECT, IntPtr.Zero, rc)
    End Sub

End Module
End Namespace
