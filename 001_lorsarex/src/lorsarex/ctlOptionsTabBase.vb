Namespace lorsarex
''' <summary>
''' Options tab frame; the caption panel and label are public.
''' </summary>
Public Class ctlOptionsTabBase

    ''' <summary>
    ''' Load comes once, before the page is first shown. Mono raises it again each time a BorderStyle
    ''' change recreates the page's window (the page's own Load, frmOptions' pnlOptions), which
    ''' would fill the pages' lists again each time.
    ''' </summary>
    Private bLoaded As Boolean
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If Not bLoaded Then bLoaded = True : MyBase.OnLoad(e)
    End Sub

    Private Sub ctlOptionsTabBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
