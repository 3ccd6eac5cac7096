' An error-report dialog that shows a title, an info line and an exception message, and keeps the
' method name and stack trace hidden until the user asks for the details. The constructors fill
' these fields. On load, the form builds a link label whose two link ranges either copy a
' plain-text report to the clipboard or open a mailto URI. The report built by GetDetails reads
' the same backing fields the properties set, so values passed in at construction appear in both
' outputs.
Namespace WelteRia
Public Class frmException

#Region "Properties"
    ''' <summary>
    ''' pTitle and pInfo have no backing field: they read and write the label text directly.
    ''' </summary>
    Public Property pTitle() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property
    Public Property pInfo() As String
        Get
            Return lblInfo.Text
        End Get
        Set(ByVal value As String)
            lblInfo.Text = value
        End Set
    End Property
    ''' <summary>
    ''' The value is kept in _ExMsg for the report and also shown in txtException.
    ''' </summary>
    Public Property pException() As String
        Get
            Return _ExMsg
        End Get
        Set(ByVal value As String)
            _ExMsg = value
            txtException.Text = value
        End Set
    End Property
    Private _ExMsg As String = ""
    ''' <summary>
    ''' The stack trace and method name are never shown on the form; they only appear in the text
    ''' from GetDetails.
    ''' </summary>
    Public Property pStackTrace() As String
        Get
            Return _StackTrace
        End Get
        Set(ByVal value As String)
            _StackTrace = value
        End Set
    End Property
    Private _StackTrace As String = ""
    Public Property pMethodName() As String
        Get
            Return _MethodName
        End Get
        Set(ByVal value As String)
            _MethodName = value
        End Set
    End Property
    Private _MethodName As String = ""
#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal pTitle As String, ByVal pInfo As String, ByVal pMethodName As String, ByVal pException As String, ByVal pStackTrace As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblTitle.Text = pTitle
        lblInfo.Text = pInfo
        ' Assigning through the properties rather than the fields makes pException also fill
        ' txtException.
        Me.pMethodName = pMethodName
        Me.pException = pException
        Me.pStackTrace = pStackTrace
    End Sub
    ''' <summary>
    ''' The exception fields stay "" here, so the report has empty Method, Exception and Stack Trace
    ''' sections.
    ''' </summary>
    Public Sub New(ByVal pTitle As String, ByVal pInfo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblTitle.Text = pTitle
        lblInfo.Text = pInfo
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub frmException_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = oGlobal.appName
        picIcon.Image = SystemIcons.Information.ToBitmap
        SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))
        Dim Text As String = "If you need help with this error, please copy the details to the clipboard. " & _
                             "Then paste them into an email and send it to " & oGlobal.UrlEmail & "."
        lnkCopy.Text = Text
        lnkCopy.Links.Clear()
        ' Link ranges come from IndexOf on the finished sentence, so editing the wording moves
        ' them automatically; "copy" matches its first occurrence, in "please copy".
        lnkCopy.Links.Add(Text.IndexOf("copy"), 4)
        lnkCopy.Links.Add(Text.IndexOf(oGlobal.UrlEmail), oGlobal.UrlEmail.Length)
        ' Names are set by index, so they depend on the order of the two Add calls above.
        lnkCopy.Links(0).Name = "copy"
        lnkCopy.Links(1).Name = "email"
    End Sub
    Private Sub txtException_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtException.KeyPress
        ' Typed characters are discarded so the text box cannot be edited, but its text can still
        ' be selected.
        e.Handled = True
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
    Private Sub pnlBottom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottom.Paint
        With e.Graphics
            Dim Pen As New Pen(SystemColors.ButtonShadow)
            ' A one-pixel separator at y = 1 across the full panel width.
            .DrawLine(Pen, 0, 1, Me.pnlBottom.Width, 1) 'Panel
            Pen.Dispose()
        End With
    End Sub
    Private Sub lnkCopy_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCopy.LinkClicked
        Dim sClipText As String = ""
        Dim sBody As String = ""
        Dim sMailTo As String = ""

        Dim sUrl = CStr(e.Link.LinkData)
        sMailTo = "mailto:@url?subject=@subject"

        sBody = ""
        sBody = "[Please add any additional information that you can here. Thank you!]" & vbCrLf & vbCrLf
        sBody &= GetDetails()

        ' The branch is chosen by the link Name set in frmException_Load, not by the link's data.
        Select Case e.Link.Name
            Case "copy"
                sClipText = sBody
                Clipboard.SetText(sClipText, TextDataFormat.Text)
            Case "email"
                sMailTo = sMailTo.Replace("@url", oGlobal.UrlEmail)
                sMailTo = sMailTo.Replace("@subject", "Printer's Apprentice Exception")
                ' Only the address and subject go into the URI; the details reach the mail only if
                ' the user pastes them in.
                Process.Start(sMailTo)
        End Select
    End Sub
#End Region

#Region "Private Procedures & Functions"
    ''' <summary>
    ''' Builds the report in this order: method, version and build, exception message, stack trace,
    ''' with dashed underlines under the two headings.
    ''' </summary>
    Private Function GetDetails()
        Dim Text As String = ""
        Text &= "Method: " & _MethodName & vbCrLf
        Text &= "Version: " & oGlobal.appVersion & " " & oGlobal.appBuild & vbCrLf & vbCrLf
        Text &= "Exception Details" & vbCrLf
        Text &= "-----------------" & vbCrLf
        Text &= _ExMsg & vbCrLf & vbCrLf
        Text &= "Stack Trace" & vbCrLf
        Text &= "-----------" & vbCrLf
        Text &= _StackTrace
        Return Text
    End Function
#End Region

End Class
End Namespace
