Imports System.Runtime.InteropServices

Namespace lorsarex
Module modFormBorder
    ''' <summary>
    ''' Draws three nested rectangles straight onto the window handle, outside any Paint event.
    ''' </summary>
    Public Sub Draw3dRoundBorder(ByVal pForm As Form, ByVal pRadius As Integer)

        ' Declare some useful variables.
        Dim g As Graphics
        Dim rcClient As Rectangle
        Dim pnHoriz As Pen
        Dim rcHoriz As Rectangle
        Dim pnVert As Pen
        Dim rcVert As Rectangle

        ' Get the client rectangle.
        rcClient = pForm.ClientRectangle

        ' We need a graphics object to draw with.
        g = Graphics.FromHwnd(pForm.Handle)

        'Create the 3D effect
        pnHoriz = New Pen(SystemColors.ControlDark)
        pnVert = New Pen(SystemColors.ControlLight, 2)

        ' Next, we need to reduce the size of the area we've got a bit, 
        ' as we're not going to draw to include the border in our 
        ' client area given to the form, and draw a line all 
        ' the way around the form.
        rcClient.Width = rcClient.Width - 1
        rcClient.Height = rcClient.Height - 1

        g.DrawRectangle(pnHoriz, rcClient)

        ' Draw the second box.
        rcVert.X = rcClient.X + 3
        rcVert.Y = rcClient.Y + 3
        rcVert.Width = rcClient.Width - 5
        rcVert.Height = rcClient.Height - 5
        g.DrawRectangle(pnVert, rcVert)

        'Draw the third box.
        rcHoriz.X = rcClient.X + 4
        rcHoriz.Y = rcClient.Y + 4
        rcHoriz.Width = rcClient.Width - 8
        rcHoriz.Height = rcClient.Height - 8
        g.DrawRectangle(pnHoriz, rcHoriz)

        ' "Free" the pen.
        pnHoriz.Dispose()
        pnVert.Dispose()
        g.Dispose()
    End Sub
End Module
End Namespace
