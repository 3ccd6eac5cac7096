' Removes the control's border each time it loads.
Namespace WelteRia
Partial Public Class ctlOptionsTabSampleText

    Private Sub ctlOptionsTabSampleText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Overrides any border style set before Load fires.
        Me.BorderStyle = BorderStyle.None
    End Sub
End Class
End Namespace
