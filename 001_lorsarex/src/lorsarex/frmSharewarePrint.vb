' Builds the purchase dialog. On load it sets the fonts, puts the price from oGlobal into the
' button and label text, and draws the header icon and the button icons. Paint draws the button
' area. The two buy buttons and the link each open a URL taken from oGlobal, and OK closes the
' dialog.
Namespace lorsarex
Public Class frmSharewarePrint

  Private Sub ctlSharewarePrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim sFontName As String = SystemFonts.MessageBoxFont.Name
    Dim nFontSize As Integer = CInt(cmdPaypal.Font.Size)
    Dim oAppIconC As Image = Nothing
    Dim oAppIconA As Image = Nothing
    Dim oAppIconD As Image = Nothing
    Dim oAppIconB As Image = Nothing

    SetFormFont(Me)

    ' give it a bit more shape
    Try
      ' The bold fonts are built from Me.Font after SetFormFont has run, so they follow the form's
      ' font; if this fails, the buttons keep the fonts they already had.
      cmdPaypal.Font = New Font(Me.Font, FontStyle.Bold)
      cmdRegsoft.Font = New Font(Me.Font, FontStyle.Bold)
    Catch ex As Exception

    End Try
    lblPara1.BorderStyle = BorderStyle.None

    Me.cmdRegsoft.Text = "Buy Now - " & oGlobal.appPriceString
    Me.cmdPaypal.Text = "Buy Now - " & oGlobal.appPriceString
    ' The label's designer text is used as a format string, so its {0} placeholder receives the
    ' price.
    Me.lblPara1.Text = String.Format(Me.lblPara1.Text, oGlobal.appPriceString)
    DrawIconToPictureBox(Me.ctlDialogHeader.picIcon, _
                         cIcons.eIcon.App, cIcons.eSize.s48)
    Me.ctlDialogHeader.mSetText("Enjoy using Printer’s Apprentice?", "Help with future development. Consider supporting Printer’s Apprentice today!")


    ' Each button is given the same picture in a small and a large size, and both go to
    ' DrawScaledImage together.
    oAppIconA = cIcons.GetIcon(cIcons.eIcon.PayPal, eIconStyle.Undefined, cIcons.eSize.s32)
    oAppIconB = cIcons.GetIcon(cIcons.eIcon.PayPal, eIconStyle.Undefined, cIcons.eSize.s256)
    DrawScaledImage(oAppIconA, oAppIconB, Me.cmdPaypal)

    oAppIconA = My.Resources.credit32
    oAppIconB = My.Resources.credit
    DrawScaledImage(oAppIconA, oAppIconB, Me.cmdRegsoft)

  End Sub

  Private Sub ctlSharewarePrint_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    ' Runs on every repaint, so the dialog's button area around cmdOK is redrawn each time.
    PaintDialogButtonArea(e, Me, cmdOK)
  End Sub

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.Close()
  End Sub

  Private Sub cmdRegsoft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegsoft.Click
    LaunchURL(oGlobal.UrlRegsoftOrderForm)
  End Sub

  Private Sub cmdPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaypal.Click
    LaunchURL(oGlobal.UrlPayPalOrderForm)
  End Sub

  Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
    LaunchURL(oGlobal.UrlProductInfoPage)
  End Sub
End Class
End Namespace
