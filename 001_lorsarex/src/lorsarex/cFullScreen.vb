Option Strict Off
Option Explicit On

Namespace lorsarex
''' <summary>
''' View > Full Screen: Maximize makes a form borderless and fills its screen; Restore puts back
''' the border, bounds and window state it had before.
''' </summary>
Public Class cFullScreen

    Private _IsMaximized As Boolean = False
    Private _BorderStyle As FormBorderStyle = FormBorderStyle.Sizable
    Private _WindowState As FormWindowState = FormWindowState.Normal
    Private _Bounds As Rectangle = Rectangle.Empty

    Public ReadOnly Property IsMaximized() As Boolean
        Get
            Return _IsMaximized
        End Get
    End Property

    Public Sub Maximize(ByVal pForm As Form)
        If _IsMaximized Then Exit Sub
        _BorderStyle = pForm.FormBorderStyle
        _WindowState = pForm.WindowState
        ' Bounds of a maximized form are its maximized bounds, so the normal ones are kept.
        _Bounds = IIf(pForm.WindowState = FormWindowState.Normal, pForm.Bounds, pForm.RestoreBounds)

        pForm.SuspendLayout()
        ' The state goes back to Normal first, or a form already maximized keeps its old frame.
        pForm.WindowState = FormWindowState.Normal
        pForm.FormBorderStyle = FormBorderStyle.None
        pForm.Bounds = Screen.FromControl(pForm).Bounds
        pForm.WindowState = FormWindowState.Maximized
        pForm.ResumeLayout()
        _IsMaximized = True
    End Sub

    Public Sub Restore(ByVal pForm As Form)
        If Not _IsMaximized Then Exit Sub
        pForm.SuspendLayout()
        pForm.WindowState = FormWindowState.Normal
        pForm.FormBorderStyle = _BorderStyle
        pForm.Bounds = _Bounds
        pForm.WindowState = _WindowState
        pForm.ResumeLayout()
        _IsMaximized = False
    End Sub

End Class
End Namespace
