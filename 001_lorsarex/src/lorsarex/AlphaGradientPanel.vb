Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace lorsarex
''' <summary>
''' A panel filled with a gradient of semi-transparent colours (Colors), with optional rounded
''' corners, a border and a faded image in one corner.
''' </summary>
Public Class AlphaGradientPanel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Created in the constructor with this panel as owner and never replaced, since Colors has no
    ''' setter.
    ''' </summary>
    Private _Colors As ColorWithAlphaCollection
    Private _Border As Boolean = True
    Private _BorderColor As Color = SystemColors.ActiveBorder
    Private _ContentPadding As Padding = New Padding(0)
    Private _CornerRadius As Integer = 10
    Private _Corners As Corner = Corner.All
    Private _Rounded As Boolean = True
    Private _Gradient As Boolean = True
    Private _GradientMode As LinearGradientMode = LinearGradientMode.Vertical
    ''' <summary>
    ''' The share of the gradient length that the colours spread over; GradientOffset keeps it
    ''' between 0.01 and 1.
    ''' </summary>
    Private _GradientOffset As Single = 1.0!
    ''' <summary>
    ''' A width or height of zero means the brush spans the painted rectangle instead of a fixed
    ''' tile.
    ''' </summary>
    Private _GradientSize As Size = New Size(0, 0)
    Private _GradientWrapMode As WrapMode = WrapMode.Tile
    Private _Grayscale As Boolean = False
    Private _Image As Image = Nothing
    ''' <summary>
    ''' A percentage from 0 to 100, which DrawImage turns into an alpha factor.
    ''' </summary>
    Private _ImageAlpha As Integer = 75
    Private _ImagePadding As Padding = New Padding(5)
    Private _ImagePosition As ImagePosition = ImagePosition.BottomRight
    Private _ImageSize As Size = New Size(48, 48)

    Public Sub New()
        ' Passing Me lets the collection give new colours this panel as Parent, and repaint the
        ' panel when items are added or removed.
        _Colors = New ColorWithAlphaCollection(Me)
        ' UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer let OnPaint draw everything
        ' into a buffer without flicker. ResizeRedraw repaints the whole panel on resize, because
        ' the path, the gradient and the image position all depend on the size.
        ' SupportsTransparentBackColor allows a BackColor with alpha.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

#Region "properties"
    ''' <summary>
    ''' Content visibility makes the designer write out the items of the collection, which has no
    ''' setter, rather than the collection reference.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Colors() As ColorWithAlphaCollection
        Get
            Return _Colors
        End Get
    End Property

    Public Property Border() As Boolean
        Get
            Return _Border
        End Get
        Set(ByVal value As Boolean)
            _Border = value
            Invalidate()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            _BorderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The space left between the panel's edge and the painted area.
    ''' </summary>
    Public Property ContentPadding() As Padding
        Get
            Return _ContentPadding
        End Get
        Set(ByVal value As Padding)
            _ContentPadding = value
            Invalidate()
        End Set
    End Property

    Public Property CornerRadius() As Integer
        Get
            Return _CornerRadius
        End Get
        Set(ByVal value As Integer)
            _CornerRadius = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Which corners are rounded when Rounded is True.
    ''' </summary>
    Public Property Corners() As Corner
        Get
            Return _Corners
        End Get
        Set(ByVal value As Corner)
            _Corners = value
            Invalidate()
        End Set
    End Property

    Public Property Rounded() As Boolean
        Get
            Return _Rounded
        End Get
        Set(ByVal value As Boolean)
            _Rounded = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' False fills with the first colour alone.
    ''' </summary>
    Public Property Gradient() As Boolean
        Get
            Return _Gradient
        End Get
        Set(ByVal value As Boolean)
            _Gradient = value
            Invalidate()
        End Set
    End Property

    Public Property GradientMode() As LinearGradientMode
        Get
            Return _GradientMode
        End Get
        Set(ByVal value As LinearGradientMode)
            _GradientMode = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The share of the gradient's length the colours spread over, from 0 to 1; past it the last
    ''' colour holds.
    ''' </summary>
    Public Property GradientOffset() As Single
        Get
            Return _GradientOffset
        End Get
        Set(ByVal value As Single)
            ' The value is clamped to 0.01..1, so 1.5 becomes 1 and 0 becomes 0.01; the floor
            ' keeps the second colour stop above the first, which sits at 0.
            _GradientOffset = Math.Max(0.01!, Math.Min(1.0!, value))
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The size of one gradient tile; (0, 0) spans the whole panel.
    ''' </summary>
    Public Property GradientSize() As Size
        Get
            Return _GradientSize
        End Get
        Set(ByVal value As Size)
            _GradientSize = value
            Invalidate()
        End Set
    End Property

    Public Property GradientWrapMode() As WrapMode
        Get
            Return _GradientWrapMode
        End Get
        Set(ByVal value As WrapMode)
            _GradientWrapMode = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Paints the colours and the image in shades of grey.
    ''' </summary>
    Public Property Grayscale() As Boolean
        Get
            Return _Grayscale
        End Get
        Set(ByVal value As Boolean)
            _Grayscale = value
            Invalidate()
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            _Image = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The image's opacity in percent.
    ''' </summary>
    Public Property ImageAlpha() As Integer
        Get
            Return _ImageAlpha
        End Get
        Set(ByVal value As Integer)
            ' The value is clamped to 0..100; DrawImage divides it by 100 to get the alpha scale.
            _ImageAlpha = Math.Max(0, Math.Min(100, value))
            Invalidate()
        End Set
    End Property

    Public Property ImagePadding() As Padding
        Get
            Return _ImagePadding
        End Get
        Set(ByVal value As Padding)
            _ImagePadding = value
            Invalidate()
        End Set
    End Property

    Public Property ImagePosition() As ImagePosition
        Get
            Return _ImagePosition
        End Get
        Set(ByVal value As ImagePosition)
            _ImagePosition = value
            Invalidate()
        End Set
    End Property

    Public Property ImageSize() As Size
        Get
            Return _ImageSize
        End Get
        Set(ByVal value As Size)
            _ImageSize = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "painting"
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' The painted area is the client area less ContentPadding, made one pixel narrower and
        ' shorter so a one-pixel border on the right and bottom edges still falls inside the
        ' control; a 100 by 50 panel with no padding gives a 99 by 49 rectangle at (0, 0).
        Dim rc As New Rectangle(_ContentPadding.Left, _ContentPadding.Top, _
                                Me.Width - _ContentPadding.Horizontal - 1, Me.Height - _ContentPadding.Vertical - 1)
        ' Nothing is drawn when the padding leaves no room, and the early return also skips
        ' MyBase.OnPaint, so Paint handlers are not called either.
        If rc.Width <= 0 Or rc.Height <= 0 Then Exit Sub

        g.SmoothingMode = SmoothingMode.AntiAlias
        ' The same path shapes the fill and the border, so both follow the same corners.
        Using path As GraphicsPath = GetPath(rc)
            ' An empty Colors list leaves the area unfilled; this check is what lets GetFillBrush
            ' read the first colour without a guard of its own.
            If _Colors.Count > 0 Then
                Using br As Brush = GetFillBrush(rc)
                    g.FillPath(br, path)
                End Using
            End If
            ' The image goes over the fill and under the border, which is drawn last.
            If _Image IsNot Nothing Then DrawImage(g, rc)
            If _Border Then
                ' ToGray also applies to the border colour when Grayscale is on.
                Using pen As New Pen(ToGray(_BorderColor))
                    g.DrawPath(pen, path)
                End Using
            End If
        End Using
        MyBase.OnPaint(e)
    End Sub

    Private Function GetPath(ByVal rc As Rectangle) As GraphicsPath
        ' A rounded path needs both Rounded and a positive radius; otherwise a plain rectangle is
        ' used, so a radius of 0 gives square corners even when Rounded is True.
        If _Rounded And _CornerRadius > 0 Then
            Return DrawingHelper.RoundedRect(New RectangleF(rc.X, rc.Y, rc.Width, rc.Height), _CornerRadius, _Corners)
        End If
        Dim path As New GraphicsPath
        path.AddRectangle(rc)
        Return path
    End Function

    ''' <summary>
    ''' One colour, or no Gradient, gives a solid brush; more give a linear gradient that spreads
    ''' the colours evenly over GradientOffset of its length.
    ''' </summary>
    Private Function GetFillBrush(ByVal rc As Rectangle) As Brush
        ' The caller guarantees at least one colour. Since Count is 1 or more here, every case
        ' that passes this line has at least two colours, so the loop never divides by a Count - 1
        ' of zero.
        If Not _Gradient Or _Colors.Count = 1 Then Return New SolidBrush(ToGray(_Colors(0).ArgbColor))

        Dim rcBrush As Rectangle = rc
        ' A fixed GradientSize changes only the size and keeps rc's top-left corner, so the tile
        ' starts at the painted area's corner and WrapMode repeats it across the rest.
        If _GradientSize.Width > 0 And _GradientSize.Height > 0 Then rcBrush.Size = _GradientSize
        ' Black and White are placeholders; the InterpolationColors set below replace them.
        Dim br As New LinearGradientBrush(rcBrush, Color.Black, Color.White, _GradientMode)
        ' The blend has one stop more than there are colours: the extra stop at 1.0 repeats the
        ' last colour, so that colour holds from GradientOffset to the end.
        Dim blend As New ColorBlend(_Colors.Count + 1)
        For i As Integer = 0 To _Colors.Count - 1
            blend.Colors(i) = ToGray(_Colors(i).ArgbColor)
            ' Stops spread evenly from 0 to GradientOffset; with three colours and an offset of
            ' 0.6 the positions are 0, 0.3 and 0.6, and the extra stop then sits at 1.
            blend.Positions(i) = _GradientOffset * i / (_Colors.Count - 1)
        Next
        blend.Colors(_Colors.Count) = blend.Colors(_Colors.Count - 1)
        ' Capping the last colour's stop at 0.999 keeps it below the extra stop at 1.0 when
        ' GradientOffset is 1, so the positions stay strictly increasing: three colours give 0,
        ' 0.5, 0.999 and 1.
        blend.Positions(_Colors.Count - 1) = Math.Min(_GradientOffset, 0.999!)
        blend.Positions(_Colors.Count) = 1.0!
        br.InterpolationColors = blend
        br.WrapMode = _GradientWrapMode
        Return br
    End Function

    ''' <summary>
    ''' Draws the image at ImageSize in the corner ImagePosition names, ImagePadding in from the
    ''' edges, faded to ImageAlpha.
    ''' </summary>
    Private Sub DrawImage(ByVal g As Graphics, ByVal rc As Rectangle)
        Dim x As Integer
        Dim y As Integer
        ' The left and right cases anchor the image to the padded edges, and any other
        ' ImagePosition value centres it horizontally. For a 199-wide area at x 0, with an
        ' ImageSize width of 48 and right padding of 5, BottomRight gives x = 199 - 5 - 48 = 146.
        Select Case _ImagePosition
            Case ImagePosition.TopLeft, ImagePosition.BottomLeft
                x = rc.Left + _ImagePadding.Left
            Case ImagePosition.TopRight, ImagePosition.BottomRight
                x = rc.Right - _ImagePadding.Right - _ImageSize.Width
            Case Else
                x = rc.Left + (rc.Width - _ImageSize.Width) \ 2
        End Select
        ' The vertical position is chosen separately in the same way: top, bottom, or centred for
        ' any other value.
        Select Case _ImagePosition
            Case ImagePosition.TopLeft, ImagePosition.TopRight
                y = rc.Top + _ImagePadding.Top
            Case ImagePosition.BottomLeft, ImagePosition.BottomRight
                y = rc.Bottom - _ImagePadding.Bottom - _ImageSize.Height
            Case Else
                y = rc.Top + (rc.Height - _ImageSize.Height) \ 2
        End Select

        Dim cm As ColorMatrix
        If _Grayscale Then
            ' Each output R, G and B becomes 0.3 R + 0.59 G + 0.11 B of the source pixel. These
            ' are the same weights ToGray uses for the colours, so the image and the fill turn
            ' grey alike.
            cm = New ColorMatrix(New Single()() { _
                New Single() {0.3!, 0.3!, 0.3!, 0, 0}, New Single() {0.59!, 0.59!, 0.59!, 0, 0}, _
                New Single() {0.11!, 0.11!, 0.11!, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}})
        Else
            ' The identity matrix leaves the colours unchanged.
            cm = New ColorMatrix()
        End If
        ' Matrix33 scales each pixel's alpha, so an ImageAlpha of 75 draws the image at 0.75 of
        ' its own opacity.
        cm.Matrix33 = _ImageAlpha / 100.0!
        Using ia As New ImageAttributes
            ia.SetColorMatrix(cm)
            ' The whole source image is scaled into an ImageSize box at (x, y), whatever the
            ' image's own size.
            g.DrawImage(_Image, New Rectangle(x, y, _ImageSize.Width, _ImageSize.Height), _
                        0, 0, _Image.Width, _Image.Height, GraphicsUnit.Pixel, ia)
        End Using
    End Sub

    Private Function ToGray(ByVal c As Color) As Color
        If Not _Grayscale Then Return c
        ' The weights sum to 1, so n stays within 0..255. Pure red (255, 0, 0) gives 76.5, which
        ' CInt rounds to the even value 76. Alpha is kept unchanged.
        Dim n As Integer = CInt(c.R * 0.3 + c.G * 0.59 + c.B * 0.11)
        Return Color.FromArgb(c.A, n, n, n)
    End Function
#End Region

End Class
End Namespace
