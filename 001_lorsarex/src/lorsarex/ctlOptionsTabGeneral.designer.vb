Namespace lorsarex
Partial Class ctlOptionsTabGeneral
    Inherits lorsarex.ctlOptionsTabBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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

    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblUserNameHelp As System.Windows.Forms.Label
    Friend WithEvents grpDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents chkDisplayFullPath As System.Windows.Forms.CheckBox
    Protected Friend WithEvents txtUserName As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblUserNameHelp = New System.Windows.Forms.Label
        Me.grpDisplay = New System.Windows.Forms.GroupBox
        Me.chkDisplayFullPath = New System.Windows.Forms.CheckBox
        Me.grpDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(0, 86)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(63, 13)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "User &Name:"
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(80, 83)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(170, 20)
        Me.txtUserName.TabIndex = 1
        '
        'lblUserNameHelp
        '
        Me.lblUserNameHelp.AutoSize = True
        Me.lblUserNameHelp.Location = New System.Drawing.Point(80, 109)
        Me.lblUserNameHelp.Name = "lblUserNameHelp"
        Me.lblUserNameHelp.Size = New System.Drawing.Size(170, 13)
        Me.lblUserNameHelp.TabIndex = 2
        Me.lblUserNameHelp.Text = "Enter text for use on printed output"
        '
        'grpDisplay
        '
        Me.grpDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDisplay.Controls.Add(Me.chkDisplayFullPath)
        Me.grpDisplay.Location = New System.Drawing.Point(3, 135)
        Me.grpDisplay.Name = "grpDisplay"
        Me.grpDisplay.Size = New System.Drawing.Size(247, 68)
        Me.grpDisplay.TabIndex = 3
        Me.grpDisplay.TabStop = False
        Me.grpDisplay.Text = "Display"
        '
        'chkDisplayFullPath
        '
        Me.chkDisplayFullPath.Location = New System.Drawing.Point(16, 43)
        Me.chkDisplayFullPath.Name = "chkDisplayFullPath"
        Me.chkDisplayFullPath.Size = New System.Drawing.Size(208, 16)
        Me.chkDisplayFullPath.TabIndex = 1
        Me.chkDisplayFullPath.Text = "Show full path for font files"
        '
        'ctlOptionsTabGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.grpDisplay)
        Me.Controls.Add(Me.lblUserNameHelp)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Name = "ctlOptionsTabGeneral"
        Me.Size = New System.Drawing.Size(317, 428)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.Controls.SetChildIndex(Me.lblUserName, 0)
        Me.Controls.SetChildIndex(Me.txtUserName, 0)
        Me.Controls.SetChildIndex(Me.lblUserNameHelp, 0)
        Me.Controls.SetChildIndex(Me.grpDisplay, 0)
        Me.grpDisplay.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
