Namespace lorsarex
Public Class frmExpired

    Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the controls it may restyle already exist.
        SetFormFont(Me)
    End Sub

    Private Sub frmExpired_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim sTitle As String = ""
        Dim sSubTitle As String = ""

        lblPara2.BorderStyle = BorderStyle.None
        ' Keeps equal side margins: a client width of 479 and Left of 31 give a width of 417.
        lblPara2.Width = (Me.ClientRectangle.Width - (lblPara2.Left * 2))

        sTitle = "Printer's Apprentice"
        ' The subtitle follows the global app version: a version of 5.0 shows "Version 5.0".
        sSubTitle = ("Version " & oGlobal.appVersion)

        ' The header gets the 48-pixel yellow alert icon in its picture box before its text is
        ' set.
        DrawIconToPictureBox(ctlDialogHeader.picIcon, cIcons.eIcon.AlertYellow, cIcons.eSize.s48)

        ctlDialogHeader.mSetText(sTitle, sSubTitle)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub lnkWeb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWeb.LinkClicked
        Dim softwareurl As String = oGlobal.UrlCompanyHomePage
        ' An empty address does nothing; the link's own text is never opened.
        If softwareurl.Length > 0 Then
            LaunchURL(softwareurl)
        End If
    End Sub


    Private Sub frmExpired_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim r As Rectangle

        ' The top edge sits 44 pixels above the client bottom, so a bottom of 300 gives y = 256.
        ' Only that top side is drawn, so the rectangle's large height never shows.
        r = New Rectangle(0, (Me.ClientRectangle.Bottom - 44), _
            Me.Width, (Me.ClientRectangle.Bottom - 44))

        ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.Etched, Border3DSide.Top)

    End Sub

End Class
End Namespace
