' Shows a dialog announcing a newer version described by a svcBRALEREL.cVersion, centered over a
' host frmMain. Both values must be set before Load runs, through the two-argument constructor or
' the pHostForm and pNewVersion properties, because Load uses them to position the form and to
' fill the labels and the changes text. The buttons either close the dialog or open a URL, taken
' from the version for a download or from oGlobal for the download page.
Namespace lorsarex
Public Class frmNewVersion
    Private _HostForm As frmMain
    Private _NewVersion As svcBRALEREL.cVersion


    Public Property pHostForm() As frmMain
        Get
            Return Me._HostForm
        End Get
        Set(ByVal Value As frmMain)
            Me._HostForm = Value
        End Set
    End Property


    Public Property pNewVersion() As svcBRALEREL.cVersion
        Get
            Return Me._NewVersion
        End Get
        Set(ByVal Value As svcBRALEREL.cVersion)
            Me._NewVersion = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Call SetFormFont(Me)
    End Sub


    Public Sub New(ByVal pHostform As frmMain, ByVal pNewVersion As svcBRALEREL.cVersion)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _HostForm = pHostform
        _NewVersion = pNewVersion

        Call SetFormFont(Me)
    End Sub


    Private Sub frmNewVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim VersionStatement As String
        Dim VersionNumber As String = ""
        Dim AppIcon As Image = Nothing

        Call DrawIconToPictureBox(Me.ctlDialogHeader.picIcon, cIcons.eIcon.App, cIcons.eSize.s48)
        Call Me.ctlDialogHeader.mSetText("Printer’s Apprentice", "There is a new version available!")

        Call CenterFormToParent(Me._HostForm, Me)


        ' The version string always gets ".1" appended, so "2.5" is shown as "2.5.1".
        VersionNumber = (Me._NewVersion.VersionString & ".1")

        VersionStatement = "{0} released on {1}"
        ' The compile date uses the current culture's short date format.
        VersionStatement = String.Format(VersionStatement, VersionNumber, Me._NewVersion.Compile.ToShortDateString)
        lblAvailableVersion.Text = VersionStatement


        lblCurrentVersion.Text = oGlobal.appVersionString


        VersionStatement = _NewVersion.ChangesText
        ' ChangesText may contain HTML line breaks; each of the three forms becomes a CRLF so the
        ' text box shows separate lines.
        VersionStatement = VersionStatement.Replace("<br>", ControlChars.CrLf)
        VersionStatement = VersionStatement.Replace("<br />", ControlChars.CrLf)
        VersionStatement = VersionStatement.Replace("<br/>", ControlChars.CrLf)
        ' Space runs are removed longest first, and single spaces are kept. Seven spaces lose five
        ' and then two, leaving none, while six spaces lose five and leave one.
        VersionStatement = VersionStatement.Replace(Space(5), "")
        VersionStatement = VersionStatement.Replace(Space(4), "")
        VersionStatement = VersionStatement.Replace(Space(3), "")
        VersionStatement = VersionStatement.Replace(Space(2), "")
        txtChanges.Text = VersionStatement

    End Sub


    Private Sub frmNewVersion_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim pRect As New Rectangle(0, (Me.ClientRectangle.Bottom - 44), Me.Width, (Me.ClientRectangle.Bottom - 44))
        ControlPaint.DrawBorder3D(e.Graphics, pRect, Border3DStyle.Etched, Border3DSide.Top)
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


    Private Sub lnkChanges_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Call LaunchURL(oGlobal.UrlCompanyDownloadPage)
    End Sub


    Private Sub cmdHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHomePage.Click
        Call LaunchURL(oGlobal.UrlCompanyDownloadPage)
    End Sub


    Private Sub cmdDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDownload.Click
        Call LaunchURL(_NewVersion.DownloadURL)
    End Sub

End Class
End Namespace
