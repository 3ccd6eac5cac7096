Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace lorsarex
''' <summary>
''' The caption bar over a pane: its text on a vertical gradient, with an optional close button at
''' the right that raises CloseClicked.
''' </summary>
Public Class PaneCaption
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' When True, the caption text is drawn with anti-aliasing instead of the system default.
    ''' </summary>
    Private _AntiAlias As Boolean = False
    Private _ShowCloseLink As Boolean = False
    Private _ShowHyperLink As Boolean = False
    Private _InactiveGradientHighColor As Color = Color.FromArgb(90, 135, 215)
    Private _InactiveGradientLowColor As Color = Color.FromArgb(3, 55, 145)
    Private _InactiveTextColor As Color = Color.White
    ''' <summary>
    ''' Records whether the pointer is over the close square, which makes the cross thicker and the
    ''' cursor a hand; only the mouse handlers change it.
    ''' </summary>
    Private _CloseHot As Boolean = False

    ''' <summary>
    ''' Raised when the close button is clicked.
    ''' </summary>
    Public Event CloseClicked()

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        ' The font is a bold 8.25-point face in the dialog font's family. The 15-pixel height also
        ' sets the close square's size, since CloseRect uses Height.
        Me.Font = New Font(SystemFonts.DialogFont.FontFamily, 8.25!, FontStyle.Bold)
        Me.Height = 15
    End Sub

#Region "properties"
    <DefaultValue(False)> _
    Public Property AntiAlias() As Boolean
        Get
            Return _AntiAlias
        End Get
        Set(ByVal value As Boolean)
            _AntiAlias = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property ShowCloseLink() As Boolean
        Get
            Return _ShowCloseLink
        End Get
        Set(ByVal value As Boolean)
            _ShowCloseLink = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True the caption text is drawn underlined, as a link.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property ShowHyperLink() As Boolean
        Get
            Return _ShowHyperLink
        End Get
        Set(ByVal value As Boolean)
            _ShowHyperLink = value
            Invalidate()
        End Set
    End Property

    Public Property InactiveGradientHighColor() As Color
        Get
            Return _InactiveGradientHighColor
        End Get
        Set(ByVal value As Color)
            _InactiveGradientHighColor = value
            Invalidate()
        End Set
    End Property

    Public Property InactiveGradientLowColor() As Color
        Get
            Return _InactiveGradientLowColor
        End Get
        Set(ByVal value As Color)
            _InactiveGradientLowColor = value
            Invalidate()
        End Set
    End Property

    Public Property InactiveTextColor() As Color
        Get
            Return _InactiveTextColor
        End Get
        Set(ByVal value As Color)
            _InactiveTextColor = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "painting"
    ''' <summary>
    ''' The square at the right end that holds the close button.
    ''' </summary>
    Private ReadOnly Property CloseRect() As Rectangle
        Get
            ' The square's side equals the control's height, so a 200 by 15 caption gives the
            ' square (185, 0, 15, 15). The text layout and the mouse handlers use the same
            ' rectangle.
            Return New Rectangle(Me.Width - Me.Height, 0, Me.Height, Me.Height)
        End Get
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        ' OnPaint draws Text, so a new caption needs a repaint.
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim rc As Rectangle = Me.ClientRectangle
        If rc.Width <= 0 Or rc.Height <= 0 Then Exit Sub

        ' The gradient runs from the high colour at the top to the low colour at the bottom of the
        ' whole client area, and the close button is drawn over it.
        Using br As New LinearGradientBrush(rc, _InactiveGradientHighColor, _InactiveGradientLowColor, LinearGradientMode.Vertical)
            g.FillRectangle(br, rc)
        End Using

        ' The text starts 2 pixels in and keeps 2 pixels clear on the right, plus the close square
        ' when it is shown: a caption 200 wide and 15 high with the close button gives a text
        ' width of 181.
        Dim rcText As New Rectangle(2, 0, rc.Width - 4 - IIf(_ShowCloseLink, Me.Height, 0), rc.Height)
        Dim oFont As Font = Me.Font
        ' The underlined font is a new object made for this paint only and disposed below; Me.Font
        ' itself is never disposed here.
        If _ShowHyperLink Then oFont = New Font(Me.Font, Me.Font.Style Or FontStyle.Underline)
        g.TextRenderingHint = IIf(_AntiAlias, TextRenderingHint.AntiAlias, TextRenderingHint.SystemDefault)
        Using brText As New SolidBrush(_InactiveTextColor), sf As New StringFormat
            sf.LineAlignment = StringAlignment.Center
            ' Long captions stay on one line and end in an ellipsis instead of wrapping.
            sf.Trimming = StringTrimming.EllipsisCharacter
            sf.FormatFlags = StringFormatFlags.NoWrap
            g.DrawString(Me.Text, oFont, brText, rcText, sf)
        End Using
        If _ShowHyperLink Then oFont.Dispose()

        If _ShowCloseLink Then
            Dim rcClose As Rectangle = CloseRect
            ' Shrinking the square by 4 on each side leaves the cross in a 7 by 7 square at (Width
            ' - 11, 4) when the height is 15.
            rcClose.Inflate(-4, -4)
            ' Apart from the cursor, the heavier stroke while the pointer is over the square is
            ' the only hover feedback.
            Using pen As New Pen(_InactiveTextColor, IIf(_CloseHot, 2.0!, 1.5!))
                ' Anti-aliasing is turned on only after the text is drawn, so it affects just the
                ' cross.
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.DrawLine(pen, rcClose.Left, rcClose.Top, rcClose.Right, rcClose.Bottom)
                g.DrawLine(pen, rcClose.Left, rcClose.Bottom, rcClose.Right, rcClose.Top)
            End Using
        End If
    End Sub
#End Region

#Region "mouse"
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' AndAlso skips the hit test when there is no close button, so the hot state stays False.
        Dim bHot As Boolean = _ShowCloseLink AndAlso CloseRect.Contains(e.Location)
        ' Only a change between inside and outside updates the cursor and repaints, so moves
        ' within one region cost nothing.
        If bHot <> _CloseHot Then
            _CloseHot = bHot
            Me.Cursor = IIf(bHot, Cursors.Hand, Cursors.Default)
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        ' The pointer can leave the control straight from the square without a move event outside
        ' it, so the hot state is also cleared here.
        If _CloseHot Then
            _CloseHot = False
            Me.Cursor = Cursors.Default
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' The test uses only where the left button is released, and only while the close button is
        ' shown.
        If _ShowCloseLink AndAlso e.Button = MouseButtons.Left AndAlso CloseRect.Contains(e.Location) Then
            RaiseEvent CloseClicked()
        End If
    End Sub
#End Region

End Class
End Namespace
