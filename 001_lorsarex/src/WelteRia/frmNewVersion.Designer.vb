Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewVersion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdHomePage = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblAvailableVersion = New System.Windows.Forms.Label
        Me.txtChanges = New System.Windows.Forms.TextBox
        Me.cmdDownload = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlTop = New WelteRia.AlphaGradientPanel
        Me.ColorWithAlpha1 = New WelteRia.ColorWithAlpha
        Me.ColorWithAlpha2 = New WelteRia.ColorWithAlpha
        Me.lblText = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblCurrentVersion = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdHomePage
        '
        Me.cmdHomePage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHomePage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdHomePage.Location = New System.Drawing.Point(181, 362)
        Me.cmdHomePage.Name = "cmdHomePage"
        Me.cmdHomePage.Size = New System.Drawing.Size(148, 23)
        Me.cmdHomePage.TabIndex = 18
        Me.cmdHomePage.Text = "Goto pellevio.com"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(489, 362)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblAvailableVersion
        '
        Me.lblAvailableVersion.AutoSize = True
        Me.lblAvailableVersion.Location = New System.Drawing.Point(174, 97)
        Me.lblAvailableVersion.Name = "lblAvailableVersion"
        Me.lblAvailableVersion.Size = New System.Drawing.Size(95, 13)
        Me.lblAvailableVersion.TabIndex = 20
        Me.lblAvailableVersion.Text = "lblAvailableVersion"
        '
        'txtChanges
        '
        Me.txtChanges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChanges.BackColor = System.Drawing.Color.White
        Me.txtChanges.Location = New System.Drawing.Point(16, 140)
        Me.txtChanges.Multiline = True
        Me.txtChanges.Name = "txtChanges"
        Me.txtChanges.ReadOnly = True
        Me.txtChanges.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtChanges.Size = New System.Drawing.Size(553, 198)
        Me.txtChanges.TabIndex = 22
        '
        'cmdDownload
        '
        Me.cmdDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDownload.Location = New System.Drawing.Point(335, 362)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.Size = New System.Drawing.Size(148, 23)
        Me.cmdDownload.TabIndex = 24
        Me.cmdDownload.Text = "Download New Version"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(473, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Here is a list of recent changes. Click the ""Download New Version"" button to get" & _
            " the latest version."
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Border = True
        Me.pnlTop.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha1)
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha2)
        Me.pnlTop.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlTop.Controls.Add(Me.lblText)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.CornerRadius = 6
        Me.pnlTop.Corners = WelteRia.Corner.All
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Gradient = True
        Me.pnlTop.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.pnlTop.GradientOffset = 1.0!
        Me.pnlTop.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlTop.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlTop.Grayscale = False
        Me.pnlTop.Image = My.Resources.Resources.app48
        Me.pnlTop.ImageAlpha = 100
        Me.pnlTop.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.ImagePosition = WelteRia.ImagePosition.TopLeft
        Me.pnlTop.ImageSize = New System.Drawing.Size(48, 48)
        Me.pnlTop.Location = New System.Drawing.Point(1, 1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Rounded = True
        Me.pnlTop.Size = New System.Drawing.Size(578, 60)
        Me.pnlTop.TabIndex = 1
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ColorWithAlpha1.Parent = Me.pnlTop
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ColorWithAlpha2.Parent = Me.pnlTop
        '
        'lblText
        '
        Me.lblText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.ForeColor = System.Drawing.Color.White
        Me.lblText.Location = New System.Drawing.Point(52, 26)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(523, 24)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "lblText"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(52, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(195, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "There is a new version available!"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Your installed version:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Current version available:"
        '
        'lblCurrentVersion
        '
        Me.lblCurrentVersion.AutoSize = True
        Me.lblCurrentVersion.Location = New System.Drawing.Point(174, 74)
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        Me.lblCurrentVersion.Size = New System.Drawing.Size(91, 13)
        Me.lblCurrentVersion.TabIndex = 28
        Me.lblCurrentVersion.Text = "lblInstalledVersion"
        '
        'frmNewVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 395)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCurrentVersion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdDownload)
        Me.Controls.Add(Me.txtChanges)
        Me.Controls.Add(Me.lblAvailableVersion)
        Me.Controls.Add(Me.cmdHomePage)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmNewVersion"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Text = "New Version Available"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents pnlTop As WelteRia.AlphaGradientPanel
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha1 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As WelteRia.ColorWithAlpha
    Friend WithEvents cmdHomePage As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblAvailableVersion As System.Windows.Forms.Label
    Friend WithEvents txtChanges As System.Windows.Forms.TextBox
    Friend WithEvents cmdDownload As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentVersion As System.Windows.Forms.Label

End Class
End Namespace
