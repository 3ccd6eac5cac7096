Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSizeText
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblFontSize As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSizeText))
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.tbFontSize = New Fusionbird.FusionToolkit.FusionTrackBar.FusionTrackBar()
        Me.lblFontSizeValue = New System.Windows.Forms.Label()
        Me.txtSampleText = New System.Windows.Forms.TextBox()
        Me.rdoLowerCase = New System.Windows.Forms.RadioButton()
        Me.rdoUpperCase = New System.Windows.Forms.RadioButton()
        Me.rdoMixedCase = New System.Windows.Forms.RadioButton()
        Me.lblLetterCase = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.cmdBackColor = New lorsarex.ctlColorButton()
        Me.cmdForeColor = New lorsarex.ctlColorButton()
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(2, 7)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(30, 13)
        Me.lblFontSize.TabIndex = 0
        Me.lblFontSize.Text = "Size:"
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Location = New System.Drawing.Point(2, 57)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(65, 13)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Sample text:"
        '
        'tbFontSize
        '
        Me.tbFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFontSize.AutoSize = False
        Me.tbFontSize.Location = New System.Drawing.Point(150, 3)
        Me.tbFontSize.Maximum = 800
        Me.tbFontSize.Minimum = 8
        Me.tbFontSize.Name = "tbFontSize"
        Me.tbFontSize.Size = New System.Drawing.Size(126, 25)
        Me.tbFontSize.TabIndex = 2
        Me.tbFontSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbFontSize.Value = 8
        '
        'lblFontSizeValue
        '
        Me.lblFontSizeValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSizeValue.AutoSize = True
        Me.lblFontSizeValue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontSizeValue.Location = New System.Drawing.Point(79, 7)
        Me.lblFontSizeValue.Name = "lblFontSizeValue"
        Me.lblFontSizeValue.Size = New System.Drawing.Size(50, 13)
        Me.lblFontSizeValue.TabIndex = 4
        Me.lblFontSizeValue.Text = "12 points"
        '
        'txtSampleText
        '
        Me.txtSampleText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSampleText.Location = New System.Drawing.Point(80, 55)
        Me.txtSampleText.Multiline = True
        Me.txtSampleText.Name = "txtSampleText"
        Me.txtSampleText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSampleText.Size = New System.Drawing.Size(332, 45)
        Me.txtSampleText.TabIndex = 5
        Me.txtSampleText.Text = "Lorum Ipsum"
        '
        'rdoLowerCase
        '
        Me.rdoLowerCase.Location = New System.Drawing.Point(219, 29)
        Me.rdoLowerCase.Name = "rdoLowerCase"
        Me.rdoLowerCase.Size = New System.Drawing.Size(80, 17)
        Me.rdoLowerCase.TabIndex = 8
        Me.rdoLowerCase.Text = "Lower"
        Me.rdoLowerCase.UseVisualStyleBackColor = True
        '
        'rdoUpperCase
        '
        Me.rdoUpperCase.Location = New System.Drawing.Point(150, 29)
        Me.rdoUpperCase.Name = "rdoUpperCase"
        Me.rdoUpperCase.Size = New System.Drawing.Size(80, 17)
        Me.rdoUpperCase.TabIndex = 7
        Me.rdoUpperCase.Text = "Upper"
        Me.rdoUpperCase.UseVisualStyleBackColor = True
        '
        'rdoMixedCase
        '
        Me.rdoMixedCase.Checked = True
        Me.rdoMixedCase.Location = New System.Drawing.Point(82, 29)
        Me.rdoMixedCase.Name = "rdoMixedCase"
        Me.rdoMixedCase.Size = New System.Drawing.Size(80, 17)
        Me.rdoMixedCase.TabIndex = 6
        Me.rdoMixedCase.TabStop = True
        Me.rdoMixedCase.Text = "Mixed"
        Me.rdoMixedCase.UseVisualStyleBackColor = True
        '
        'lblLetterCase
        '
        Me.lblLetterCase.AutoSize = True
        Me.lblLetterCase.Location = New System.Drawing.Point(2, 30)
        Me.lblLetterCase.Name = "lblLetterCase"
        Me.lblLetterCase.Size = New System.Drawing.Size(63, 13)
        Me.lblLetterCase.TabIndex = 9
        Me.lblLetterCase.Text = "Letter case:"
        '
        'lblColor
        '
        Me.lblColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColor.AutoSize = True
        Me.lblColor.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblColor.Location = New System.Drawing.Point(298, 7)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(34, 13)
        Me.lblColor.TabIndex = 12
        Me.lblColor.Text = "Color:"
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBackColor
        '
        Me.cmdBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBackColor.Location = New System.Drawing.Point(376, 2)
        Me.cmdBackColor.Name = "cmdBackColor"
        Me.cmdBackColor.pArrowImage = CType(resources.GetObject("cmdBackColor.pArrowImage"), System.Drawing.Image)
        Me.cmdBackColor.pButtonState = lorsarex.ctlOfficeButton.ButtonState.Normal
        Me.cmdBackColor.pColorForm = Nothing
        Me.cmdBackColor.pDefaultColor = System.Drawing.Color.White
        Me.cmdBackColor.pDrawNormalBorder = False
        Me.cmdBackColor.pHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdBackColor.pIsTransparent = True
        Me.cmdBackColor.pSelectedColor = System.Drawing.SystemColors.Window
        Me.cmdBackColor.Size = New System.Drawing.Size(35, 23)
        Me.cmdBackColor.TabIndex = 11
        Me.cmdBackColor.UseVisualStyleBackColor = True
        '
        'cmdForeColor
        '
        Me.cmdForeColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdForeColor.Location = New System.Drawing.Point(338, 2)
        Me.cmdForeColor.Name = "cmdForeColor"
        Me.cmdForeColor.pArrowImage = CType(resources.GetObject("cmdForeColor.pArrowImage"), System.Drawing.Image)
        Me.cmdForeColor.pButtonState = lorsarex.ctlOfficeButton.ButtonState.Normal
        Me.cmdForeColor.pColorForm = Nothing
        Me.cmdForeColor.pDefaultColor = System.Drawing.Color.Black
        Me.cmdForeColor.pDrawNormalBorder = False
        Me.cmdForeColor.pHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdForeColor.pIsTransparent = True
        Me.cmdForeColor.pSelectedColor = System.Drawing.SystemColors.WindowText
        Me.cmdForeColor.Size = New System.Drawing.Size(35, 23)
        Me.cmdForeColor.TabIndex = 10
        Me.cmdForeColor.UseVisualStyleBackColor = True
        '
        'ctlSizeText
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.cmdBackColor)
        Me.Controls.Add(Me.cmdForeColor)
        Me.Controls.Add(Me.lblLetterCase)
        Me.Controls.Add(Me.rdoLowerCase)
        Me.Controls.Add(Me.rdoUpperCase)
        Me.Controls.Add(Me.rdoMixedCase)
        Me.Controls.Add(Me.txtSampleText)
        Me.Controls.Add(Me.lblFontSizeValue)
        Me.Controls.Add(Me.tbFontSize)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblFontSize)
        Me.DoubleBuffered = True
        Me.Name = "ctlSizeText"
        Me.Size = New System.Drawing.Size(415, 107)
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents tbFontSize As Fusionbird.FusionToolkit.FusionTrackBar.FusionTrackBar
    Friend WithEvents lblFontSizeValue As System.Windows.Forms.Label
    Friend WithEvents txtSampleText As System.Windows.Forms.TextBox
    Friend WithEvents rdoLowerCase As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUpperCase As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMixedCase As System.Windows.Forms.RadioButton
    Friend WithEvents lblLetterCase As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents cmdBackColor As lorsarex.ctlColorButton
    Friend WithEvents cmdForeColor As lorsarex.ctlColorButton
End Class
End Namespace
