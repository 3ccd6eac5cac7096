Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabFontfiles
    Inherits WelteRia.ctlOptionsTabBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.grpSampleText = New System.Windows.Forms.GroupBox
        Me.cmdFolder = New System.Windows.Forms.Button
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.lbllPath = New System.Windows.Forms.Label
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.grpSampleText.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(415, 52)
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(407, 44)
        Me.lblText.Text = "Use these options to control how font groups work."
        '
        'grpSampleText
        '
        Me.grpSampleText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSampleText.Controls.Add(Me.cmdFolder)
        Me.grpSampleText.Controls.Add(Me.txtFolder)
        Me.grpSampleText.Controls.Add(Me.lbllPath)
        Me.grpSampleText.Location = New System.Drawing.Point(3, 61)
        Me.grpSampleText.Name = "grpSampleText"
        Me.grpSampleText.Size = New System.Drawing.Size(413, 134)
        Me.grpSampleText.TabIndex = 7
        Me.grpSampleText.TabStop = False
        Me.grpSampleText.Text = "General"
        '
        'cmdFolder
        '
        Me.cmdFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFolder.Location = New System.Drawing.Point(309, 23)
        Me.cmdFolder.Name = "cmdFolder"
        Me.cmdFolder.Size = New System.Drawing.Size(93, 23)
        Me.cmdFolder.TabIndex = 2
        Me.cmdFolder.Text = "Select Folder..."
        Me.cmdFolder.UseVisualStyleBackColor = True
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.Location = New System.Drawing.Point(114, 24)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(188, 20)
        Me.txtFolder.TabIndex = 1
        '
        'lbllPath
        '
        Me.lbllPath.AutoSize = True
        Me.lbllPath.Location = New System.Drawing.Point(13, 27)
        Me.lbllPath.Name = "lbllPath"
        Me.lbllPath.Size = New System.Drawing.Size(95, 13)
        Me.lbllPath.TabIndex = 0
        Me.lbllPath.Text = "Font Group Folder:"
        '
        'ctlOptionsTabFontfiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.grpSampleText)
        Me.Name = "ctlOptionsTabFontfiles"
        Me.Size = New System.Drawing.Size(421, 416)
        Me.Controls.SetChildIndex(Me.grpSampleText, 0)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.grpSampleText.ResumeLayout(False)
        Me.grpSampleText.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSampleText As System.Windows.Forms.GroupBox
    Friend WithEvents lbllPath As System.Windows.Forms.Label
    Friend WithEvents cmdFolder As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox

End Class
End Namespace
