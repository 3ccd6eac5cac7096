' Shows purchase options: on load it sets the form font, gives both buy buttons a 10-point bold
' font, removes the label borders and puts the global price string into the captions. The buttons
' open order or information URLs from the global settings, and OK closes the form.
Imports System.Resources
Namespace lorsarex
Public Class ctlSharewarePrint
    Private Sub ctlSharewarePrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sOrigFontname As String = System.Drawing.SystemFonts.MessageBoxFont.Name
        Dim iOrigFontsize As Integer = CInt(cmdPaypal.Font.Size)

        Dim newFont As New Font(System.Drawing.SystemFonts.MessageBoxFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

        modForms.SetFormFont(Me)
        ' Assigned after modForms.SetFormFont, so this bold font is the last one set on the two
        ' buy buttons.
        cmdPaypal.Font = newFont
        cmdRegsoft.Font = newFont
        lblPara1.BorderStyle = BorderStyle.None
        lblPara2.BorderStyle = BorderStyle.None
        lblPrice.BorderStyle = BorderStyle.None
        cmdRegsoft.Text = "Buy Now" & vbCrLf & modGlobals.oGlobal.appPriceString
        cmdPaypal.Text = "Buy Now" & vbCrLf & "with PayPal " & modGlobals.oGlobal.appPriceString
        ' lblPrice's designer text acts as a format string, and its {0} placeholder receives the
        ' price. Running this a second time would leave nothing to replace.
        lblPrice.Text = String.Format(lblPrice.Text, modGlobals.oGlobal.appPriceString)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdMoreInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoreInformation.Click
        lorsarex.modUtility.LaunchURL(modGlobals.oGlobal.UrlProductInfoPage)
    End Sub

    Private Sub cmdRegsoft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegsoft.Click
        lorsarex.modUtility.LaunchURL(modGlobals.oGlobal.UrlRegsoftOrderForm)
    End Sub

    Private Sub cmdPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaypal.Click
        lorsarex.modUtility.LaunchURL(modGlobals.oGlobal.UrlPayPalOrderForm)
    End Sub
End Class
End Namespace
