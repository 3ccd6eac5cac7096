' Wraps an inner keyboard control and forwards font changes to it. Setting pApiFont stores the
' value and hands it to ctlKeyboard, and mRefreshFontDisplay delegates the redraw there, so
' callers set the font before refreshing.
Imports System.Windows.Forms
Namespace WelteRia
Partial Public Class ctlTabKeyboard

    Private moEnumLogFont As ENUMLOGFONT
    Public Property pTitleBarText() As String
        Get
            Return pcFontTitleBar.Text
        End Get
        Set(ByVal value As String)
            pcFontTitleBar.Text = value
        End Set
    End Property
    Private _FontFamily As cFontFamily
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            moEnumLogFont = value
            ' The same value is kept here for the getter and pushed down to the inner control.
            ctlKeyboard.pApiFont = value
        End Set
    End Property
    Public Event eControlLoading(ByVal pMessage As String)
    Private Sub ctlTabKeyboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Let's tell the world we have entered the load routine
        RaiseEvent eControlLoading("Loading Keyboard interface")
    End Sub

    Public Sub mRefreshFontDisplay()
        ctlKeyboard.mRefreshFontDisplay()
    End Sub
End Class
End Namespace
