' A SplitContainer that keeps its splitter at least 5 pixels thick and paints a small grip of dots
' at the centre of the splitter bar after the normal painting is done.
Namespace lorsarex


    Public Class cSplitContainer
        Inherits System.Windows.Forms.SplitContainer

        <System.ComponentModel.DefaultValue(GetType(Integer), "5"), System.ComponentModel.Description("Determines the thickness of the splitter.")> _
        Overridable Shadows Property SplitterWidth() As Integer
            Get
                Return MyBase.SplitterWidth
            End Get
            Set(ByVal value As Integer)
                ' Values below 5 are raised to 5, so setting 2 gives a 5-pixel splitter; this
                ' floor matches the declared default.
                If value < 5 Then
                    value = 5
                End If
                MyBase.SplitterWidth = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)

            Dim brush As Brush = SystemBrushes.ControlDarkDark
            Dim elementSize As Integer = 3

            ' Width / 2 is floating-point division, and the sum is rounded when it becomes an
            ' Integer: a bar with Left 100 and Width 5 gives 100 - 1 + 2.5 = 101.5, which rounds
            ' to 102.
            Dim x As Point = New Point(Me.SplitterRectangle.Left - 1 + Me.SplitterRectangle.Width / 2, _
                                       Me.SplitterRectangle.Top - 1 + Me.SplitterRectangle.Height / 2)

            x.Y -= 1 ' raise the dots by 1 pixel
            e.Graphics.FillEllipse(brush, x.X, x.Y, elementSize, elementSize)

            ' A horizontal splitter gets seven dots in a row, 4 pixels apart from -12 to +12. A
            ' vertical one gets three dots in a column at -10, 0 and +10.
            If Me.Orientation = System.Windows.Forms.Orientation.Horizontal Then
                e.Graphics.FillEllipse(brush, x.X - 12, x.Y, elementSize, elementSize)
                e.Graphics.FillEllipse(brush, x.X - 8, x.Y, elementSize, elementSize)
                e.Graphics.FillEllipse(brush, x.X - 4, x.Y, elementSize, elementSize)
                e.Graphics.FillEllipse(brush, x.X + 4, x.Y, elementSize, elementSize)
                e.Graphics.FillEllipse(brush, x.X + 8, x.Y, elementSize, elementSize)
                e.Graphics.FillEllipse(brush, x.X + 12, x.Y, elementSize, elementSize)
            Else
                e.Graphics.FillEllipse(brush, x.X, x.Y - 10, elementSize, elementSize)
                e.Graphics.FillEllipse(brush, x.X, x.Y + 10, elementSize, elementSize)
            End If
        End Sub
    End Class

End Namespace
