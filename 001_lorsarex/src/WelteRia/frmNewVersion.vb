' Shows a dialog announcing a newer release, built from a version record passed to the constructor
' together with the host form. On Load it centres itself on the host, fills the labels with the
' new version, its release date and the running version, and shows the change notes. The buttons
' then open either the global download page or the new version's own download URL. Load reads both
' fields, so the dialog has to be created through the two-argument constructor.
Namespace WelteRia
Public Class frmNewVersion

    Private _HostForm As frmMain
    Private _NewVersion As svcBRALEREL.cVersion


    Public Property pHostForm() As frmMain
        Get
            Return _HostForm
        End Get
        Set(ByVal value As frmMain)
            _HostForm = value
        End Set
    End Property

    Public Property pNewVersion() As svcBRALEREL.cVersion
        Get
            Return _NewVersion
        End Get
        Set(ByVal value As svcBRALEREL.cVersion)
            _NewVersion = value
        End Set
    End Property


    Public Sub New(ByVal pHostform As frmMain, ByVal pNewVersion As svcBRALEREL.cVersion)
        MyBase.New()
        InitializeComponent()
        _HostForm = pHostform
        _NewVersion = pNewVersion
    End Sub

    Private Sub frmNewVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modUtility.CenterFormToParent(Me._HostForm, Me)
        Dim stxt As String
        stxt = "{0}, released on {1}"
        ' The release date comes out in the current culture's short date format, for example
        ' "3/14/2021" under en-US settings.
        stxt = String.Format(stxt, Me._NewVersion.VersionString, Me._NewVersion.Compile.ToShortDateString)
        Me.lblAvailableVersion.Text = stxt
        Me.lblCurrentVersion.Text = oGlobal.appVersionString
        Me.lblText.Text = _NewVersion.Fullname
        ' Change notes store line breaks as "<br>" markers, which become real newlines here so the
        ' multi-line text box shows them as separate lines.
        Me.txtChanges.Text = Me._NewVersion.ChangesText.Replace("<br>", vbNewLine)
    End Sub

    Private Sub frmNewVersion_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim bottomRect As Drawing.Rectangle

        ' Only the top edge is drawn, so this paints an etched divider 44 pixels above the client
        ' bottom, separating the button strip from the content.
        bottomRect = New Rectangle(0, Me.ClientRectangle.Bottom - 44, Me.Width, Me.ClientRectangle.Bottom - 44)
        ControlPaint.DrawBorder3D(e.Graphics, bottomRect, Border3DStyle.Etched, Border3DSide.Top)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub lnkChanges_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        LaunchURL(oGlobal.UrlCompanyDownloadPage)
    End Sub

    Private Sub cmdHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHomePage.Click
        LaunchURL(oGlobal.UrlCompanyDownloadPage)
    End Sub

    ''' <summary>
    ''' This button uses the URL from the version record, while the home page button uses the global
    ''' download page.
    ''' </summary>
    Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        modUtility.LaunchURL(Me._NewVersion.DownloadURL)
    End Sub
End Class
End Namespace
