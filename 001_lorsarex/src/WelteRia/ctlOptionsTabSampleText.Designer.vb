Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabSampleText
    Inherits ctlOptionsTabBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtSample1 = New System.Windows.Forms.TextBox
        Me.lblSampleText1 = New System.Windows.Forms.Label
        Me.txtSample2 = New System.Windows.Forms.TextBox
        Me.lblSampleText2 = New System.Windows.Forms.Label
        Me.txtSample3 = New System.Windows.Forms.TextBox
        Me.lblSampleText3 = New System.Windows.Forms.Label
        Me.txtSample4 = New System.Windows.Forms.TextBox
        Me.lblSampleText4 = New System.Windows.Forms.Label
        Me.txtSample8 = New System.Windows.Forms.TextBox
        Me.lblSampleText8 = New System.Windows.Forms.Label
        Me.txtSample7 = New System.Windows.Forms.TextBox
        Me.lblSampleText7 = New System.Windows.Forms.Label
        Me.txtSample6 = New System.Windows.Forms.TextBox
        Me.lblSampleText6 = New System.Windows.Forms.Label
        Me.txtSample5 = New System.Windows.Forms.TextBox
        Me.lblSampleText5 = New System.Windows.Forms.Label
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(364, 52)
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(356, 44)
        Me.lblText.Text = "Enter custom sample text below. You can then choose to use these sample text line" & _
            "s in catalogs and sample sheets."
        '
        'txtSample1
        '
        Me.txtSample1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample1.Location = New System.Drawing.Point(102, 66)
        Me.txtSample1.Multiline = True
        Me.txtSample1.Name = "txtSample1"
        Me.txtSample1.Size = New System.Drawing.Size(263, 32)
        Me.txtSample1.TabIndex = 3
        '
        'lblSampleText1
        '
        Me.lblSampleText1.AutoSize = True
        Me.lblSampleText1.Location = New System.Drawing.Point(0, 69)
        Me.lblSampleText1.Name = "lblSampleText1"
        Me.lblSampleText1.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText1.TabIndex = 2
        Me.lblSampleText1.Text = "Sample Text &1:"
        '
        'txtSample2
        '
        Me.txtSample2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample2.Location = New System.Drawing.Point(102, 104)
        Me.txtSample2.Multiline = True
        Me.txtSample2.Name = "txtSample2"
        Me.txtSample2.Size = New System.Drawing.Size(263, 32)
        Me.txtSample2.TabIndex = 5
        '
        'lblSampleText2
        '
        Me.lblSampleText2.AutoSize = True
        Me.lblSampleText2.Location = New System.Drawing.Point(0, 107)
        Me.lblSampleText2.Name = "lblSampleText2"
        Me.lblSampleText2.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText2.TabIndex = 4
        Me.lblSampleText2.Text = "Sample Text &2:"
        '
        'txtSample3
        '
        Me.txtSample3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample3.Location = New System.Drawing.Point(102, 142)
        Me.txtSample3.Multiline = True
        Me.txtSample3.Name = "txtSample3"
        Me.txtSample3.Size = New System.Drawing.Size(263, 32)
        Me.txtSample3.TabIndex = 7
        '
        'lblSampleText3
        '
        Me.lblSampleText3.AutoSize = True
        Me.lblSampleText3.Location = New System.Drawing.Point(0, 145)
        Me.lblSampleText3.Name = "lblSampleText3"
        Me.lblSampleText3.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText3.TabIndex = 6
        Me.lblSampleText3.Text = "Sample Text &3:"
        '
        'txtSample4
        '
        Me.txtSample4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample4.Location = New System.Drawing.Point(102, 180)
        Me.txtSample4.Multiline = True
        Me.txtSample4.Name = "txtSample4"
        Me.txtSample4.Size = New System.Drawing.Size(263, 32)
        Me.txtSample4.TabIndex = 9
        '
        'lblSampleText4
        '
        Me.lblSampleText4.AutoSize = True
        Me.lblSampleText4.Location = New System.Drawing.Point(0, 183)
        Me.lblSampleText4.Name = "lblSampleText4"
        Me.lblSampleText4.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText4.TabIndex = 8
        Me.lblSampleText4.Text = "Sample Text &4:"
        '
        'txtSample8
        '
        Me.txtSample8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample8.Location = New System.Drawing.Point(102, 332)
        Me.txtSample8.Multiline = True
        Me.txtSample8.Name = "txtSample8"
        Me.txtSample8.Size = New System.Drawing.Size(263, 32)
        Me.txtSample8.TabIndex = 17
        '
        'lblSampleText8
        '
        Me.lblSampleText8.AutoSize = True
        Me.lblSampleText8.Location = New System.Drawing.Point(0, 335)
        Me.lblSampleText8.Name = "lblSampleText8"
        Me.lblSampleText8.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText8.TabIndex = 16
        Me.lblSampleText8.Text = "Sample Text &8:"
        '
        'txtSample7
        '
        Me.txtSample7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample7.Location = New System.Drawing.Point(102, 294)
        Me.txtSample7.Multiline = True
        Me.txtSample7.Name = "txtSample7"
        Me.txtSample7.Size = New System.Drawing.Size(263, 32)
        Me.txtSample7.TabIndex = 15
        '
        'lblSampleText7
        '
        Me.lblSampleText7.AutoSize = True
        Me.lblSampleText7.Location = New System.Drawing.Point(0, 297)
        Me.lblSampleText7.Name = "lblSampleText7"
        Me.lblSampleText7.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText7.TabIndex = 14
        Me.lblSampleText7.Text = "Sample Text &7:"
        '
        'txtSample6
        '
        Me.txtSample6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample6.Location = New System.Drawing.Point(102, 256)
        Me.txtSample6.Multiline = True
        Me.txtSample6.Name = "txtSample6"
        Me.txtSample6.Size = New System.Drawing.Size(263, 32)
        Me.txtSample6.TabIndex = 13
        '
        'lblSampleText6
        '
        Me.lblSampleText6.AutoSize = True
        Me.lblSampleText6.Location = New System.Drawing.Point(0, 259)
        Me.lblSampleText6.Name = "lblSampleText6"
        Me.lblSampleText6.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText6.TabIndex = 12
        Me.lblSampleText6.Text = "Sample Text &6:"
        '
        'txtSample5
        '
        Me.txtSample5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSample5.Location = New System.Drawing.Point(102, 218)
        Me.txtSample5.Multiline = True
        Me.txtSample5.Name = "txtSample5"
        Me.txtSample5.Size = New System.Drawing.Size(263, 32)
        Me.txtSample5.TabIndex = 11
        '
        'lblSampleText5
        '
        Me.lblSampleText5.AutoSize = True
        Me.lblSampleText5.Location = New System.Drawing.Point(0, 221)
        Me.lblSampleText5.Name = "lblSampleText5"
        Me.lblSampleText5.Size = New System.Drawing.Size(78, 13)
        Me.lblSampleText5.TabIndex = 10
        Me.lblSampleText5.Text = "Sample Text &5:"
        '
        'ctlOptionsTabSampleText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.txtSample8)
        Me.Controls.Add(Me.lblSampleText1)
        Me.Controls.Add(Me.lblSampleText8)
        Me.Controls.Add(Me.txtSample7)
        Me.Controls.Add(Me.txtSample6)
        Me.Controls.Add(Me.lblSampleText7)
        Me.Controls.Add(Me.txtSample5)
        Me.Controls.Add(Me.lblSampleText6)
        Me.Controls.Add(Me.txtSample4)
        Me.Controls.Add(Me.lblSampleText5)
        Me.Controls.Add(Me.txtSample3)
        Me.Controls.Add(Me.lblSampleText4)
        Me.Controls.Add(Me.txtSample2)
        Me.Controls.Add(Me.txtSample1)
        Me.Controls.Add(Me.lblSampleText3)
        Me.Controls.Add(Me.lblSampleText2)
        Me.Name = "ctlOptionsTabSampleText"
        Me.Size = New System.Drawing.Size(370, 382)
        Me.Controls.SetChildIndex(Me.lblSampleText2, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText3, 0)
        Me.Controls.SetChildIndex(Me.txtSample1, 0)
        Me.Controls.SetChildIndex(Me.txtSample2, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText4, 0)
        Me.Controls.SetChildIndex(Me.txtSample3, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText5, 0)
        Me.Controls.SetChildIndex(Me.txtSample4, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText6, 0)
        Me.Controls.SetChildIndex(Me.txtSample5, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText7, 0)
        Me.Controls.SetChildIndex(Me.txtSample6, 0)
        Me.Controls.SetChildIndex(Me.txtSample7, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText8, 0)
        Me.Controls.SetChildIndex(Me.lblSampleText1, 0)
        Me.Controls.SetChildIndex(Me.txtSample8, 0)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents txtSample1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText1 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText2 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample3 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText3 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText4 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample8 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText8 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample7 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText7 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample6 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText6 As System.Windows.Forms.Label
    Protected Friend WithEvents txtSample5 As System.Windows.Forms.TextBox
    Friend WithEvents lblSampleText5 As System.Windows.Forms.Label

End Class
End Namespace
