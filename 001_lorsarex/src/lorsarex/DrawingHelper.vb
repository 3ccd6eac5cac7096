Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace lorsarex
''' <summary>
''' Builds rounded-rectangle paths. Every overload converts its arguments and calls the RectangleF
''' version.
''' </summary>
Public Class DrawingHelper

    ''' <summary>
    ''' Creates a GraphicsPath that can be used for drawing operations
    ''' or clipping.
    ''' </summary>
    ''' <param name="rect">The rectangle that defines the outer bounds
    ''' of the rectangle</param>
    ''' <param name="cornerradius">The corner radius</param>
    ''' <param name="roundedcorners">The corners that should be rounded</param>
    ''' <returns>A graphics path. The definition as follows: the returned
    ''' path starts from the top left corner and continues clockwise</returns>
    Public Overloads Shared Function RoundedRect(ByVal rect As RectangleF,
    Optional ByVal cornerradius As Integer = 5,
    Optional ByVal roundedcorners As Corner = Corner.All) As GraphicsPath
        Dim path As GraphicsPath = New GraphicsPath
        Dim x As Single
        Dim y As Single
        Dim width As Single
        Dim height As Single
        Dim radius As Integer
        ' get the values from the rectangle
        x = rect.X
        y = rect.Y
        width = rect.Width
        height = rect.Height
        ' Each arc sits in a 2*radius square, so the corners only fit when 2*radius is no more
        ' than the width and the height. A 20x20 rectangle allows a radius of up to 10.
        radius = cornerradius

        ' The path runs clockwise from the top-left corner. Each corner, rounded or square, starts
        ' and ends at the same points, so the edge lines join either way.
        path.StartFigure()

        ' topleft
        If (roundedcorners And Corner.TopLeft) Then
            ' GDI+ measures angles clockwise from the positive x-axis. 180 sweeping 90 runs from
            ' the left edge up to the top edge.
            path.AddArc(New RectangleF(x, y, 2 * radius, 2 * radius), 180, 90)
        Else
            ' A square corner is drawn as two lines meeting at the corner point, ending where the
            ' arc would.
            path.AddLine(New PointF(x, y + radius), New PointF(x, y))
            path.AddLine(New PointF(x, y), New PointF(x + radius, y))
        End If

        ' toprigt
        path.AddLine(New PointF(x + radius, y), New PointF(x + width - radius, y))

        If (roundedcorners And Corner.TopRight) Then
            ' 270 to 360 runs from the top edge to the right edge.
            path.AddArc(New RectangleF(x + width - 2 * radius, y,
            2 * radius, 2 * radius), 270, 90)
        Else
            path.AddLine(New PointF(x + width - radius, y), New PointF(x + width, y))
            path.AddLine(New PointF(x + width, y), New PointF(x + width, y + radius))
        End If

        ' bottomright
        path.AddLine(New PointF(x + width, y + radius),
        New PointF(x + width, y + height - radius))

        If (roundedcorners And Corner.BottomRight) Then
            ' 0 to 90 runs from the right edge to the bottom edge.
            path.AddArc(New RectangleF(x + width - 2 * radius, y + height - 2 * radius,
            2 * radius, 2 * radius), 0, 90)
        Else
            path.AddLine(New PointF(x + width, y + height - radius),
                         New PointF(x + width, y + height))
            path.AddLine(New PointF(x + width, y + height),
                         New PointF(x + width - radius, y + height))
        End If

        ' bottomleft
        path.AddLine(New PointF(x + width - radius, y + height),
                     New PointF(x + radius, y + height))

        If (roundedcorners And Corner.BottomLeft) Then
            ' 90 to 180 runs from the bottom edge to the left edge.
            path.AddArc(New RectangleF(x, y + height - 2 * radius,
                                       2 * radius, 2 * radius), 90, 90)
        Else
            path.AddLine(New PointF(x + radius, y + height), New PointF(x, y + height))
            path.AddLine(New PointF(x, y + height), New PointF(x, y + height - radius))
        End If

        ' The left edge goes back up. CloseFigure then joins it to the starting point.
        path.AddLine(New PointF(x, y + height - radius), New PointF(x, y + radius))

        path.CloseFigure()

        Return path
    End Function

    ''' <summary>
    ''' Creates a GraphicsPath that can be used for drawing operations
    ''' or clipping.
    ''' </summary>
    ''' <param name="location">The upper left rectangle corner</param>
    ''' <param name="size">The rectangle size</param>
    ''' <param name="cornerradius">The corner radius</param>
    ''' <param name="roundedcorners">The corners that should be rounded</param>
    ''' <returns>A graphics path. The definition as follows: the returned
    ''' path starts from the top left corner and continues clockwise</returns>
    Overloads Shared Function RoundedRect(ByVal location As Point, ByVal size As Size,
  Optional ByVal cornerradius As Integer = 5,
  Optional ByVal roundedcorners As Corner = Corner.All) As GraphicsPath
        ' Integer coordinates widen to Single without loss.
        Return RoundedRect(New RectangleF(location.X, location.Y, size.Width, size.Height), cornerradius, roundedcorners)
    End Function


    ''' <summary>
    ''' Creates a GraphicsPath that can be used for drawing operations
    ''' or clipping.
    ''' </summary>
    ''' <param name="x">The upper left x coordinate</param>
    ''' <param name="y">The upper left y coordinate</param>
    ''' <param name="width">The rectangle width</param>
    ''' <param name="height">The rectangle height</param>
    ''' <param name="cornerradius">The corner radius</param>
    ''' <param name="roundedcorners">The corners that should be rounded</param>
    ''' <returns>A graphics path. The definition as follows: the returned
    ''' path starts from the top left corner and continues clockwise</returns>
    Overloads Shared Function RoundedRect(ByVal x As Integer, ByVal y As Integer,
                                          ByVal width As Integer, ByVal height As Integer,
                                          Optional ByVal cornerradius As Integer = 5,
                                          Optional ByVal roundedcorners As Corner = Corner.All) As GraphicsPath
        Return RoundedRect(New RectangleF(x, y, width, height), cornerradius, roundedcorners)
    End Function

    ''' <summary>
    ''' Creates a GraphicsPath that can be used for drawing operations
    ''' or clipping.
    ''' </summary>
    ''' <param name="rect">The rectangle that defines the outer bounds
    ''' of the rectangle</param>
    ''' <param name="cornerradius">The corner radius</param>
    ''' <param name="roundedcorners">The corners that should be rounded</param>
    ''' <returns>A graphics path. The definition as follows: the returned
    ''' path starts from the top left corner and continues clockwise</returns>

    Overloads Shared Function RoundedRect(ByVal rect As Rectangle,
                                          Optional ByVal cornerradius As Integer = 5,
                                          Optional ByVal roundedcorners As Corner = Corner.All) As GraphicsPath
        Return RoundedRect(New RectangleF(rect.Left, rect.Top, rect.Width, rect.Height), cornerradius, roundedcorners)
    End Function

    ''' <summary>
    ''' Creates a GraphicsPath that can be used for drawing operations
    ''' or clipping.
    ''' </summary>
    ''' <param name="location">The upper left rectangle corner</param>
    ''' <param name="size">The rectangle size</param>
    ''' <param name="cornerradius">The corner radius</param>
    ''' <param name="roundedcorners">The corners that should be rounded</param>
    ''' <returns>A graphics path. The definition as follows: the returned
    ''' path starts from the top left corner and continues clockwise</returns>
    Overloads Shared Function RoundedRect(ByVal location As PointF, ByVal size As SizeF,
    Optional ByVal cornerradius As Integer = 5,
    Optional ByVal roundedcorners As Corner = Corner.All) As GraphicsPath
        Return RoundedRect(New RectangleF(location, size), cornerradius, roundedcorners)
    End Function


End Class
End Namespace
