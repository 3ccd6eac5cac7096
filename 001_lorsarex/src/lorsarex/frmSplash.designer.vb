Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblCurrentFont = New System.Windows.Forms.Label()
        Me.lblAppTitle = New System.Windows.Forms.Label()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.lblBuild = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.bwBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.lblLicensedTo = New System.Windows.Forms.Label()
        Me.lblLicensedToPrompt = New System.Windows.Forms.Label()
        Me.imgAlert = New System.Windows.Forms.PictureBox()
        Me.picApp = New System.Windows.Forms.PictureBox()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picApp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(78, 160)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(55, 13)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Welcome!"
        '
        'lblCurrentFont
        '
        Me.lblCurrentFont.AutoSize = True
        Me.lblCurrentFont.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentFont.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentFont.Location = New System.Drawing.Point(78, 179)
        Me.lblCurrentFont.Name = "lblCurrentFont"
        Me.lblCurrentFont.Size = New System.Drawing.Size(54, 13)
        Me.lblCurrentFont.TabIndex = 2
        Me.lblCurrentFont.Text = "Loading..."
        '
        'lblAppTitle
        '
        Me.lblAppTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblAppTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppTitle.ForeColor = System.Drawing.Color.Black
        Me.lblAppTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAppTitle.Location = New System.Drawing.Point(70, 21)
        Me.lblAppTitle.Name = "lblAppTitle"
        Me.lblAppTitle.Size = New System.Drawing.Size(325, 31)
        Me.lblAppTitle.TabIndex = 3
        Me.lblAppTitle.Text = "Printer’s Apprentice"
        Me.lblAppTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTag
        '
        Me.lblTag.AutoSize = True
        Me.lblTag.BackColor = System.Drawing.Color.Transparent
        Me.lblTag.ForeColor = System.Drawing.Color.Black
        Me.lblTag.Location = New System.Drawing.Point(18, 65)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.Size = New System.Drawing.Size(185, 13)
        Me.lblTag.TabIndex = 4
        Me.lblTag.Text = "Software for Windows XP/2000/Vista"
        Me.lblTag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBuild
        '
        Me.lblBuild.AutoSize = True
        Me.lblBuild.BackColor = System.Drawing.Color.Transparent
        Me.lblBuild.ForeColor = System.Drawing.Color.Black
        Me.lblBuild.Location = New System.Drawing.Point(18, 103)
        Me.lblBuild.Name = "lblBuild"
        Me.lblBuild.Size = New System.Drawing.Size(40, 13)
        Me.lblBuild.TabIndex = 6
        Me.lblBuild.Text = "lblBuild"
        Me.lblBuild.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.ForeColor = System.Drawing.Color.Black
        Me.lblCopyright.Location = New System.Drawing.Point(17, 84)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(61, 13)
        Me.lblCopyright.TabIndex = 8
        Me.lblCopyright.Text = "lblCopyright"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.Color.Transparent
        Me.picIcon.Location = New System.Drawing.Point(20, 153)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(48, 48)
        Me.picIcon.TabIndex = 9
        Me.picIcon.TabStop = False
        '
        'bwBackgroundWorker
        '
        '
        'lblLicensedTo
        '
        Me.lblLicensedTo.AutoSize = True
        Me.lblLicensedTo.BackColor = System.Drawing.Color.Transparent
        Me.lblLicensedTo.ForeColor = System.Drawing.Color.Black
        Me.lblLicensedTo.Location = New System.Drawing.Point(120, 122)
        Me.lblLicensedTo.Name = "lblLicensedTo"
        Me.lblLicensedTo.Size = New System.Drawing.Size(140, 13)
        Me.lblLicensedTo.TabIndex = 18
        Me.lblLicensedTo.Text = "Unlicensed Evaluation Copy"
        Me.lblLicensedTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLicensedToPrompt
        '
        Me.lblLicensedToPrompt.AutoSize = True
        Me.lblLicensedToPrompt.BackColor = System.Drawing.Color.Transparent
        Me.lblLicensedToPrompt.ForeColor = System.Drawing.Color.Black
        Me.lblLicensedToPrompt.Location = New System.Drawing.Point(17, 122)
        Me.lblLicensedToPrompt.Name = "lblLicensedToPrompt"
        Me.lblLicensedToPrompt.Size = New System.Drawing.Size(69, 13)
        Me.lblLicensedToPrompt.TabIndex = 17
        Me.lblLicensedToPrompt.Text = "Licensed To:"
        Me.lblLicensedToPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgAlert
        '
        Me.imgAlert.BackColor = System.Drawing.Color.Transparent
        Me.imgAlert.Image = My.Resources.Resources.redalert16_7
        Me.imgAlert.Location = New System.Drawing.Point(97, 121)
        Me.imgAlert.Name = "imgAlert"
        Me.imgAlert.Size = New System.Drawing.Size(16, 16)
        Me.imgAlert.TabIndex = 19
        Me.imgAlert.TabStop = False
        '
        'picApp
        '
        Me.picApp.Location = New System.Drawing.Point(20, 12)
        Me.picApp.Name = "picApp"
        Me.picApp.Size = New System.Drawing.Size(48, 48)
        Me.picApp.TabIndex = 20
        Me.picApp.TabStop = False
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(403, 218)
        Me.ControlBox = False
        Me.Controls.Add(Me.picApp)
        Me.Controls.Add(Me.imgAlert)
        Me.Controls.Add(Me.lblLicensedToPrompt)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblBuild)
        Me.Controls.Add(Me.lblTag)
        Me.Controls.Add(Me.lblAppTitle)
        Me.Controls.Add(Me.lblCurrentFont)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblLicensedTo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblCurrentFont As System.Windows.Forms.Label
    Friend WithEvents lblAppTitle As System.Windows.Forms.Label
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents lblBuild As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents bwBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblLicensedTo As System.Windows.Forms.Label
    Friend WithEvents lblLicensedToPrompt As System.Windows.Forms.Label
    Friend WithEvents imgAlert As System.Windows.Forms.PictureBox
    Friend WithEvents picApp As PictureBox
    Friend WithEvents picIcon As PictureBox
End Class
End Namespace
