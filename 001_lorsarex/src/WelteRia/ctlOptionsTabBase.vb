Namespace lorsarex
''' <summary>
''' Options tab frame; the caption panel and label are public.
''' </summary>
Public Class ctlOptionsTabBase

    Private Sub ctlOptionsTabBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
