Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistryEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistryEdit))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblRegistryValueName = New System.Windows.Forms.Label()
        Me.lblRegistryValueData = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.cmdSelectFont = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(349, 7)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(349, 38)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblRegistryValueName
        '
        Me.lblRegistryValueName.AutoSize = True
        Me.lblRegistryValueName.Location = New System.Drawing.Point(12, 9)
        Me.lblRegistryValueName.Name = "lblRegistryValueName"
        Me.lblRegistryValueName.Size = New System.Drawing.Size(60, 13)
        Me.lblRegistryValueName.TabIndex = 2
        Me.lblRegistryValueName.Text = "Font name:"
        '
        'lblRegistryValueData
        '
        Me.lblRegistryValueData.AutoSize = True
        Me.lblRegistryValueData.Location = New System.Drawing.Point(12, 57)
        Me.lblRegistryValueData.Name = "lblRegistryValueData"
        Me.lblRegistryValueData.Size = New System.Drawing.Size(71, 13)
        Me.lblRegistryValueData.TabIndex = 3
        Me.lblRegistryValueData.Text = "Font file path:"
        '
        'txtValue
        '
        Me.txtValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValue.Location = New System.Drawing.Point(11, 25)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ReadOnly = True
        Me.txtValue.Size = New System.Drawing.Size(316, 20)
        Me.txtValue.TabIndex = 4
        '
        'txtData
        '
        Me.txtData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtData.Location = New System.Drawing.Point(12, 73)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(315, 20)
        Me.txtData.TabIndex = 5
        '
        'cmdSelectFont
        '
        Me.cmdSelectFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectFont.Location = New System.Drawing.Point(212, 99)
        Me.cmdSelectFont.Name = "cmdSelectFont"
        Me.cmdSelectFont.Size = New System.Drawing.Size(115, 25)
        Me.cmdSelectFont.TabIndex = 6
        Me.cmdSelectFont.Text = "Select Font File..."
        Me.cmdSelectFont.UseVisualStyleBackColor = True
        '
        'frmRegistryEdit
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(439, 137)
        Me.Controls.Add(Me.cmdSelectFont)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblRegistryValueData)
        Me.Controls.Add(Me.lblRegistryValueName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistryEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Registry Entry"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblRegistryValueName As System.Windows.Forms.Label
    Friend WithEvents lblRegistryValueData As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectFont As System.Windows.Forms.Button
End Class
End Namespace
