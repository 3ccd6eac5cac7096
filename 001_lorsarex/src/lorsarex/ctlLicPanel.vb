' Shows an evaluation notice inside the host form and gives two ways out, order links and a close
' button. Outside the development environment, Load strips the border, fills the title and link
' text, and adds a 32 px alert icon. The text is either a default message with "credit card" and
' "PayPal" turned into links, or the active promotion's title, colour and message. Paint draws a
' light yellow box with a dark outline, and ResizeMe keeps the link label tall enough for its
' wrapped text. Close opens the shareware dialog and then refreshes the host form's license
' display if the program has become registered.
Imports System.ComponentModel

Namespace lorsarex

Public Class ctlLicPanel


    Private _DPI As Integer = 96

    Public Sub New()
      
        ' This call is required by the designer.
        InitializeComponent()
        Me.DoubleBuffered = True
        ' Add any initialization after the InitializeComponent() call.
        Try
            Dim f As Form = Me.FindForm
            Call SetControlFont(Me)
            Call SetControlFont(lnkOrder)
            Call SetControlFont(lblTitle)
        Catch ex As Exception
            ' do not care
        End Try
    End Sub

    ' Mono rebuilds a window whose BorderStyle changes once it exists and leaves the old copy on
    ' screen, so the border that Load drops is dropped before the window is made.
    Protected Overrides Sub CreateHandle()
        If Not IsDevEnv() Then Me.BorderStyle = BorderStyle.None
        MyBase.CreateHandle()
    End Sub

    Private Sub ctlLicPanel_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim link As LinkLabel.Link
        Dim link2 As LinkLabel.Link

        Dim sTitle As String = "This software is for evaluation use only!"
        Dim sText As String = ""

        Dim iconStyle As eIconStyle = GetIconStyle()

        ' Are we running in the dev. environment? If so, dont bother
        ' with displayiung this control or the watermark
        If IsDevEnv() Then
            Exit Sub
        End If


        Me.BorderStyle = BorderStyle.None
        _DPI = GetDpiY(Me)
        lnkOrder.Links.Clear()

        ' reposition close button
        cmdClose.Top = 2
        ' Keeps the button 4 px from the right edge, e.g. panel 400 and button 20 gives Left 376;
        ' the anchor holds that gap as the panel resizes.
        cmdClose.Left = Me.Width - (cmdClose.Width + 4)
        cmdClose.Anchor = AnchorStyles.Right Or AnchorStyles.Top

        cmdClose.FlatAppearance.MouseDownBackColor = Color.LightYellow
        cmdClose.FlatAppearance.MouseOverBackColor = Color.LightYellow

        ' A promotion replaces both the title and the body, so the default links are only built
        ' when there is none.
        If oGlobal.ActivePromotion Is Nothing Then
            sText = "If you enjoy using this software, please purchase a licensed copy online with your credit card or PayPal. "
            sText &= "License keys are delivered immediately by email and remove splash screens, watermarks and messages like this one!"
            lblTitle.Text = sTitle
            lnkOrder.Text = sText

            Try
                ' Each link starts where its phrase is found and spans the phrase's length.
                ' LinkData carries the URL that lnkOrder_LinkClicked opens. Any exception while
                ' adding links is swallowed, so the text still shows.
                link = New LinkLabel.Link(lnkOrder.Text.IndexOf("credit card"), "credit card".Length)
                link.Description = "orderform"
                link.LinkData = oGlobal.UrlRegsoftOrderForm
                lnkOrder.Links.Add(link)

                link2 = New LinkLabel.Link(lnkOrder.Text.IndexOf("PayPal"), "PayPal".Length)
                link2.Description = "paypal"
                link2.LinkData = oGlobal.UrlPayPalOrderForm
                lnkOrder.Links.Add(link2)
            Catch ex As Exception

            End Try
        Else

            lblTitle.Text = oGlobal.ActivePromotion.AppPanelTitle
            lblTitle.ForeColor = ColorTranslator.FromHtml(oGlobal.ActivePromotion.AppPanelTitleColor)

            ' Links set up from the promotion must carry a String URL in LinkData, since the click
            ' handler opens whatever LinkData holds.
            Call bralerel.html.html.HtmlToLinkLabel(oGlobal.ActivePromotion.AppPanelMessage, lnkOrder)

        End If

        Dim sm As Image = cIcons.GetIcon(cIcons.eIcon.AlertBlue, iconStyle, cIcons.eSize.s32)
        Dim lg As Image = cIcons.GetIcon(cIcons.eIcon.AlertBlue, iconStyle, cIcons.eSize.s256)
        Call DrawScaledIcon(sm, lg, PictureBox1, 32)


    End Sub

    Private Sub ctlLicPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            .Clear(SystemColors.Control)
            Dim p1 As New Pen(SystemColors.ControlDark)
            Dim b As New SolidBrush(Color.LightYellow)
            ' The rectangle is 3 px smaller than the panel, so the outline, which DrawRectangle
            ' draws one pixel past the width, stays inside. A 200 px wide panel gets its right
            ' edge at x 197, and Clear leaves the strip beyond in the Control colour.
            Dim crect As New Rectangle(0, 0, Me.Width - 3, Me.Height - 3)
            .FillRectangle(b, crect)
            .DrawRectangle(p1, crect)
            p1.Dispose()
            p1 = Nothing
        End With
    End Sub


    Private Sub lnkOrder_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOrder.LinkClicked
        Dim s As String = e.Link.Description
        Dim sTarget As String

        sTarget = CType(e.Link.LinkData, String)
        LaunchURL(sTarget)

    End Sub

    Private Sub lnkOrder_Resize(sender As Object, e As EventArgs) Handles lnkOrder.Resize
        Call ResizeMe()
    End Sub

    Private Sub ctlLicPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Paint draws at the current size, so the whole panel is invalidated to redraw the box and
        ' outline at the new size.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Measures the text wrapped at the label's current width, with a 5000 px height as an
    ''' effectively open limit. It then sets the label's height to fit, rounding the fractional
    ''' height on assignment. It runs on both text change and label resize.
    ''' </summary>
    Private Sub ResizeMe()

        Dim h As Integer = lnkOrder.Height
        Dim s As String = lnkOrder.Text
        Dim f As Font = lnkOrder.Font
        Dim sz As SizeF
        Dim mySizeF As New SizeF(lnkOrder.Width, 5000)
        Dim g As Graphics = Graphics.FromHwnd(lnkOrder.Handle)
        sz = g.MeasureString(s, f, mySizeF)
        g.Dispose()
        lnkOrder.Height = sz.Height
    End Sub
    Private Sub lnkOrder_TextChanged(sender As Object, e As EventArgs) Handles lnkOrder.TextChanged
        Call ResizeMe()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As System.EventArgs) Handles cmdClose.Click

        ' The panel must sit on a frmMain, since its SetLicenseCosmetics is called after the
        ' dialog.
        Dim oForm As frmMain = CType(Me.FindForm, frmMain)
        Dim fDialog As New frmShareware(frmShareware.LicenseDisplayMode.InApplication)
        fDialog.ShowDialog()
        ' Cosmetics are only refreshed when the dialog left the program registered; otherwise the
        ' panel stays as is.
        If oGlobal.IsRegistered Then
            Call oForm.SetLicenseCosmetics()
        End If
        fDialog = Nothing


    End Sub

End Class
End Namespace
