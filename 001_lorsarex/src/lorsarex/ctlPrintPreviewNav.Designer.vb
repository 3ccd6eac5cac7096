Namespace lorsarex
Partial Class ctlPrintPreviewNav
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.cmdPrev = New System.Windows.Forms.Button()
		Me.cmdFirst = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdLast = New System.Windows.Forms.Button()
		Me.txtPage = New System.Windows.Forms.TextBox()
		Me.cboLayout = New System.Windows.Forms.ComboBox()
		Me.lblPages = New System.Windows.Forms.Label()
		Me.lblZoom = New System.Windows.Forms.Label()
		Me.cboZoom = New System.Windows.Forms.ComboBox()
		Me.cmdRefresh = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'cmdPrev
		'
		Me.cmdPrev.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdPrev.Location = New System.Drawing.Point(44, 4)
		Me.cmdPrev.Name = "cmdPrev"
		Me.cmdPrev.Size = New System.Drawing.Size(30, 24)
		Me.cmdPrev.TabIndex = 25
		'
		'cmdFirst
		'
		Me.cmdFirst.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdFirst.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdFirst.Location = New System.Drawing.Point(10, 4)
		Me.cmdFirst.Name = "cmdFirst"
		Me.cmdFirst.Size = New System.Drawing.Size(30, 24)
		Me.cmdFirst.TabIndex = 26
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdNext.Location = New System.Drawing.Point(126, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(30, 24)
		Me.cmdNext.TabIndex = 28
		'
		'cmdLast
		'
		Me.cmdLast.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdLast.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdLast.Location = New System.Drawing.Point(160, 4)
		Me.cmdLast.Name = "cmdLast"
		Me.cmdLast.Size = New System.Drawing.Size(30, 24)
		Me.cmdLast.TabIndex = 27
		'
		'txtPage
		'
		Me.txtPage.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.txtPage.Location = New System.Drawing.Point(80, 6)
		Me.txtPage.Name = "txtPage"
		Me.txtPage.Size = New System.Drawing.Size(40, 20)
		Me.txtPage.TabIndex = 29
		Me.txtPage.Text = "1"
		'
		'cboLayout
		'
		Me.cboLayout.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cboLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboLayout.Items.AddRange(New Object() {"1", "2", "4", "6", "8", "10"})
		Me.cboLayout.Location = New System.Drawing.Point(246, 6)
		Me.cboLayout.Name = "cboLayout"
		Me.cboLayout.Size = New System.Drawing.Size(42, 21)
		Me.cboLayout.TabIndex = 30
		'
		'lblPages
		'
		Me.lblPages.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lblPages.AutoSize = true
		Me.lblPages.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblPages.Location = New System.Drawing.Point(198, 9)
		Me.lblPages.Name = "lblPages"
		Me.lblPages.Size = New System.Drawing.Size(40, 13)
		Me.lblPages.TabIndex = 31
		Me.lblPages.Text = "Pages:"
		'
		'lblZoom
		'
		Me.lblZoom.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.lblZoom.AutoSize = true
		Me.lblZoom.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblZoom.Location = New System.Drawing.Point(297, 9)
		Me.lblZoom.Name = "lblZoom"
		Me.lblZoom.Size = New System.Drawing.Size(37, 13)
		Me.lblZoom.TabIndex = 33
		Me.lblZoom.Text = "Zoom:"
		'
		'cboZoom
		'
		Me.cboZoom.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cboZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboZoom.Items.AddRange(New Object() {"Auto", "25%", "50%", "75%", "100%", "150%", "200%", "500%"})
		Me.cboZoom.Location = New System.Drawing.Point(343, 6)
		Me.cboZoom.Name = "cboZoom"
		Me.cboZoom.Size = New System.Drawing.Size(56, 21)
		Me.cboZoom.TabIndex = 32
		'
		'cmdRefresh
		'
		Me.cmdRefresh.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdRefresh.Image = Global.My.Resources.Resources.refresh16
		Me.cmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdRefresh.Location = New System.Drawing.Point(406, 6)
		Me.cmdRefresh.Name = "cmdRefresh"
		Me.cmdRefresh.Size = New System.Drawing.Size(84, 22)
		Me.cmdRefresh.TabIndex = 34
		Me.cmdRefresh.Text = "Refresh"
		Me.cmdRefresh.UseVisualStyleBackColor = true
		'
		'ctlPrintPreviewNav
		'
		Me.Controls.Add(Me.cmdRefresh)
		Me.Controls.Add(Me.lblZoom)
		Me.Controls.Add(Me.cboZoom)
		Me.Controls.Add(Me.lblPages)
		Me.Controls.Add(Me.cboLayout)
		Me.Controls.Add(Me.txtPage)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdLast)
		Me.Controls.Add(Me.cmdFirst)
		Me.Controls.Add(Me.cmdPrev)
		Me.Name = "ctlPrintPreviewNav"
		Me.Size = New System.Drawing.Size(497, 34)
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents cmdFirst As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents txtPage As System.Windows.Forms.TextBox
    Friend WithEvents cboLayout As System.Windows.Forms.ComboBox
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents cboZoom As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lblPages As System.Windows.Forms.Label
End Class
End Namespace
