' Clears the user control's border when it loads, overriding any border style set earlier.
Namespace lorsarex
Public Class ctlOptionsTabSampleText

    Private Sub ctlOptionsTabSampleText_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BorderStyle = Windows.Forms.BorderStyle.None

    End Sub
End Class
End Namespace
