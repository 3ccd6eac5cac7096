' Collects a user name and license key, checks them with the global registration object, and on
' success stores both and marks the application registered. The OK handler shows a message box for
' each outcome; a missing or wrong entry resets DialogResult so the dialog stays open for another
' try. Only a valid key closes the form from OK. Callers read CodeIsValid afterwards to learn
' whether the last check passed.
Namespace lorsarex
Public Class frmEnterCode
    Private _CodeIsValid As Boolean = False

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        modForms.SetFormFont(Me)
    End Sub

    Private Sub frmEnterCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Get the current Icon Style
        Dim iStyle As eIconStyle = modMenu.GetIconStyle
        'Assign the icon
        modMenu.DrawIconToPictureBox(imgIcon, cIcons.eIcon.Keys, cIcons.eSize.s48)

        ' The link spans the whole label text, so a click anywhere on it raises LinkClicked.
        Dim lLink As New LinkLabel.Link(0, lnkForgot.Text.Length)
        lLink.Description = "Help me with my license key!"
        lnkForgot.Links.Add(lLink)

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
    End Sub

    Private Sub frmEnterCode_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintDialogButtonArea(e, Me, cmdOK)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim UserName As String = txtUserName.Text.Trim
        Dim Code As String = ""
        Dim Msg As String = "Please enter your User Name and License Key."

        ' True only when the key box holds non-blank text; despite the name it means the key is
        ' present.
        Dim BlanksOK As Boolean = (txtCode1.Text.Trim.Length > 0)

        If UserName.Length = 0 Or BlanksOK = False Then
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, _
                                              "Invalid License Key", _
                                              Msg, _
                                              "", _
                                              "", _
                                              "", _
                                              TaskDialog.eTaskDialogButtons.OK)
            ' Resetting DialogResult to None keeps a modal dialog from closing, so the user can
            ' correct the entry.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        Code = txtCode1.Text.Trim

        ' Kept in the field so CodeIsValid reports the latest attempt; each click overwrites it.
        _CodeIsValid = modGlobals.oGlobal.Registration.CheckCode(UserName, Code)
        If _CodeIsValid Then
            ' The name and key are stored, and registration flagged, only after CheckCode accepts
            ' them.
            modGlobals.oGlobal.Registration.UserName = UserName
            modGlobals.oGlobal.Registration.LicenseKey = Code
            modGlobals.oGlobal.IsRegistered = True
            Msg = "Thank you for your support." & vbCrLf & vbCrLf & "This software is now licensed to " & UserName & "."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "Your software is now licensed!", Msg, "", "", "", TaskDialog.eTaskDialogButtons.OK)
            Me.Close()
        Else
            Msg = "The license key is incorrect." & vbCrLf & vbCrLf
            Msg &= "Please make sure you entered the key EXACTLY as it appears in your registration email or invoice."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, _
                                              "Incorrect License Key", _
                                              Msg)
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub lnkForgot_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkForgot.LinkClicked
        LaunchURL(oGlobal.UrlRecoverLicenseKey)
    End Sub

    ''' <summary>
    ''' False until a key passes the check in the OK handler; reflects the most recent attempt.
    ''' </summary>
    Public ReadOnly Property CodeIsValid() As Boolean
        Get
            Return _CodeIsValid
        End Get
    End Property
End Class
End Namespace
