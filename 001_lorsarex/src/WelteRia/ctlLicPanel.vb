' Draws a cornsilk panel with a dotted red outline and turns two phrases in lnkOrder's text into
' links. Load tags each link with a description, and the click handler branches on that tag to
' open a URL from oGlobal through modUtility.LaunchURL.
Imports System.ComponentModel
Imports System.Resources

Imports PSTaskDialog

Namespace WelteRia
Public Class ctlLicPanel


#Region "ctlLicPanel"

#Region " Windows Form Designer generated code "

    Private Sub ctlLicPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BorderStyle = BorderStyle.None
        ' IndexOf is case-sensitive, so the capitalised and lower-case phrases mark different
        ' spans of the same label text.
        Dim link As New LinkLabel.Link(lnkOrder.Text.IndexOf("Click here"), "Click here".Length)
        link.Description = "orderform"
        lnkOrder.Links.Add(link)
        Dim link2 As New LinkLabel.Link(lnkOrder.Text.IndexOf("click here"), "click here".Length)
        link2.Description = "paypal"
        lnkOrder.Links.Add(link2)
    End Sub
#End Region

    Private Sub ctlLicPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics = e.Graphics
        Dim p As New Pen(Color.Red)
        p.DashStyle = Drawing2D.DashStyle.Dot
        ' One pixel is trimmed because DrawRectangle covers width plus one pixels, which would
        ' push the right and bottom edges outside the control.
        Dim r As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        g.FillRectangle(Brushes.Cornsilk, r)
        g.DrawRectangle(p, r)
        p.Dispose()
        p = Nothing
    End Sub

    Private Sub lnkOrder_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOrder.LinkClicked
        Dim link As String = e.Link.Description
        ' Tags are compared lower-cased, and a tag matching neither case opens nothing.
        Select Case link.ToLower
            Case "orderform".ToLower
                modUtility.LaunchURL(oGlobal.UrlRegsoftOrderForm)
            Case "paypal".ToLower
                modUtility.LaunchURL(oGlobal.UrlPayPalOrderForm)
        End Select
    End Sub
#End Region
End Class
End Namespace
