Imports TP = lorsarex.ThemeProperties

Namespace lorsarex
''' <summary>
''' Each entry box needs both the Enter and Leave handlers; without either, the border keeps its
''' previous hover look until some other repaint.
''' </summary>
Public Class ctlOptionsTabSampleParagraphs

    ''' <summary>
    ''' Load runs after construction, so this replaces any border style set earlier.
    ''' </summary>
    Private Sub ctlOptionsTabSampleParagraphs_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Set default border style
        BorderStyle = BorderStyle.None

    End Sub

#Region "Mouse and Keyboard"

    ''' <summary>
    ''' Invalidate only queues a repaint; the border itself is not drawn in this class.
    ''' </summary>
    Private Sub txtParagraph1_MouseEnter(sender As Object, e As EventArgs) Handles txtParagraph1.MouseEnter

        ' Mouse entered in text box - invalidate it so it is redrawn with new border style
        txtParagraph1.Invalidate()

    End Sub
    Private Sub txtParagraph1_MouseLeave(sender As Object, e As EventArgs) Handles txtParagraph1.MouseLeave

        ' Mouse left text box - invalidate it so it is redrawn with new border style
        txtParagraph1.Invalidate()

    End Sub

    Private Sub txtParagraph2_MouseEnter(sender As Object, e As EventArgs) Handles txtParagraph2.MouseEnter

        ' Mouse entered in text box - invalidate it so it is redrawn with new border style
        txtParagraph2.Invalidate()

    End Sub
    Private Sub txtParagraph2_MouseLeave(sender As Object, e As EventArgs) Handles txtParagraph2.MouseLeave

        ' Mouse left text box - invalidate it so it is redrawn with new border style
        txtParagraph2.Invalidate()

    End Sub

#End Region


End Class
End Namespace
