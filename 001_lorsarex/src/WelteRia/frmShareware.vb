' Shows a trial reminder form with the version, usage count and days left, plus buttons that open
' ordering or information pages or a code-entry dialog. DisplayMode decides how the OK button
' behaves. Startup and ShutDown disable OK and set a 4000 ms timer, which Load starts and whose
' first Tick unlocks OK. InApplication leaves OK usable at once. Registering through the code
' dialog closes the form.
Namespace WelteRia
Public Class frmShareware

    Public Enum LicenseDisplayMode
        [Startup] = 0
        [InApplication] = 1
        [ShutDown] = 3
    End Enum

    ''' <summary>
    ''' With the parameterless constructor this default is stored but the setter never runs, so OK's
    ''' enabled state and the timer interval stay as the designer set them.
    ''' </summary>
    Private _DisplayMode As LicenseDisplayMode = LicenseDisplayMode.Startup
    Public Property DisplayMode() As LicenseDisplayMode
        Get
            Return _DisplayMode
        End Get
        Set(ByVal NewMode As LicenseDisplayMode)
            ' The mode is stored before the Select so that Load later reads the same value to
            ' decide whether to start the timer.
            _DisplayMode = NewMode
            Select Case _DisplayMode
                Case LicenseDisplayMode.Startup
                    cmdOK.Enabled = False
                    ' 4000 ms keeps OK disabled for four seconds after Load enables the timer.
                    tmrOKbutton.Interval = 4000
                Case LicenseDisplayMode.InApplication
                    cmdOK.Enabled = True
                Case LicenseDisplayMode.ShutDown
                    cmdOK.Enabled = False
                    tmrOKbutton.Interval = 4000
            End Select
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before DisplayMode is assigned, because the setter writes to
    ''' cmdOK and tmrOKbutton.
    ''' </summary>
    Public Sub New(ByVal pDisplayMode As LicenseDisplayMode)
        InitializeComponent()
        DisplayMode = pDisplayMode
    End Sub

    Private Sub frmShareware_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		With oGlobal.Registration

			SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))
			'Set this  control's border style to none
            'At design time, in VS2005, many of these controls have a text paramter that is too long for the Designer
            Me.lblPara1.BorderStyle = BorderStyle.None
            Me.lblPara2.BorderStyle = BorderStyle.None
            Me.lblPara4.BorderStyle = BorderStyle.None
            Me.lblPara6.BorderStyle = BorderStyle.None
            Me.Label4.BorderStyle = BorderStyle.None

            'Manage version number, usage count etc..
            Me.lblVersion.Text = "Version " & oGlobal.appVersion
            Me.lblUsage.Text = .MessageUsageCount
            Me.lblDaysLeft.Text = .MessageDaysLeft
            ' Once the trial is over, the usage panel's icon changes to the red alert image.
            If .IsTrialOver Then pnlUsage.Image = My.Resources.redalert16
            'Timed functions
            RandomizeButtons()
            ' For Startup and ShutDown the setter has already disabled OK and set the interval.
            ' Here the countdown starts and the loading picture is shown until the first Tick.
            Select Case _DisplayMode
                Case LicenseDisplayMode.Startup, LicenseDisplayMode.ShutDown
                    Me.picLoading.Visible = True
                    Me.tmrOKbutton.Enabled = True
                Case LicenseDisplayMode.InApplication
                    Me.picLoading.Visible = False
                    Me.tmrOKbutton.Enabled = False
            End Select
            'Add the links to the 
            Dim link As LinkLabel.Link
            ' The link area starts where "Click here" begins in the label text and spans its
            ' length, so only that phrase is clickable.
            link = New LinkLabel.Link(lnkUpgrade.Text.IndexOf("Click here"), "Click here".Length)
            link.Description = "Printer's Apprentice upgrade information"
            lnkUpgrade.Links.Add(link)
        End With
	End Sub

	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
	End Sub

	Private Sub cmdOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
	End Sub

	Private Sub cmdMoreInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoreInformation.Click
        LaunchURL(oGlobal.UrlProductInfoPage)
	End Sub

	Private Sub cmdPrintOrderForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintOrderForm.Click
        LaunchURL(oGlobal.UrlProductOrderForm)
	End Sub

	Private Sub imgCreditCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
	End Sub

	Private Sub imgPayPal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlPayPalOrderForm)
	End Sub

	Private Sub cmdKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKey.Click
        ' The default form instance is shown modally and then disposed, so the next use of
        ' frmEnterCode gets a fresh form. Afterwards the reminder closes only if registration
        ' succeeded.
        frmEnterCode.ShowDialog(Me)
        frmEnterCode.Dispose()
        With oGlobal
            If .IsRegistered Then
                Me.Close()
            End If
        End With
    End Sub

	Private Sub RandomizeButtons()

		Dim iLow As Integer
        Dim iHigh As Integer

	End Sub

	Private Sub cmdRegsoft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegsoft.Click
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
	End Sub

	Private Sub cmdPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaypal.Click
        LaunchURL(oGlobal.UrlPayPalOrderForm)
	End Sub

    ''' <summary>
    ''' The timer acts once: the first tick enables OK, hides the loading picture and stops the
    ''' timer.
    ''' </summary>
    Private Sub tmrOKbutton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOKbutton.Tick
        cmdOK.Enabled = True
        picLoading.Visible = False
        tmrOKbutton.Enabled = False
    End Sub

    Private Sub lnkUpgrade_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpgrade.LinkClicked
        LaunchURL(oGlobal.UrlUpgradeInfo)
    End Sub

End Class
End Namespace
