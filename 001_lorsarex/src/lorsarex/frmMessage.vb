' Paints a header banner for a font-installation message: a horizontal gradient band, a bold title
' with a wrapped message beside it, a white line under the band, and an etched divider near the
' bottom. The two fonts are created once as fields and reused on every repaint.
Namespace lorsarex
Public Class frmMessage

    Private oTitleFont As New Font(SystemFonts.DialogFont.FontFamily, 8, FontStyle.Bold, GraphicsUnit.Point)
    Private oTextFont As New Font(SystemFonts.DialogFont.FontFamily, 8, FontStyle.Regular, GraphicsUnit.Point)

    Private Sub frmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmMessage_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim br As Drawing.Drawing2D.LinearGradientBrush
        Dim height As Integer
        Dim rect As Drawing.Rectangle
        Dim bottomRect As Drawing.Rectangle
        Dim backColor As Color = Color.FromArgb(210, 228, 240)
        Dim foreColor As Color = Color.FromArgb(95, 126, 211)
        Dim message As String
        Dim tRect As Rectangle

        height = 54

        rect = New Rectangle(0, 0, Me.Width, height)
        ' The gradient runs across the band's full width, and TileFlipX mirrors it if the fill
        ' ever extends past the brush rectangle. A new brush is made on every paint, so it is
        ' disposed right after filling.
        br = New Drawing.Drawing2D.LinearGradientBrush(rect, foreColor, backColor, Drawing.Drawing2D.LinearGradientMode.Horizontal)
        br.WrapMode = Drawing2D.WrapMode.TileFlipX
        e.Graphics.FillRectangle(br, New Rectangle(0, 0, Me.Width, height))
        br.Dispose()

        ' The text box starts at x = 62 to line up with the title and stops 8 pixels short of the
        ' right edge (70 − 62). At 30 pixels tall starting at y = 19, it ends at 49, inside the
        ' 54-pixel band.
        tRect = New Rectangle(62, 19, Me.Width - 70, 30)
        message = "The fonts listed below will be installed. Use the ""Options"" tab to change advanced settings."
        e.Graphics.DrawString("Install Fonts", oTitleFont, Brushes.Black, 62, 4)
        e.Graphics.DrawString(message, oTextFont, Brushes.Black, tRect)
        ' The white line at y = 54 marks the bottom edge of the gradient band.
        e.Graphics.DrawLine(Pens.White, 0, height, Me.Width, height)
        ' Only the top edge is drawn, giving an etched divider 40 pixels above the client bottom.
        bottomRect = New Rectangle(0, Me.ClientRectangle.Bottom - 40, Me.Width, Me.ClientRectangle.Bottom - 40)
        ControlPaint.DrawBorder3D(e.Graphics, bottomRect, Border3DStyle.Etched, Border3DSide.Top)
    End Sub

End Class
End Namespace
