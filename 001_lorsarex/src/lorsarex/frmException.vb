' Dialog that shows an error's title, info text and exception message, and keeps the failing
' method's name and stack trace for a report. Callers fill it through a constructor or the
' properties before showing it. On load it turns two spans of a link label into "copy" and "email"
' links. Clicking "copy" puts the report from GetDetails, built from the shared fields, on the
' clipboard; clicking "email" opens a mailto address with a fixed subject.
Namespace lorsarex
Public Class frmException

    Dim _MethodName As String = ""
    Dim _StackTrace As String = ""
    Dim _ExMsg As String = ""

#Region "Properties"
    Property pTitle() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal vNewValue As String)
            lblTitle.Text = vNewValue
        End Set
    End Property
    Property pInfo() As String
        Get
            Return lblInfo.Text
        End Get
        Set(ByVal vNewValue As String)
            lblInfo.Text = vNewValue
        End Set
    End Property
    ''' <summary>
    ''' Setting this also fills the on-screen exception box, unlike pMethodName and pStackTrace,
    ''' which only store their values.
    ''' </summary>
    Property pException() As String
        Get
            Return _ExMsg
        End Get
        Set(ByVal vNewValue As String)
            _ExMsg = vNewValue
            Me.txtException.Text = vNewValue
        End Set
    End Property

    Property pStackTrace() As String
        Get
            Return _StackTrace
        End Get
        Set(ByVal vNewValue As String)
            _StackTrace = vNewValue
        End Set
    End Property

    Property pMethodName() As String
        Get
            Return _MethodName
        End Get
        Set(ByVal vNewValue As String)
            _MethodName = vNewValue
        End Set
    End Property

#End Region

    Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Going through the properties for the last three values means the exception text also reaches
    ''' the text box.
    ''' </summary>
    Sub New(ByVal pTitle As String, ByVal pInfo As String, ByVal pMethodName As String, ByVal pException As String, ByVal pStackTrace As String)
        InitializeComponent()
        lblTitle.Text = pTitle
        lblInfo.Text = pInfo
        With Me
            .pMethodName = pMethodName
            .pException = pException
            .pStackTrace = pStackTrace
        End With
    End Sub
    ''' <summary>
    ''' Leaves the method name, exception and stack trace empty, so a copied report still carries
    ''' its section headings but with blank content.
    ''' </summary>
    Sub New(ByVal pTitle As String, ByVal pInfo As String)
        InitializeComponent()
        lblTitle.Text = pTitle
        lblInfo.Text = pInfo
    End Sub
    Private Sub frmException_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = oGlobal.appName
        picIcon.Image = Drawing.SystemIcons.Information.ToBitmap
        SetFormFont(Me)

        'Handle the copy to clipboard link. First we need to find the index of the substring 'copy'.
        'Then create a link within that range
        Dim strSend As String = "If you need help with this error, please copy the details to the clipboard. " & _
                                "Then paste them into an email and send it to " & oGlobal.UrlEmail & "."
        lnkCopy.Text = strSend
        lnkCopy.Links.Clear()
        ' The link starts at the first "copy" in the sentence, the one in "please copy", and
        ' covers its 4 characters.
        lnkCopy.Links.Add(strSend.IndexOf("copy"), 4)
        lnkCopy.Links.Add(strSend.IndexOf(oGlobal.UrlEmail), oGlobal.UrlEmail.Length)

        ' Links are indexed in the order they were added, so index 0 is the copy span and index 1
        ' the address span.
        lnkCopy.Links(0).Name = "copy"
        lnkCopy.Links(1).Name = "email"

    End Sub
    Private Sub txtException_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtException.KeyPress
        ' Marking every key press as handled keeps typed characters out of the exception box while
        ' its text can still be selected.
        e.Handled = True
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
    Private Sub pnlBottom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottom.Paint
        Dim g As Graphics = e.Graphics
        Dim LTgrayPen As New Pen(SystemColors.ButtonShadow)
        ' Draws a one-pixel separator at y = 1 across the full width of the bottom panel.
        g.DrawLine(LTgrayPen, 0, 1, pnlBottom.Width, 1)
        LTgrayPen.Dispose()
        LTgrayPen = Nothing
    End Sub
    Private Sub lnkCopy_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCopy.LinkClicked
        Dim strSend As String = CStr(e.Link.LinkData)

        Dim url As String = "mailto:@url?subject=@subject"
        Dim aBody As String = ""

        aBody = "[Please add any additional information that you can here. Thank you!]" & vbCrLf & vbCrLf
        aBody = aBody & GetDetails()

        ' The names given to the links on load decide which action runs.
        Select Case e.Link.Name

            Case "copy"
                Clipboard.SetText(aBody, TextDataFormat.Text)

            Case "email"
                url = url.Replace("@url", oGlobal.UrlEmail)
                url = url.Replace("@subject", "Printer's Apprentice Exception")
                ' Opens the mailto URL with the system's default mail handler (through LaunchURL,
                ' which hands it to the host where Mono's shell start can't).
                LaunchURL(url)


        End Select
    End Sub
    ''' <summary>
    ''' The report lists the method name and version, then the exception text and the stack trace,
    ''' each under an underlined heading.
    ''' </summary>
    Private Function GetDetails()
        Dim sMsg As String = ""

        sMsg = sMsg & "Method: " & _MethodName & vbCrLf
        sMsg = sMsg & "Version: " & oGlobal.appVersion & " " & oGlobal.appBuild & vbCrLf & vbCrLf
        sMsg = sMsg & "Exception Details" & vbCrLf
        sMsg = sMsg & "-----------------" & vbCrLf
        sMsg = sMsg & _ExMsg & vbCrLf & vbCrLf
        sMsg = sMsg & "Stack Trace" & vbCrLf
        sMsg = sMsg & "-----------" & vbCrLf
        sMsg = sMsg & _StackTrace

        Return sMsg
    End Function


End Class
End Namespace
