Namespace WelteRia
''' <summary>
''' CustomGroupBox offers drawing groupbox controls themed or not
''' owner drawing
''' </summary>
Public Class CustomGroupBox
	Inherits System.Windows.Forms.Control

	Private innerRectangle As Rectangle = New Rectangle()
	Private state As VisualStyles.GroupBoxState = VisualStyles.GroupBoxState.Normal
	Private panel As New FlowLayoutPanel

	''' <summary>
	''' Standard constructor
	''' </summary>

	Public Sub New()
		Me.Size = New Size(200, 200)
		Me.Location = New Point(10, 10)
		Me.Controls.Add(panel)


		Me.Text = "CustomGroupBox"
		Me.Font = SystemFonts.IconTitleFont

		' The inner frame is inset 5 px at the sides and 15 px at the top to clear the caption. At
		' 200x200 it is 190x180 at (5,15). OnResize computes it again.
		innerRectangle.X = Me.ClientRectangle.X + 5
		innerRectangle.Y = Me.ClientRectangle.Y + 15
		innerRectangle.Width = Me.ClientRectangle.Width - 10
		innerRectangle.Height = Me.ClientRectangle.Height - 20

		panel.FlowDirection = FlowDirection.TopDown
		' The panel sits 5 px further inside the inner frame: (10,20), size 180x170.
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

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)
		GroupBoxRenderer.DrawGroupBox(e.Graphics, Me.ClientRectangle, Me.Text, Me.Font, Me.state)
		If Application.RenderWithVisualStyles Then
			' The second, captionless frame is drawn only when visual styles are on.
			GroupBoxRenderer.DrawGroupBox(e.Graphics, Me.innerRectangle, Me.state)
		End If
	End Sub

	Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
		MyBase.OnControlAdded(e)
		' Adding the panel in the constructor also raises this event. Without this check the panel
		' would be moved into itself.
		If e.Control Is panel Then Return
		' Every other child is moved into the flow panel, so children stack top to bottom.
		Me.Controls.Remove(e.Control)
		Me.panel.Controls.Add(e.Control)
	End Sub




End Class
End Namespace
