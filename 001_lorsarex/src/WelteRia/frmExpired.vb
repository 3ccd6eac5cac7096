' Shows a notice form that takes its font from the user interface font setting, removes the border
' from lblPara2 and labels lblVersion with the application version. OK closes the form, and the
' two link labels each open an address read from oGlobal when clicked.
Namespace WelteRia
Public Class frmExpired

    Private Sub frmExpired_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modGeneric.SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))
        lblPara2.BorderStyle = BorderStyle.None
        lblVersion.Text = "Version " & oGlobal.appVersion

    End Sub
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
    Private Sub lnkWeb_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWeb.LinkClicked
        Dim sWeb As String = oGlobal.UrlCompanyHomePage
        ' An empty address skips Process.Start, so a blank setting makes the link do nothing
        ' rather than try to launch an empty target.
        If sWeb.Length > 0 Then
            System.Diagnostics.Process.Start(sWeb)
        End If
    End Sub
    Private Sub lnkBlog_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBlog.LinkClicked
        Dim sWeb As String = oGlobal.UrlCompanyBlog
        If sWeb.Length > 0 Then
            System.Diagnostics.Process.Start(sWeb)
        End If
    End Sub
End Class
End Namespace
