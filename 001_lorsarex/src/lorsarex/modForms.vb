Imports System.Drawing.Drawing2D

Namespace lorsarex
Module modForms

	Public Sub PaintGradientTitleBar(ByVal e As PaintEventArgs, ByVal pForm As Form, pHeight As Integer, ByVal pTitleText As String, ByVal pInfoText As String)
		' taskdialog default colors
		' color_start=d2e4f0FF color_end=5f7ed3FF color_text=000000FF color_link=ffffffff

		Dim pStart As Color = Color.FromArgb(&HD2, &HE4, &HF0)
		Dim pEnd As Color = Color.FromArgb(&H5F, &H7E, &HD3)

		Dim pTitleFont As Font = New Font(SystemFonts.DialogFont.FontFamily, 8, FontStyle.Bold, GraphicsUnit.Point)
		Dim pInfoFont As Font = New Font(SystemFonts.DialogFont.FontFamily, 8, FontStyle.Regular, GraphicsUnit.Point)

		Dim rc As Rectangle = New Rectangle(0, 0, pForm.Width, pHeight)
		' The darker end colour sits at the left edge and the lighter start colour at the right.
		Dim lgbrBack As LinearGradientBrush = New LinearGradientBrush(rc, pEnd, pStart, LinearGradientMode.Horizontal)
		' TileFlipX mirrors the gradient rather than restarting it wherever painting runs past rc.
		lgbrBack.WrapMode = WrapMode.TileFlipX
		e.Graphics.FillRectangle(lgbrBack, New Rectangle(0, 0, pForm.Width, pHeight))
		' The line sits at y = pHeight, just below the filled band, which covers rows 0 to pHeight
		' - 1.
		e.Graphics.DrawLine(Pens.Black, 0, pHeight, pForm.Width, pHeight)

		' Text starts at x 62. For example, a form 400 wide gives an info box from x 62 to 392, 30
		' high from y 19.
		Dim rcInfo As Rectangle = New Rectangle(62, 19, pForm.Width - (70), 30)
		e.Graphics.DrawString(pTitleText, pTitleFont, Brushes.Black, 62, 4)
		e.Graphics.DrawString(pInfoText, pInfoFont, Brushes.Black, rcInfo)
		lgbrBack.Dispose()
		pTitleFont.Dispose()
		pInfoFont.Dispose()

	End Sub

	Public Sub PaintDialogButtonArea(ByVal e As PaintEventArgs, ByVal pForm As Form, ByVal pButton As Button)
		' This is the gap below the button. For example, client bottom 300 with button top 260 and
		' height 23 gives 17, placing the separator at y 243.
		Dim nButtonBottom As Integer = pForm.ClientRectangle.Bottom - (pButton.Top + pButton.Height)
		Dim rcPanel As Rectangle = Nothing
		Dim nWidth As Integer = 0
		Dim nHeight As Integer = 0
		Dim nLeft As Integer = 0
		Dim nTop As Integer = 0

		rcPanel = New Rectangle()

		' 3D separator bar on panel
		' Calculate ANCHOR point of REC panel, as far above the buttons as the buttons are above the bottom.
		nLeft = 0
		nTop = pButton.Top - nButtonBottom

		' calculate WIDTH of REC panel=clientarea width
		nWidth = pForm.ClientRectangle.Width

		' HEIGHT of REC panel
		nHeight = 4

		' create panel rectangle
		rcPanel = New Rectangle(nLeft, nTop, nWidth, nHeight)

		' Draw the border using same panel coordinates
		ControlPaint.DrawBorder3D(e.Graphics, rcPanel, Border3DStyle.Etched, Border3DSide.Top)
		rcPanel = New Rectangle()
	End Sub

	' 9/30/2017 leave content unchanged
	Public Sub SetFormFont(ByVal pForm As Form)
		Dim pFont As Font = SystemFonts.IconTitleFont
		Try
			' Any failure is ignored and the form keeps its previous font.
			pForm.Font = pFont
			pForm.Refresh()
		Catch ex As Exception
		End Try
	End Sub

	' 9/30/2017 leave content unchanged
	Public Sub SetContainerFont(ByVal pControl As Control)
		Dim pFont As Font = SystemFonts.IconTitleFont
		Dim sControl As String = ""

		' Recurses into nested containers, so every descendant gets the icon title font and loses
		' any bold or italic it had.
		For Each pControlItem As Control In pControl.Controls
			sControl = pControlItem.Name
			Try
				pControlItem.Font = pFont
				If pControlItem.Controls.Count > 0 Then
					SetContainerFont(pControlItem)
				End If
			Catch ex As Exception

			End Try
		Next
	End Sub
	
	Public Sub SetControlFont(ByVal pControl As Control, ByVal pForm As Form)
		' Set the font appropriately for the control's enclosing form
		Dim pControlBold As Boolean = pControl.Font.Bold
		Dim pControlItalic As Boolean = pControl.Font.Italic
		Dim pFont As Font = Nothing

		If pForm Is Nothing Then Exit Sub
		Try
			pFont = pForm.Font
			' Keeps the control's own style, such as bold or italic, but takes family and size
			' from the form's font.
			pControl.Font = New Font(pFont, pControl.Font.Style)
		Catch ex As Exception
		End Try
	End Sub

	' 9/30/2017 leave content unchanged
	Public Sub SetControlFont(ByVal pControl As Control)
		Dim pControlBold As Boolean = pControl.Font.Bold
		Dim pControlItalic As Boolean = pControl.Font.Italic
		Dim pFont As Font = SystemFonts.IconTitleFont
		Try
			' Keeps the control's own style but takes family and size from the icon title font.
			' Failures are ignored.
			pControl.Font = New Font(pFont, pControl.Font.Style)
		Catch ex As Exception
		End Try
	End Sub

End Module
End Namespace
