' Shows a splash form with the application's identity, licence state and status text, paints a
' two-tone background with a gradient band, and fades its opacity in or out. StartFade checks the
' fade setting for the requested direction, stores that direction in _FadeDirection and starts the
' background worker. DoWork then runs FadeBackground, which steps opacity in tenths, sleeping
' _FadeInterval ms between steps. Each step is marshalled to the UI thread through SetOpacity.
' FadeOut runs the same kind of loop synchronously on the caller's thread.
Namespace WelteRia
Public Class frmSplash

    ''' <summary>
    ''' Milliseconds slept between opacity steps; a full fade has 11 steps, so at the default it
    ''' takes about 11 × 25 = 275 ms.
    ''' </summary>
    Private _FadeInterval As Integer = 25
    ''' <summary>
    ''' StartFade writes this before starting the worker, and FadeBackground reads it on the worker
    ''' thread.
    ''' </summary>
    Private _FadeDirection As FadeDirection = FadeDirection.FadeIn
    ''' <summary>
    ''' Lets SetOpacity re-invoke itself on the UI thread.
    ''' </summary>
    Private Delegate Sub dSetOpacity(ByVal pOpacity As Double)

    Public Property FadeInterval() As Integer
        Get
            Return _FadeInterval
        End Get
        Set(ByVal Value As Integer)
            _FadeInterval = Value
        End Set
    End Property

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form starts invisible only when fade-in is enabled, so the fade begins from zero.
        If oGlobal.Settings.GetBool(SettingKey.OptionFormFadeIn) Then
            Me.Opacity = 0
        Else
            Me.Opacity = 100
        End If

        SetFormFont(Me, "Tahoma")

        Me.lblTag.Text = oGlobal.appTag
        Me.lblCompany.Text = oGlobal.appCompany
        Me.lblVersion.Text = "Version: " & oGlobal.appVersion
        Me.lblBuild.Text = "Build: " & oGlobal.appBuild
        Me.lblCopyright.Text = oGlobal.appCopyright

        Me.lblStatus.Text = "Starting up..."
        Me.lblCurrentFont.Text = ""

        ' Unregistered copies get a bold yellow warning; registered copies hide the alert icon and
        ' move the user name left into its place.
        If Not oGlobal.IsRegistered Then
            Me.lblLicensedTo.Text = "This is an unlicensed evaluation copy"
            Me.lblLicensedTo.ForeColor = Color.Yellow
            Me.lblLicensedTo.Font = New Font(Me.lblLicensedTo.Font, FontStyle.Bold)
        Else
            Me.imgAlert.Visible = False
            Me.lblLicensedTo.Text = oGlobal.Registration.UserName
            Me.lblLicensedTo.Left = Me.imgAlert.Left
        End If

        Me.picIcon.BorderStyle = BorderStyle.None
        ' A setting value of 1 selects xpfontsfolder48; any other value selects fontsfolder48.
        If oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons, 1) = 1 Then
            Me.picIcon.Image = My.Resources.xpfontsfolder48
        Else
            Me.picIcon.Image = My.Resources.fontsfolder48
        End If

    End Sub

    Public Sub StartFade(ByVal pDirection As FadeDirection)

        ' Picks the fade-out or fade-in setting by direction; when it is off, the form is made
        ' opaque at once and DoEvents lets that paint before returning, without starting the
        ' worker.
        If Not oGlobal.Settings.GetBool(If(pDirection = FadeDirection.FadeOut, SettingKey.OptionFormFadeOut, SettingKey.OptionFormFadeIn)) Then
            Me.Opacity = 100
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        _FadeDirection = pDirection
        ' RunWorkerAsync throws if the worker is still busy, so a new fade must not start before
        ' the previous one ends.
        bwBackgroundWorker.RunWorkerAsync()

    End Sub

    Private Sub DrawGradient(ByVal color1 As Color, ByVal color2 As Color, ByVal mode As System.Drawing.Drawing2D.LinearGradientMode)

        Dim linearGradBrush As New Drawing2D.LinearGradientBrush(New RectangleF(0, 0, Me.Width, Me.Height), _
            color1, color2, mode)

        Dim g As Graphics
        g = Me.CreateGraphics()

        g.FillRectangle(linearGradBrush, New RectangleF(0, 0, Me.Width, Me.Height))

        g.Dispose()

    End Sub

    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Dim colConsoleBlue As Color = Color.FromArgb(0, 51, 153)
        Dim colConsoleLightBlue As Color = Color.FromArgb(99, 117, 214)
        Dim colConsoleWhiteBlue As Color = Color.FromArgb(210, 228, 240)
        Dim colConsoleMediumBlue As Color = Color.FromArgb(47, 83, 175)

        Dim b1 As SolidBrush = New SolidBrush(colConsoleBlue)
        Dim b2 As SolidBrush = New SolidBrush(colConsoleLightBlue)

        ' For a 400×300 form, the light background covers y 0–224, the gradient band y 225–229 and
        ' the dark status stripe y 230–299.
        Dim nHeight As Integer = 70
        Dim nMarginGap As Integer = 5

        'draw BG
        Dim g As Graphics = e.Graphics
        g.FillRectangle(b2, New Rectangle(0, 0, Me.Width, Me.Height - (nHeight + nMarginGap)))

        ' draw decorative gradient
        Dim rectGradient As New Rectangle(0, Me.Height - (nHeight + nMarginGap), Me.Width / 2, 5)
        Dim myGradientBrush As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rectGradient, colConsoleMediumBlue, colConsoleWhiteBlue, Drawing2D.LinearGradientMode.Horizontal)
        ' The brush spans half the form's width; TileFlipX mirrors it across the second half, so
        ' the band runs medium blue to white-blue and back.
        myGradientBrush.WrapMode = System.Drawing.Drawing2D.WrapMode.TileFlipX
        g.FillRectangle(myGradientBrush, New Rectangle(0, Me.Height - (nHeight + nMarginGap), Me.Width, nMarginGap))

        ' draw status stripe
        Dim r As Rectangle = New Rectangle(0, Me.Height - nHeight, Me.Width, nHeight)
        g.FillRectangle(b1, r)

        myGradientBrush.Dispose()
        b1.Dispose()
        b2.Dispose()

    End Sub

    ''' <summary>
    ''' Raises opacity by 0.1 on each tick and disables the timer once opacity equals 1.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrFade.Tick

        Me.Opacity = Me.Opacity + 0.1
        System.Windows.Forms.Application.DoEvents()
        If Me.Opacity = 1 Then
            tmrFade.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Repaints both status labels immediately and pumps pending messages, so new text shows
    ''' without waiting for the message loop.
    ''' </summary>
    Public Sub RefreshStatusLabels()
        Me.lblStatus.Refresh()
        Me.lblCurrentFont.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub FadeIn()

        Me.Opacity = Me.Opacity + 0.1

        If Me.Opacity = 1 Then

        End If

    End Sub

    Public Sub FadeOut()

        If Not oGlobal.Settings.GetBool(SettingKey.OptionFormFadeOut) Then Exit Sub

        ' Steps through 100, 90 … 0, so opacity ends at 0; this blocks the calling thread for
        ' about 11 × _FadeInterval ms.
        For x As Integer = 100 To 0 Step -10
            SetOpacity(x / 100)
            System.Threading.Thread.Sleep(_FadeInterval)
        Next

    End Sub

    Private Sub FadeBackground(ByVal bw As System.ComponentModel.BackgroundWorker)

        Dim nStart As Integer = 0
        Dim nStop As Integer = 0
        Dim nIncrement As Integer = 10

        ' Any other direction leaves a 0 To 0 loop, which makes a single pass at opacity 0.
        Select Case _FadeDirection
            Case FadeDirection.FadeIn
                nStart = 0
                nStop = 100
                nIncrement = 10
            Case FadeDirection.FadeOut
                nStart = 100
                nStop = 0
                nIncrement = -10
        End Select

        ' x / 100 yields 0.0, 0.1 … 1.0 for fade-in, and the reverse order for fade-out.
        For x As Single = nStart To nStop Step nIncrement
            SetOpacity(x / 100)
            System.Threading.Thread.Sleep(_FadeInterval)
        Next

    End Sub

    Private Sub SetOpacity(ByVal pOpacity As Double)

        ' Opacity must be set on the UI thread; Invoke waits for each step to complete before the
        ' worker sleeps.
        If Me.InvokeRequired Then
            Me.Invoke(New dSetOpacity(AddressOf SetOpacity), New Object() {pOpacity})
        Else
            Me.Opacity = pOpacity
        End If

    End Sub

    ''' <summary>
    ''' Runs on a worker thread, which is why FadeBackground changes the form only through
    ''' SetOpacity.
    ''' </summary>
    Private Sub bwBackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwBackgroundWorker.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        ' Fade form in or out...
        FadeBackground(worker)
    End Sub

End Class
End Namespace
