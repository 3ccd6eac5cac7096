Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms

Namespace lorsarex
Public Class CustomGroupBox
    Inherits Control
    Private innerRectangle As New Rectangle()
    Private state As GroupBoxState = GroupBoxState.Normal
    'Use a panel for autolayouts
    Private panel As New System.Windows.Forms.FlowLayoutPanel()
    
    Public Sub New()
        MyBase.New()
        Me.Size = New Size(200, 200)
        Me.Location = New Point(10, 10)
        Me.Controls.Add(panel)
        Me.Text = "CustomGroupBox"
        Me.Font = SystemFonts.IconTitleFont

        ' These bounds are first computed here, from the 200x200 size set above: inner rectangle
        ' (5,15,190,180), panel at (10,20) sized 180x170. OnResize recomputes them.
        innerRectangle.X = Me.ClientRectangle.X + 5
        innerRectangle.Y = Me.ClientRectangle.Y + 15
        innerRectangle.Width = Me.ClientRectangle.Width - 10
        innerRectangle.Height = Me.ClientRectangle.Height - 20
        panel.FlowDirection = FlowDirection.TopDown
        panel.Location = New Point(innerRectangle.X + 5, innerRectangle.Y + 5)
        panel.Size = New Size(innerRectangle.Width - 10, innerRectangle.Height - 10)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        innerRectangle.X = Me.ClientRectangle.X + 5
        innerRectangle.Y = Me.ClientRectangle.Y + 15
        innerRectangle.Width = Me.ClientRectangle.Width - 10
        innerRectangle.Height = Me.ClientRectangle.Height - 20
        panel.Location = New Point(innerRectangle.X + 5, innerRectangle.Y + 5)
        panel.Size = New Size(innerRectangle.Width - 10, innerRectangle.Height - 10)
        Me.Invalidate()
    End Sub


    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        GroupBoxRenderer.DrawGroupBox(e.Graphics, Me.ClientRectangle, Me.Text, Me.Font, state)
        If Application.RenderWithVisualStyles Then
            ' The second, inner frame is drawn only when visual styles are on.
            GroupBoxRenderer.DrawGroupBox(e.Graphics, innerRectangle, Me.state)
        End If


    End Sub


    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
        'This actually moves the control to the panel its self as we add the 
        'props to the custom group box. The control becomes a child of the group panel
        'not the group box. IT seems much more before to get it working
        'this way.
        If Not e.Control Is panel Then
            ' The panel is skipped so it stays a direct child. Every other control is moved into
            ' the panel, so it is stacked top-down instead of placed by its own Location.
            Me.Controls.Remove(e.Control)
            panel.Controls.Add(e.Control)
        End If

    End Sub

End Class
End Namespace
