' Removes the control's border when it loads, and makes each of the two paragraph text boxes
' redraw whenever the mouse enters or leaves it.
Namespace WelteRia
Public Class ctlOptionsTabSampleParagraphs

    Private Sub ctlOptionsTabSampleParagraphs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs once, when the control first loads, replacing any border style set before then.
        Me.BorderStyle = Windows.Forms.BorderStyle.None

    End Sub

    Private Sub txtParagraph1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParagraph1.MouseEnter

        ' Invalidate only marks the box for redrawing and returns at once; the repaint itself
        ' happens later, during the box's next paint pass.
        txtParagraph1.Invalidate()

    End Sub

    Private Sub txtParagraph1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParagraph1.MouseLeave

        txtParagraph1.Invalidate()

    End Sub

    Private Sub txtParagraph2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParagraph2.MouseEnter

        txtParagraph2.Invalidate()

    End Sub

    Private Sub txtParagraph2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParagraph2.MouseLeave

        txtParagraph2.Invalidate()

    End Sub

End Class 'ctlOptionsTabSampleParagraphs
End Namespace
