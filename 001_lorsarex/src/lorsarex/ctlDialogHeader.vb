Option Strict Off
Option Explicit On

Namespace lorsarex
''' <summary>
''' The white band across the top of a dialog: a 48 pixel icon, a bold title and a line or two of
''' text, with an etched line along its bottom edge.
''' </summary>
Public Class ctlDialogHeader

    Public Sub New()
        InitializeComponent()
        ' The etched line runs the full width, so a resize repaints the whole band.
        Me.ResizeRedraw = True
    End Sub

    ''' <summary>
    ''' Sets the title and the text under it.
    ''' </summary>
    Public Sub mSetText(ByVal pTitle As String, ByVal pText As String)
        lblTitle.Text = pTitle
        lblText.Text = pText
    End Sub

    ''' <summary>
    ''' Sets the icon, the title and the text under it.
    ''' </summary>
    Public Sub mSetPictureAndText(ByVal pPicture As Image, ByVal pTitle As String, ByVal pText As String)
        picIcon.Image = pPicture
        mSetText(pTitle, pText)
    End Sub

    Private Sub ctlDialogHeader_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, Me.Height - 2, Me.Width, 2), Border3DStyle.Etched, Border3DSide.Top)
    End Sub

End Class
End Namespace
