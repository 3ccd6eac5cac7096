' Options tab control whose only load-time work is removing its border, as the font files tab also
' does.
Option Strict On
Option Explicit On
Namespace lorsarex
Public Class ctlOptionsTabGeneral
    Private Sub ctlOptionsTabGeneral_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Me.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

End Class
End Namespace
