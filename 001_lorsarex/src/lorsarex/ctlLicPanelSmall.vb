' Shows a compact evaluation notice with two order links. Load drops the border, marks the phrases
' "Order Form" and "PayPal" in the designer text as links tagged by Description, and sets a 16 px
' alert icon. A click picks the URL from that tag, and Paint draws the yellow box with an outline.
Namespace lorsarex

Public Class ctlLicPanelSmall


    Private Sub ctlLicPanel_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.BorderStyle = BorderStyle.None
        lnkOrder.Links.Clear()

        ' Link positions come from finding the phrases in the label's text, so edits to that text
        ' must keep both phrases.
        Dim link As New LinkLabel.Link(lnkOrder.Text.IndexOf("Order Form"), "Order Form".Length)
        link.Description = "orderform"
        lnkOrder.Links.Add(link)


        Dim link2 As New LinkLabel.Link(lnkOrder.Text.IndexOf("PayPal"), "PayPal".Length)
        link2.Description = "paypal"
        lnkOrder.Links.Add(link2)

        PictureBox1.Image = cIcons.GetIcon(cIcons.eIcon.AlertYellow, eIconStyle.Undefined, cIcons.eSize.s16)

    End Sub

    Private Sub ctlLicPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            Dim p1 As New Pen(SystemColors.ControlDark)
            Dim b As New SolidBrush(Color.LightYellow)
            ' The outline is 1 px smaller than the panel so its right and bottom lines land on the
            ' last column and row, e.g. x 149 for a 150 px width.
            Dim crect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
            .FillRectangle(b, crect)
            .DrawRectangle(p1, crect)
            p1.Dispose()
            p1 = Nothing
        End With
    End Sub

    Private Sub lnkOrder_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOrder.LinkClicked
        Dim s As String = e.Link.Description

        ' Both sides are lowercased, so case is ignored; a Description matching neither tag opens
        ' nothing.
        Select Case s.ToLower
            Case "orderform".ToLower
                Call modUtility.LaunchURL(oGlobal.UrlRegsoftOrderForm)
            Case "paypal".ToLower
                Call modUtility.LaunchURL(oGlobal.UrlPayPalOrderForm)
        End Select

    End Sub


    Private Sub ctlLicPanelSmall_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub
End Class
End Namespace
