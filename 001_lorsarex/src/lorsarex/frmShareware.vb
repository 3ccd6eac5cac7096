' Shows the trial-licence dialog: purchase buttons, usage and days-left messages from the
' registration object, an optional coupon panel, and an OK button. The display mode must be set
' before Load runs. Its setter arms the OK button and timer, Load starts the timer for Startup and
' ShutDown, and the Tick handler later releases OK. Entering a key opens a modal code dialog and
' closes this form once the program reports itself registered. Buttons and links hand their order
' or information addresses to LaunchURL.
Namespace lorsarex
Public Class frmShareware

    ''' <summary>
    ''' Startup and ShutDown make the user wait before OK works, while InApplication leaves OK
    ''' usable at once.
    ''' </summary>
    Public Enum LicenseDisplayMode
        Startup = 0
        InApplication = 1
        ShutDown = 3
    End Enum

    ''' <summary>
    ''' The field starts as Startup without running the property setter. With the parameterless
    ''' constructor, OK's enabled state and the timer interval stay as the designer left them, yet
    ''' Load still starts the timer.
    ''' </summary>
    Private _DisplayMode As LicenseDisplayMode = LicenseDisplayMode.Startup

    Public Property DisplayMode() As LicenseDisplayMode
        Get
            Return _DisplayMode
        End Get
        Set(ByVal Value As LicenseDisplayMode)
            ' The setter writes to controls, so it must run after InitializeComponent. The 7000 ms
            ' interval means OK unlocks about seven seconds after Load enables the timer.
            _DisplayMode = Value
            Select Case _DisplayMode
                Case LicenseDisplayMode.Startup
                    cmdOK.Enabled = False
                    tmrOKbutton.Interval = 7000
                Case LicenseDisplayMode.ShutDown
                    cmdOK.Enabled = False
                    tmrOKbutton.Interval = 7000
                    cmdOK.Text = "OK"
                Case LicenseDisplayMode.InApplication
                    cmdOK.Enabled = True
            End Select
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' InitializeComponent must come first, because the DisplayMode setter touches cmdOK and
    ''' tmrOKbutton.
    ''' </summary>
    Public Sub New(ByVal pDisplayMode As LicenseDisplayMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DisplayMode = pDisplayMode

    End Sub

    Private Sub frmShareware_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oRegistration As cRegistration
        Dim uri As LinkLabel.Link
        Dim imageToDraw As Image = Nothing
        Dim imgToHighDpi As Image = Nothing
        Dim imgToLowDpi As Image = Nothing
        Dim imgHighDpi2 As Image = Nothing

        oRegistration = oGlobal.Registration
        modForms.SetFormFont(Me)


        ' If any font creation here throws, the rest of this block is skipped silently and those
        ' controls keep their designer fonts.
        Try
            lblUsage.Font = New Font(Me.Font, FontStyle.Bold)
            lblUsageCount.Font = New Font(Me.Font, FontStyle.Bold)
            lblDaysLeft.Font = New Font(Me.Font, FontStyle.Bold)

            lblTitle.Text = "Printer’s Apprentice " & oGlobal.appVersion
            ' Rebuilds the font with the form's family while keeping the label's own size, style
            ' and unit.
            lblTitle.Font = New Font(Me.Font.Name, lblTitle.Font.Size, lblTitle.Font.Style, lblTitle.Font.Unit)

            lblBenefits1.Font = New Font(Me.Font.Name, lblBenefits1.Font.Size, lblBenefits1.Font.Style, lblBenefits1.Font.Unit)
            lblHowToPurchase.Font = New Font(Me.Font.Name, lblHowToPurchase.Font.Size, lblHowToPurchase.Font.Style, lblHowToPurchase.Font.Unit)

            cmdPaypal.Font = New Font(Me.Font, FontStyle.Bold)
            cmdRegsoft.Font = New Font(Me.Font, FontStyle.Bold)

        Catch ex As Exception

        End Try

        ' Each DrawScaledImage call gets a small and a large version of the same picture along
        ' with the target control.
        imageToDraw = cIcons.GetIcon(lorsarex.cIcons.eIcon.PayPal, eIconStyle.Undefined, cIcons.eSize.s32)
        imgHighDpi2 = cIcons.GetIcon(lorsarex.cIcons.eIcon.PayPal, eIconStyle.Undefined, cIcons.eSize.s256)
        modGeneric.DrawScaledImage(imageToDraw, imgHighDpi2, cmdPaypal)

        imageToDraw = My.Resources.credit32
        imgHighDpi2 = My.Resources.credit
        modGeneric.DrawScaledImage(imageToDraw, imgHighDpi2, cmdRegsoft)

        lnkPara1.BorderStyle = System.Windows.Forms.BorderStyle.None
        lnkPara2.BorderStyle = System.Windows.Forms.BorderStyle.None
        lblHowToPurchase2.BorderStyle = System.Windows.Forms.BorderStyle.None

        lblUsage.Text = oRegistration.MessageUsageCount
        lblDaysLeft.Text = oRegistration.MessageDaysLeft
        ' A finished trial gets the blue alert icon, and a running trial gets the red one.
        If oRegistration.IsTrialOver Then
            imageToDraw = cIcons.GetIcon(lorsarex.cIcons.eIcon.AlertBlue, eIconStyle.Undefined, cIcons.eSize.s16)
            imgHighDpi2 = cIcons.GetIcon(lorsarex.cIcons.eIcon.AlertBlue, eIconStyle.Undefined, cIcons.eSize.s256)
        Else
            imageToDraw = cIcons.GetIcon(lorsarex.cIcons.eIcon.AlertRed, eIconStyle.Undefined, cIcons.eSize.s16)
            imgHighDpi2 = cIcons.GetIcon(lorsarex.cIcons.eIcon.AlertRed, eIconStyle.Undefined, cIcons.eSize.s256)
        End If
        modGeneric.DrawScaledImage(imageToDraw, imgHighDpi2, imgUsage)

        cmdRegsoft.Text = "Buy Now - " & oGlobal.appPriceString
        cmdPaypal.Text = "Buy Now - " & oGlobal.appPriceString

        ' With a coupon running, the coupon panel shows the coupon text, coloured from the active
        ' promotion's HTML colour string (for example "#C00000") when a promotion exists.
        ' Otherwise the usage panel is shown instead.
        If oGlobal.appCouponRunning Then
            pnlCoupon.Visible = True
            lblCoupon.Text = oGlobal.appCouponText
            If Not IsNothing(oGlobal.ActivePromotion) Then lblCoupon.ForeColor = ColorTranslator.FromHtml(oGlobal.ActivePromotion.SplashMessageColor)
            imageToDraw = cIcons.GetIcon(lorsarex.cIcons.eIcon.PriceTag, eIconStyle.Undefined, cIcons.eSize.s16)
            imgHighDpi2 = cIcons.GetIcon(lorsarex.cIcons.eIcon.PriceTag, eIconStyle.Undefined, cIcons.eSize.s48)
            modGeneric.DrawScaledImage(imageToDraw, imgHighDpi2, imgCoupon)
            pnlCoupon.Visible = True
        Else
            pnlCoupon.Visible = False
            pnlUsage.Visible = True
        End If

        RandomizeButtons()
        ' In Startup and ShutDown the loading picture shows and the timer runs until its first
        ' tick. In InApplication neither appears, since OK is already enabled.
        Select Case _DisplayMode
            Case LicenseDisplayMode.Startup, LicenseDisplayMode.ShutDown
                picLoading.Visible = True
                tmrOKbutton.Enabled = True
            Case LicenseDisplayMode.InApplication
                picLoading.Visible = False
                tmrOKbutton.Enabled = False
        End Select

        ' The link spans only the phrase inside the label text. It starts at the phrase's first
        ' occurrence and runs for its 31 characters, so the rest of the label stays plain text.
        uri = New Windows.Forms.LinkLabel.Link(lnkTellMeMore.Text.IndexOf("Tell me more about the software"), "Tell me more about the software".Length)
        uri.Description = "Printer's Apprentice product information"
        lnkTellMeMore.Links.Add(uri)

        ' The local reference is cleared, and the form is centred only after its contents are set.
        oRegistration = Nothing
        CenterForm(Me)

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
    End Sub

    Private Sub cmdMoreInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlProductInfoPage)
    End Sub

    Private Sub cmdPrintOrderForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlProductOrderForm)
    End Sub

    Private Sub imgCreditCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
    End Sub

    Private Sub imgPayPal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchURL(oGlobal.UrlPayPalOrderForm)
    End Sub

    ''' <summary>
    ''' The code dialog is modal and disposed once closed. This form closes only if registration
    ''' succeeded meanwhile.
    ''' </summary>
    Private Sub cmdKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKey.Click
        Dim objEnterCode As frmEnterCode
        objEnterCode = New frmEnterCode
        objEnterCode.ShowDialog(Me)
        objEnterCode.Dispose()
        objEnterCode = Nothing
        If oGlobal.IsRegistered Then
            Me.Close()
        End If
    End Sub

    Private Sub RandomizeButtons()
        Dim ii As Integer = 0
        Dim arr As Integer = 0
    End Sub

    Private Sub cmdRegsoft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegsoft.Click
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
    End Sub

    Private Sub cmdPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaypal.Click
        LaunchURL(oGlobal.UrlPayPalOrderForm)
    End Sub

    ''' <summary>
    ''' The timer disables itself, so it fires once: OK unlocks and the loading picture hides.
    ''' </summary>
    Private Sub tmrOKbutton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOKbutton.Tick
        cmdOK.Enabled = True
        picLoading.Visible = False
        tmrOKbutton.Enabled = False
    End Sub

    Private Sub lnkUpgrade_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        LaunchURL(oGlobal.UrlUpgradeInfo)
    End Sub

    Private Sub lnkPara1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPara2.LinkClicked
    End Sub

    ''' <summary>
    ''' After the rounded border, a one-pixel vertical line is drawn 8 pixels left of the PayPal
    ''' button, from y=2 to four pixels above the bottom. With cmdPaypal.Left = 300 and a client
    ''' height of 400, the line runs at x = 292 from y = 2 to y = 396.
    ''' </summary>
    Private Sub frmShareware_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim r As New Rectangle
        Dim iLeft As Integer = 0
        Dim iTop As Integer = 0
        Dim iBottom As Integer = 0
        Dim iRight As Integer = 0
        Dim p As New Pen(SystemColors.ControlDark, 1.0F)

        modFormBorder.Draw3dRoundBorder(Me, 0)
        iTop = 2
        iLeft = cmdPaypal.Left - 8
        iRight = ClientRectangle.Width - cmdPaypal.Left
        iBottom = ClientRectangle.Height - 4
        e.Graphics.DrawLine(p, iLeft, iTop, iLeft, iBottom)
    End Sub

    Private Sub lblThankYou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Any click on this label's link opens the product information page.
    ''' </summary>
    Private Sub lnkTellMeMore_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTellMeMore.LinkClicked
        LaunchURL(oGlobal.UrlProductInfoPage)
    End Sub

End Class
End Namespace
