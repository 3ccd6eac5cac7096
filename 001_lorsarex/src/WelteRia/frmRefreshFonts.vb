' Shows a progress dialog while fonts are read from the installed set, a folder or a font group.
' Setting DialogMode sets the heading, the icon, the visible controls and the form height. It also
' sets the bar height that the Paint handler uses to draw the background bands. The caller fills
' the labels and calls RefreshStatusLabels during its loop. Cancel only raises CancelClicked, so
' the caller decides how to stop.
Option Strict On
Option Explicit On 
Namespace WelteRia
Public Class frmRefreshFonts

	Public Event CancelClicked()
	Public Enum RefreshFontsDlgMode
		ReadInstalledFonts = 1
		ReadFolder
		ReadGroupFolder
	End Enum

	''' <summary>
	''' The setter does not run for this default, so the controls keep their designer state until
	''' DialogMode is assigned.
	''' </summary>
	Private _DialogMode As RefreshFontsDlgMode = RefreshFontsDlgMode.ReadInstalledFonts
	''' <summary>
	''' Each mode sets this so that Height minus the bar is 68 (152-84 and 115-47), which keeps the
	''' light top band the same size.
	''' </summary>
	Private _BlueBarHeight As Integer = 84
	Private _FadeInterval As Integer = 25

	Public Property DialogMode() As RefreshFontsDlgMode
		Get
			Return _DialogMode
		End Get
		Set(ByVal Value As RefreshFontsDlgMode)
			'
			'   This property is used to tell the form how to behave
			'   Use one of the three RefreshFontsDlgMode constants:
			'
			'      frmRefreshFonts.RefreshFontsDlgMode.ReadInstalledFonts
			'      frmRefreshFonts.RefreshFontsDlgMode.ReadFolder
			'      frmRefreshFonts.RefreshFontsDlgMode.ReadGroupFolder
			'
			'   for example:
			'
			'      Dim frm as frmRefreshFonts
			'
			'      frm = new frmRefreshFonts
			'      frm.DialogMode = frmRefreshFonts.RefreshFontsDlgMode.ReadGroupFolder
			'

			_DialogMode = Value
			' A setting value of 2 picks the simple icon set; any other value picks the XP-style
			' icons.
			Dim simpleicons As Boolean = (oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2)
			Select Case _DialogMode
				Case RefreshFontsDlgMode.ReadFolder
					lblMain.Text = "Reading fonts from folder"
					If simpleicons Then
						picIcon.Image = My.Resources.folder48
					Else
						picIcon.Image = My.Resources.xpfolder48
					End If
					lblFolder.Visible = True
					cmdCancel.Visible = True
					ProgressBar.Visible = True
					Height = 152
					_BlueBarHeight = 84

				Case RefreshFontsDlgMode.ReadInstalledFonts
					lblMain.Text = "Reading installed fonts"
					If simpleicons Then
						picIcon.Image = My.Resources.fontsfolder48
					Else
						picIcon.Image = My.Resources.xpfontsfolder48
					End If
					lblFolder.Visible = False
					cmdCancel.Visible = False
					ProgressBar.Visible = False
					Height = 115
					_BlueBarHeight = 47

				Case RefreshFontsDlgMode.ReadGroupFolder
					lblMain.Text = "Reading font group"
					If simpleicons Then
						picIcon.Image = My.Resources.foldergroup48
					Else
						picIcon.Image = My.Resources.xpfoldergroup48
					End If
					lblFolder.Visible = True
					cmdCancel.Visible = True
					' Group reading keeps Cancel available but shows no progress bar.
					ProgressBar.Visible = False
					Height = 152
					_BlueBarHeight = 84

			End Select
			Cursor = Cursors.Arrow
		End Set
	End Property

	''' <summary>
	''' Clears the labels so designer text never appears before the caller supplies real values.
	''' </summary>
	Private Sub frmRefreshFonts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		lblCurrentFile.Text = ""
		lblCurrentFont.Text = ""
		lblFolder.Text = ""
		lblStatus.Text = ""

		picIcon.BorderStyle = BorderStyle.None

		SetFormFont(Me, "Tahoma")
	End Sub

	Public Sub RefreshStatusLabels()
		'   refresh the status and font labels and allow windows 
		'   to process any pending events
		lblStatus.Refresh()
		lblCurrentFont.Refresh()
		lblCurrentFile.Refresh()
		' Pumping messages here lets a Cancel click run during the caller's long read loop, which
		' can re-enter form code.
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Paints three bands from the top: a light fill, a 5-pixel gradient strip, then the dark bar.
	''' With Height 152 and a bar of 84, these cover 0-63, 63-68 and 68-152.
	''' </summary>
	Private Sub frmSplash_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Dim color1 As Color = Color.FromArgb(0, 51, 153)
		Dim color2 As Color = Color.FromArgb(99, 117, 214)
		Dim whitecolor As Color = Color.FromArgb(210, 228, 240)
		Dim browncolor As Color = Color.FromArgb(47, 83, 175)

		Dim solidBrush1 As SolidBrush = New SolidBrush(color1)
		Dim solidBrush2 As SolidBrush = New SolidBrush(color2)
		Dim fbarheight As Integer = _BlueBarHeight
		Dim ShadowHeight As Integer = 5
		Dim g As Graphics = e.Graphics
		Dim r As Rectangle = New Rectangle(0, 0, Width, Height - (fbarheight + ShadowHeight))
		g.FillRectangle(solidBrush2, r)

		' The gradient spans half the width, and TileFlipX mirrors it, so the strip fades brown to
		' white and back across the whole form.
		Dim rr As Rectangle = New Rectangle(0, Height - (fbarheight + ShadowHeight), CInt(Me.Width / 2), 5)
		Dim rBrush As New System.Drawing.Drawing2D.LinearGradientBrush(rr, browncolor, whitecolor, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
		rBrush.WrapMode = Drawing2D.WrapMode.TileFlipX
		g.FillRectangle(rBrush, New Rectangle(0, Height - (fbarheight + ShadowHeight), Me.Width, 5))

		Dim t As Rectangle = New Rectangle(0, Height - fbarheight, Width, fbarheight)
		g.FillRectangle(solidBrush1, t)

		color1 = Nothing
		color2 = Nothing
		browncolor = Nothing
		browncolor = Nothing
		solidBrush1.Dispose()
		solidBrush1 = Nothing

		solidBrush2.Dispose()
		solidBrush2 = Nothing
		r = Nothing
		rr = Nothing
		t = Nothing
		rBrush.Dispose()
		rBrush = Nothing

	End Sub

	''' <summary>
	''' Draws through CreateGraphics outside the paint cycle, so the next repaint replaces it.
	''' </summary>
	Private Sub DrawGradient(ByVal color1 As Color, ByVal color2 As Color, ByVal mode As System.Drawing.Drawing2D.LinearGradientMode)
		Dim r As New RectangleF(0, 0, Width, Height)
		Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(r, color1, color2, mode)
		Dim g As Graphics = CreateGraphics()
		r = New RectangleF(0, 0, Width, Height)
		g.FillRectangle(brush, r)
		g.Dispose()
		brush.Dispose()
		brush = Nothing
	End Sub

	''' <summary>
	''' Only raises the event and does not close or hide the form.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		RaiseEvent CancelClicked()
	End Sub

End Class
End Namespace
