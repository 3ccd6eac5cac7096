Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblStatus As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblCurrentFont = New System.Windows.Forms.Label
        Me.tmrFade = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTag = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblBuild = New System.Windows.Forms.Label
        Me.lblCompany = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.bwBackgroundWorker = New System.ComponentModel.BackgroundWorker
        Me.lblLicensedTo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.imgAlert = New System.Windows.Forms.PictureBox
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(69, 189)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(204, 14)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Welcome!"
        '
        'lblCurrentFont
        '
        Me.lblCurrentFont.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentFont.ForeColor = System.Drawing.Color.White
        Me.lblCurrentFont.Location = New System.Drawing.Point(69, 203)
        Me.lblCurrentFont.Name = "lblCurrentFont"
        Me.lblCurrentFont.Size = New System.Drawing.Size(204, 14)
        Me.lblCurrentFont.TabIndex = 2
        Me.lblCurrentFont.Text = "Loading..."
        '
        'tmrFade
        '
        Me.tmrFade.Interval = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(317, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Printer’s Apprentice"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTag
        '
        Me.lblTag.BackColor = System.Drawing.Color.Transparent
        Me.lblTag.ForeColor = System.Drawing.Color.White
        Me.lblTag.Location = New System.Drawing.Point(8, 50)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.Size = New System.Drawing.Size(300, 14)
        Me.lblTag.TabIndex = 4
        Me.lblTag.Text = "Software for Windows XP/2000/Vista"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(8, 116)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(390, 14)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "lblVersion"
        '
        'lblBuild
        '
        Me.lblBuild.BackColor = System.Drawing.Color.Transparent
        Me.lblBuild.ForeColor = System.Drawing.Color.White
        Me.lblBuild.Location = New System.Drawing.Point(8, 130)
        Me.lblBuild.Name = "lblBuild"
        Me.lblBuild.Size = New System.Drawing.Size(390, 14)
        Me.lblBuild.TabIndex = 6
        Me.lblBuild.Text = "lblBuild"
        '
        'lblCompany
        '
        Me.lblCompany.BackColor = System.Drawing.Color.Transparent
        Me.lblCompany.ForeColor = System.Drawing.Color.White
        Me.lblCompany.Location = New System.Drawing.Point(8, 64)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(300, 14)
        Me.lblCompany.TabIndex = 7
        Me.lblCompany.Text = "lblAuthor"
        '
        'lblCopyright
        '
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.ForeColor = System.Drawing.Color.White
        Me.lblCopyright.Location = New System.Drawing.Point(8, 78)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(400, 14)
        Me.lblCopyright.TabIndex = 8
        Me.lblCopyright.Text = "lblCopyright"
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.Color.Transparent
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIcon.Location = New System.Drawing.Point(8, 180)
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
        Me.lblLicensedTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicensedTo.ForeColor = System.Drawing.Color.White
        Me.lblLicensedTo.Location = New System.Drawing.Point(108, 92)
        Me.lblLicensedTo.Name = "lblLicensedTo"
        Me.lblLicensedTo.Size = New System.Drawing.Size(140, 13)
        Me.lblLicensedTo.TabIndex = 18
        Me.lblLicensedTo.Text = "Unlicensed Evaluation Copy"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Licensed To:"
        '
        'imgAlert
        '
        Me.imgAlert.BackColor = System.Drawing.Color.Transparent
        Me.imgAlert.Image = My.Resources.Resources.redalert16
        Me.imgAlert.Location = New System.Drawing.Point(88, 91)
        Me.imgAlert.Name = "imgAlert"
        Me.imgAlert.Size = New System.Drawing.Size(16, 16)
        Me.imgAlert.TabIndex = 19
        Me.imgAlert.TabStop = False
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(466, 235)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgAlert)
        Me.Controls.Add(Me.lblLicensedTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.lblBuild)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblTag)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCurrentFont)
        Me.Controls.Add(Me.lblStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurrentFont As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblBuild As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents tmrFade As System.Windows.Forms.Timer
    Friend WithEvents bwBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblLicensedTo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents imgAlert As System.Windows.Forms.PictureBox
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
End Class
End Namespace
