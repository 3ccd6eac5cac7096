' Shows the application's About dialog. On load it fills labels from the shared oGlobal settings,
' shows either the usage panel or the licence box depending on registration, and marks clickable
' phrases inside the credit labels. It also loads the distribution and warranty texts from
' resources and builds a plain-text system report. Every link and order button hands an address
' from oGlobal to LaunchURL. KeyPress handlers stop typing in the text boxes, and the Paint
' handler draws a separator line between the tab control and the OK button.
Namespace lorsarex
Public Class frmAbout


    Private nDialogResult As DialogResult


    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        picIcon.BorderStyle = BorderStyle.None
        picIcon.Image = My.Resources.app48

        ' Runs after InitializeComponent, so the interface font reaches every control
        ' already created.
        SetFormFont(Me)

        ' Registered and unregistered states are exclusive: registered users see the licence group
        ' with their registered name, and everyone else sees the usage panel.
        If oGlobal.IsRegistered Then
            pnlUsage.Visible = False
            grpLicense.Visible = True
            lblLicense.Text = oGlobal.Registration.UserName
        Else
            pnlUsage.Visible = True
            grpLicense.Visible = False
        End If

        lblTag.Text = oGlobal.appTag
        lblVersion.Text = String.Format("Version {0} ({1})", oGlobal.appVersion, oGlobal.appBuild)
        lblCopyright.Text = oGlobal.appCopyright

        lnkProducer.Text = oGlobal.appProducer
        ' appProducer contains the company name, and the link covers only that substring
        ' of the producer text.
        lnkProducer.LinkArea = New LinkArea( _
            oGlobal.appProducer.IndexOf(oGlobal.appCompany), _
            oGlobal.appCompany.Length)

        Dim lnk As LinkLabel.Link
        ' Each link covers the first occurrence of its phrase in the label's existing text. The
        ' Description set here is the value that the click handler later matches on.
        lnk = New LinkLabel.Link(lnkTaskDialog.Text.IndexOf("Harold Mercer"), "Harold Mercer".Length)
        lnk.Description = "Harold Mercer"
        lnkTaskDialog.Links.Add(lnk)

        lnk = New LinkLabel.Link(lnkFolderMarker.Text.IndexOf("FolderMarker"), "FolderMarker".Length)
        lnk.Description = "FolderMarker.com"
        lnkFolderMarker.Links.Add(lnk)

        lnk = New LinkLabel.Link(lnkUpgrade.Text.IndexOf("Click here"), "Click here".Length)
        lnk.Description = "Printer's Apprentice upgrade information"
        lnkUpgrade.Links.Add(lnk)
        

        txtDistribution.Text = My.Resources.txtDistribution

        txtWarrenty.Text = My.Resources.txtWarrenty

        ' The report is built last, after the visible labels are filled, and only touches
        ' txtSysInfo.
        LoadSystemInformation()

    End Sub


    ''' <summary>
    ''' Appends each fact as its own CRLF-terminated line, in groups separated by blank lines:
    ''' application identity, current Windows user and administrator status, OS version and folders,
    ''' then Type 1 and ATM details from cATM.
    ''' </summary>
    Private Sub LoadSystemInformation()

        Dim sb As New System.Text.StringBuilder
        Dim atm As New cATM

        Try


            Dim wi As System.Security.Principal.WindowsIdentity = _
                System.Security.Principal.WindowsIdentity.GetCurrent()

            Dim wp As System.Security.Principal.WindowsPrincipal = _
                New System.Security.Principal.WindowsPrincipal(wi)
            ' IsInRole tests the current Windows identity against the built-in Administrators
            ' role, and the result feeds the "Is Administrator?" line.
            Dim bResult As Boolean = wp.IsInRole( _
                System.Security.Principal.WindowsBuiltInRole.Administrator)

            sb.Append(oGlobal.appName & vbCrLf)
            sb.Append(oGlobal.appTag & vbCrLf)
            sb.Append(String.Format("Version {0} ({1})", _
                oGlobal.appVersion, oGlobal.appBuild) & vbCrLf)
            sb.Append(oGlobal.appCopyright & vbCrLf)
            sb.Append(oGlobal.appProducer & vbCrLf)
            sb.Append(vbCrLf)
            sb.Append("User: " & wi.Name & vbCrLf)
            ' IIf returns an Object, so the chosen string is converted again when it is
            ' concatenated.
            sb.Append("Is Administrator? " & IIf(bResult, "True", "False") & vbCrLf)
            sb.Append(vbCrLf)
            sb.Append(modSystem.GetOSVersion() & vbCrLf)
            sb.Append(My.Computer.Info.OSFullName & " " & Environment.OSVersion.ServicePack & vbCrLf)
            sb.Append("Is XP SP3 or better?: " & modSystem.IsXpSp3OrBetter() & vbCrLf)
            sb.Append("System folder: " & oGlobal.SystemFolder & vbCrLf)
            sb.Append("Windows folder: " & oGlobal.WindowsFolder & vbCrLf)
            sb.Append("Fonts folder: " & oGlobal.SystemFontFolder & vbCrLf)
            sb.Append("Font groups folder: " & oGlobal.FontGroupFolder & vbCrLf)
            sb.Append(vbCrLf)
            ' Boolean values joined with & are converted to their text form, "True" or "False".
            sb.Append("Type 1 support : " & atm.HasType1Support & vbCrLf)
            sb.Append("Adobe Type Manager installed : " & atm.IsAtmInstalled & vbCrLf)
            ' An empty path is shown as "not installed" rather than as a blank value.
            sb.Append("ATM.EXE path : " & IIf(atm.AtmExePath.Length = 0, "not installed", atm.AtmExePath) & vbCrLf)
            sb.Append("ATM.EXE version : " & atm.atmexeVersion & vbCrLf)
            sb.Append("atmlib.dll version : " & atm.atmlibVersion & vbCrLf)
            sb.Append("ATM folder : " & IIf(atm.AtmFolder.Length = 0, "not installed", atm.AtmFolder) & vbCrLf)
            sb.Append("PFM folder : " & atm.PfmFolder & vbCrLf)
            sb.Append("PFB folder : " & atm.PfbFolder & vbCrLf)

            sb.Append(vbCrLf)

            wp = Nothing
            wi = Nothing


        Catch excep As Exception
        End Try

        ' The text box is filled after the Try/Catch, so if any probe throws, the lines appended
        ' before the failure are still shown.
        txtSysInfo.Text = sb.ToString
        sb = Nothing
        atm = Nothing

    End Sub


    Private Sub frmAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim gr As Graphics = e.Graphics
        Dim pen As New Pen(Color.DarkGray, 1)


        ' Places the line halfway across the gap. For example, with tabMain.Bottom = 300 and
        ' cmdOK.Top = 321, the midpoint is 310.5, and CInt rounds half to even, giving 310.
        Dim y As Integer = CInt(tabMain.Bottom + ((cmdOK.Top - tabMain.Bottom) / 2))

        ' The line spans the form's full width, and the pen is disposed straight after the single
        ' draw call.
        gr.DrawLine(pen, 0, y, Me.Width, y)
        pen.Dispose()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmdOK.Click

        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns OK to
        ' the caller.
        Me.DialogResult = DialogResult.OK

    End Sub

#Region "Web site links..."

    Private Sub lnkBlog_LinkClicked(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBlog.LinkClicked

        Dim sUrl As String = oGlobal.UrlCompanyBlog

        ' An empty configured address is ignored, so nothing is launched.
        If sUrl.Length > 0 Then LaunchURL(sUrl)

    End Sub

    Private Sub lnkWeb_LinkClicked(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWeb.LinkClicked

        Dim sUrl As String = oGlobal.UrlCompanyHomePage

        If sUrl.Length > 0 Then LaunchURL(sUrl)


    End Sub
#End Region

#Region "Text box disablement..."

    ''' <summary>
    ''' Marking every key press as handled discards typed characters, so these boxes keep the text
    ''' assigned in Load.
    ''' </summary>
    Private Sub txtDistribution_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDistribution.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtWarrenty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWarrenty.KeyPress
        e.Handled = True

    End Sub

    Private Sub txtSysInfo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSysInfo.KeyPress
        e.Handled = True
    End Sub
#End Region

#Region "Credit links..."

    ''' <summary>
    ''' These handlers pass their address straight to LaunchURL, without the empty-string check used
    ''' by the web site links.
    ''' </summary>
    Private Sub lnkExplorerTree_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkExplorerTree.LinkClicked

        LaunchURL(oGlobal.JimParcellsHomePage)

    End Sub

    Private Sub lnkProducer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkProducer.LinkClicked

        LaunchURL(oGlobal.UrlCompanyHomePage)

    End Sub


    Private Sub lnkNickWaelti_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNickWaelti.LinkClicked

        LaunchURL(oGlobal.NickWaeltiHomePage)

    End Sub

    Private Sub lnkAngela_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAngela.LinkClicked

        LaunchURL(oGlobal.AngelaMcArthurHomePage)

    End Sub

    Private Sub cmdRegsoft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegsoft.Click

        LaunchURL(oGlobal.UrlRegsoftOrderForm)

    End Sub

    Private Sub cmdPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaypal.Click

        LaunchURL(oGlobal.UrlPayPalOrderForm)

    End Sub
    Private Sub lnkTaskDialog_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTaskDialog.LinkClicked


        ' Both the Description and the case labels are lowercased, so matching ignores case. A
        ' description that matches no case does nothing.
        Dim sTest As String = e.Link.Description.ToLower

        Select Case sTest
            Case "Harold Mercer".ToLower
                LaunchURL(oGlobal.HedleyMuscroftHomePage)
            Case "DanielFo".ToLower
                LaunchURL(oGlobal.KevinGreHomePage)
        End Select
    End Sub

    Private Sub lnkFolderMarker_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFolderMarker.LinkClicked

        modUtility.LaunchURL(oGlobal.FolderMarkerHomepage)

    End Sub


    Private Sub lnkUpgrade_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpgrade.LinkClicked

        ' Opens the upgrade information address for the "Click here" phrase added to lnkUpgrade in
        ' Load.
        modUtility.LaunchURL(oGlobal.UrlUpgradeInfo)

    End Sub
#End Region
End Class
End Namespace
