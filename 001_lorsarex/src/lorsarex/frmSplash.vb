#Region "Option Statements"
Option Strict On
Option Explicit On
Option Infer Off
#End Region

Namespace lorsarex
Public Class frmSplash
#Region "Private variables"
	''' <summary>
	''' Milliseconds between opacity steps.
	''' </summary>
	Private _FadeInterval As Integer = 40
	Private _FadeDirection As FadeDirection = FadeDirection.FadeIn
	Private _Radius As Integer = 0
#End Region
	Public Sub New()
		InitializeComponent()
	End Sub


#Region "Public properties"
	Public Property FadeInterval() As Integer
		Get
			Return _FadeInterval
		End Get
		Set(ByVal value As Integer)
			' Passed straight to Thread.Sleep on every step. Zero only yields, -1 blocks forever,
			' and other negative values throw.
			_FadeInterval = value
		End Set
	End Property
#End Region

#Region "Private methods"

	Private Sub picapp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picApp.Click
		' Purpose		: This shows us the form font, the icon title font and the screen dpi
		Dim lDPI_X As Integer = 0
		Dim lDPI_Y As Integer = 0
		Dim sText As String
		Dim sFormat As String
		sText = ""

		Dim fFont As Font = Nothing

		fFont = Me.Font
		sFormat = "Form font - {0} {1} point"
		sText = sText & String.Format(sFormat, fFont.Name, fFont.SizeInPoints)


		sText = sText & vbCrLf & vbCrLf
		sFormat = "Icon Title font - {0} {1} point"
		sText = sText & String.Format(sFormat, SystemFonts.IconTitleFont.Name, SystemFonts.IconTitleFont.SizeInPoints)


		sText = sText & vbCrLf & vbCrLf
		sFormat = "dpi X - {0} dpi Y - {1}"
		lDPI_X = modGeneric.GetDpiX(Me)
		lDPI_Y = modGeneric.GetDpiY(Me)
		sText = sText & String.Format(sFormat, lDPI_X, lDPI_Y)


		MsgBox(sText)

	End Sub

	Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim IconStyle As eIconStyle = eIconStyle.Undefined
		Dim lDPI_X As Integer = 0
		Dim lDPI_Y As Integer = 0
		' Added for 27-Mar-2012
		Dim IconLarge As Image = Nothing
		Dim IconSmall As Image = Nothing

		' Justification		: Set the font for this particular form
		SetFormFont(Me)

		' Purpose		: Adjust visible characteristics here at runtime
		Me.Opacity = 0
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		' Current Style
		IconStyle = GetIconStyle()

		' set app title
		Try
			' Keeps the designer size, style and unit but takes the family from the form font set
			' just above. If that fails, the designer font stays.
			Me.lblAppTitle.Font = New Font(Me.Font.Name, Me.lblAppTitle.Font.Size, Me.lblAppTitle.Font.Style, Me.lblAppTitle.Font.Unit)
		Catch ex As Exception
			' Do nothing
		End Try

		' Shows straight apostrophes as typographic ones, matching the designer text.
		Me.lblAppTitle.Text = oGlobal.appNameVersion.Replace("'", "’")
		' Set app tagline
		Me.lblTag.Text = oGlobal.appTag
		' Set the build
		Me.lblBuild.Text = "Build: " & oGlobal.appBuild
		' And the copyright
		Me.lblCopyright.Text = oGlobal.appCopyright

		' Set status text in bottom area
		Me.lblStatus.Text = "Starting up..."
		' And clear current font text
		Me.lblCurrentFont.Text = ""
		' If we are unregistered then we display that in the splash screen
		If oGlobal.IsRegistered = False Then

			Me.lblLicensedTo.Text = "This software is for evaluation use only."
			Me.lblLicensedTo.ForeColor = Color.Red
		Else
			' We are a registered copy
			Me.imgAlert.Visible = False
			Me.lblLicensedTo.Text = oGlobal.Registration.UserName
			' Shift to the left
			Me.lblLicensedTo.Left = Me.imgAlert.Left
		End If


		'all sizes of these icons | This is not fancy as it is a simple splash screen
		IconLarge = cIcons.GetIcon(cIcons.eIcon.App, IconStyle, cIcons.eSize.s256)
		IconSmall = cIcons.GetIcon(cIcons.eIcon.App, IconStyle, cIcons.eSize.s48)
		' We base our scaling off the icons - since the original design artist protocol
		' was those two sizes of images so that's what worked well for those
		' Now pick optimum location to site imagebox to avoid distorting the image
		modGeneric.ScalePictureBox(Me.picApp)
		' Used for splash screen, font form and maybe manager form
		modGeneric.DrawScaledIcon(IconSmall, IconLarge, Me.picApp, 48)

		' Set up the status icon in the bottom box2
		Me.picIcon.BorderStyle = BorderStyle.None
		' Get the full scale image
		IconLarge = cIcons.GetIcon(cIcons.eIcon.FontsFolder, IconStyle, cIcons.eSize.s256)
		' Get the thumbnail
		IconSmall = cIcons.GetIcon(cIcons.eIcon.FontsFolder, IconStyle, cIcons.eSize.s48)
		' We base our scaling off the icons - since the original design artist protocol
		' was those two sizes of images so that's what worked well for those

		modGeneric.DrawScaledIcon(IconSmall, IconLarge, Me.picIcon, 48)

		'and the red alert icon on the same splash screen
		If imgAlert.Visible = True Then
			'get all sizes of these icons
			IconLarge = cIcons.GetIcon(cIcons.eIcon.AlertRed, IconStyle, cIcons.eSize.s256)
			IconSmall = cIcons.GetIcon(cIcons.eIcon.AlertRed, IconStyle, cIcons.eSize.s16)
			DrawScaledIcon(IconSmall, IconLarge, imgAlert, 16)
		End If

		' release the objects
		IconLarge = Nothing
		IconSmall = Nothing
	End Sub

	Public Sub StartFade(ByVal pDirection As FadeDirection)
		' Purpose		: This kicks off when we fade in
		'			: We thread this feature
		_FadeDirection = pDirection
		' RunWorkerAsync throws if the worker is still busy, so call this again only after the
		' previous fade has finished.
		bwBackgroundWorker.RunWorkerAsync()
	End Sub

	Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		'Purpose	: This is the standard border we wrap tool windows in
		modFormBorder.Draw3dRoundBorder(Me, 0)
	End Sub

	Public Sub RefreshStatusLabels()
		' Purpose	: For status bar we want to force update at the end
		Me.lblStatus.Refresh()
		Me.lblCurrentFont.Refresh()
	End Sub

	Private Sub FadeBackground(ByVal bw As System.ComponentModel.BackgroundWorker)
		' Essentially this fades the background in 

		Dim currentOpacity As Single
		Dim startOpacity As Integer
		Dim opacityStep As Integer
		Dim finalOpacity As Integer

		' Default settings
		startOpacity = 0
		finalOpacity = 0
		opacityStep = 10

		Select Case _FadeDirection
			Case FadeDirection.FadeIn
				startOpacity = 0
				finalOpacity = 100
				opacityStep = 10
			Case FadeDirection.FadeOut
				startOpacity = 100
				finalOpacity = 0
				opacityStep = -10
		End Select


		' Fade in the tool window
		For currentOpacity = startOpacity To finalOpacity Step opacityStep
			SetOpacity(currentOpacity / 100)
			System.Threading.Thread.Sleep(_FadeInterval)
		Next
	End Sub
	Private Delegate Sub dSetOpacity(ByVal pOpacity As Double)
	Private Sub SetOpacity(ByVal pOpacity As Double)
		' Purpose		: This allows us to bypass cross threading
		' by sending this to the original caller
		If Me.InvokeRequired Then
			Dim d As New dSetOpacity(AddressOf SetOpacity)
			Me.Invoke(d, New Object() {pOpacity})
		Else
			Me.Opacity = pOpacity
		End If
	End Sub

	Private Sub bwBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwBackgroundWorker.DoWork

		Dim bw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

		FadeBackground(bw)
	End Sub

	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Me.Close()
	End Sub
#End Region
End Class
End Namespace
