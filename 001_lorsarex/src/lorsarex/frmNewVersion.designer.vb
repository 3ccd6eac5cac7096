Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNewVersion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cmdHomePage = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblAvailableVersion = New System.Windows.Forms.Label()
        Me.txtChanges = New System.Windows.Forms.TextBox()
        Me.cmdDownload = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInstalledPrompt = New System.Windows.Forms.Label()
        Me.lblCurrentPrompt = New System.Windows.Forms.Label()
        Me.lblCurrentVersion = New System.Windows.Forms.Label()
        Me.ctlDialogHeader = New lorsarex.ctlDialogHeader()
        Me.SuspendLayout()
        '
        'cmdHomePage
        '
        Me.cmdHomePage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHomePage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdHomePage.Location = New System.Drawing.Point(155, 407)
        Me.cmdHomePage.Name = "cmdHomePage"
        Me.cmdHomePage.Size = New System.Drawing.Size(170, 26)
        Me.cmdHomePage.TabIndex = 18
        Me.cmdHomePage.Text = "Printer's Apprentice Web Site"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(489, 407)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 26)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblAvailableVersion
        '
        Me.lblAvailableVersion.AutoSize = True
        Me.lblAvailableVersion.Location = New System.Drawing.Point(182, 100)
        Me.lblAvailableVersion.Name = "lblAvailableVersion"
        Me.lblAvailableVersion.Size = New System.Drawing.Size(95, 13)
        Me.lblAvailableVersion.TabIndex = 20
        Me.lblAvailableVersion.Text = "lblAvailableVersion"
        Me.lblAvailableVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtChanges
        '
        Me.txtChanges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChanges.BackColor = System.Drawing.Color.White
        Me.txtChanges.Location = New System.Drawing.Point(16, 158)
        Me.txtChanges.Multiline = True
        Me.txtChanges.Name = "txtChanges"
        Me.txtChanges.ReadOnly = True
        Me.txtChanges.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtChanges.Size = New System.Drawing.Size(553, 228)
        Me.txtChanges.TabIndex = 22
        '
        'cmdDownload
        '
        Me.cmdDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDownload.Location = New System.Drawing.Point(331, 407)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.Size = New System.Drawing.Size(152, 26)
        Me.cmdDownload.TabIndex = 24
        Me.cmdDownload.Text = "Download New Version"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 137)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(473, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Here is a list of recent changes. Click the ""Download New Version"" button to get" &
    " the latest version."
        '
        'lblInstalledPrompt
        '
        Me.lblInstalledPrompt.Location = New System.Drawing.Point(13, 74)
        Me.lblInstalledPrompt.Name = "lblInstalledPrompt"
        Me.lblInstalledPrompt.Size = New System.Drawing.Size(133, 13)
        Me.lblInstalledPrompt.TabIndex = 26
        Me.lblInstalledPrompt.Text = "Your installed version:"
        '
        'lblCurrentPrompt
        '
        Me.lblCurrentPrompt.Location = New System.Drawing.Point(13, 100)
        Me.lblCurrentPrompt.Name = "lblCurrentPrompt"
        Me.lblCurrentPrompt.Size = New System.Drawing.Size(152, 13)
        Me.lblCurrentPrompt.TabIndex = 27
        Me.lblCurrentPrompt.Text = "Current version available:"
        Me.lblCurrentPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrentVersion
        '
        Me.lblCurrentVersion.AutoSize = True
        Me.lblCurrentVersion.Location = New System.Drawing.Point(182, 74)
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        Me.lblCurrentVersion.Size = New System.Drawing.Size(91, 13)
        Me.lblCurrentVersion.TabIndex = 28
        Me.lblCurrentVersion.Text = "lblInstalledVersion"
        '
        'ctlDialogHeader
        '
        Me.ctlDialogHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDialogHeader.BackColor = System.Drawing.Color.White
        Me.ctlDialogHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlDialogHeader.Name = "ctlDialogHeader"
        Me.ctlDialogHeader.Size = New System.Drawing.Size(582, 60)
        Me.ctlDialogHeader.TabIndex = 29
        '
        'frmNewVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(580, 441)
        Me.ControlBox = False
        Me.Controls.Add(Me.ctlDialogHeader)
        Me.Controls.Add(Me.lblAvailableVersion)
        Me.Controls.Add(Me.lblCurrentVersion)
        Me.Controls.Add(Me.lblCurrentPrompt)
        Me.Controls.Add(Me.lblInstalledPrompt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdDownload)
        Me.Controls.Add(Me.txtChanges)
        Me.Controls.Add(Me.cmdHomePage)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmNewVersion"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowInTaskbar = False
        Me.Text = "Check for Updates"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdHomePage As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents lblAvailableVersion As Label
    Friend WithEvents txtChanges As TextBox
    Friend WithEvents cmdDownload As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblInstalledPrompt As Label
    Friend WithEvents lblCurrentPrompt As Label
    Friend WithEvents lblCurrentVersion As Label
    Friend WithEvents ctlDialogHeader As ctlDialogHeader
End Class
End Namespace
