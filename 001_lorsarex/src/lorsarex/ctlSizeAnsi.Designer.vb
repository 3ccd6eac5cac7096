Namespace lorsarex
Partial Class ctlSizeAnsi
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSizeAnsi))
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblANSI = New System.Windows.Forms.Label()
        Me.tbFontSize = New Fusionbird.FusionToolkit.FusionTrackBar.FusionTrackBar()
        Me.tbANSI = New Fusionbird.FusionToolkit.FusionTrackBar.FusionTrackBar()
        Me.lblAnsiValue = New System.Windows.Forms.Label()
        Me.lblFontSizeValue = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.cboCharacterSet = New System.Windows.Forms.ComboBox()
        Me.cmdBackColor = New lorsarex.ctlColorButton()
        Me.cmdForeColor = New lorsarex.ctlColorButton()
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbANSI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(0, 7)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(30, 13)
        Me.lblFontSize.TabIndex = 0
        Me.lblFontSize.Text = "Size:"
        '
        'lblANSI
        '
        Me.lblANSI.AutoSize = True
        Me.lblANSI.Location = New System.Drawing.Point(0, 36)
        Me.lblANSI.Name = "lblANSI"
        Me.lblANSI.Size = New System.Drawing.Size(56, 13)
        Me.lblANSI.TabIndex = 1
        Me.lblANSI.Text = "Character:"
        '
        'tbFontSize
        '
        Me.tbFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFontSize.AutoSize = False
        Me.tbFontSize.Location = New System.Drawing.Point(136, 3)
        Me.tbFontSize.Maximum = 800
        Me.tbFontSize.Minimum = 8
        Me.tbFontSize.Name = "tbFontSize"
        Me.tbFontSize.Size = New System.Drawing.Size(120, 25)
        Me.tbFontSize.TabIndex = 2
        Me.tbFontSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbFontSize.Value = 8
        '
        'tbANSI
        '
        Me.tbANSI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbANSI.AutoSize = False
        Me.tbANSI.LargeChange = 10
        Me.tbANSI.Location = New System.Drawing.Point(136, 34)
        Me.tbANSI.Maximum = 255
        Me.tbANSI.Minimum = 33
        Me.tbANSI.Name = "tbANSI"
        Me.tbANSI.Size = New System.Drawing.Size(120, 25)
        Me.tbANSI.TabIndex = 3
        Me.tbANSI.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbANSI.Value = 56
        '
        'lblAnsiValue
        '
        Me.lblAnsiValue.AutoSize = True
        Me.lblAnsiValue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnsiValue.Location = New System.Drawing.Point(65, 36)
        Me.lblAnsiValue.Name = "lblAnsiValue"
        Me.lblAnsiValue.Size = New System.Drawing.Size(19, 13)
        Me.lblAnsiValue.TabIndex = 5
        Me.lblAnsiValue.Text = "56"
        '
        'lblFontSizeValue
        '
        Me.lblFontSizeValue.AutoSize = True
        Me.lblFontSizeValue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontSizeValue.Location = New System.Drawing.Point(65, 7)
        Me.lblFontSizeValue.Name = "lblFontSizeValue"
        Me.lblFontSizeValue.Size = New System.Drawing.Size(50, 13)
        Me.lblFontSizeValue.TabIndex = 4
        Me.lblFontSizeValue.Text = "12 points"
        '
        'lblColor
        '
        Me.lblColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColor.AutoSize = True
        Me.lblColor.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblColor.Location = New System.Drawing.Point(409, 7)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(34, 13)
        Me.lblColor.TabIndex = 8
        Me.lblColor.Text = "Color:"
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboCharacterSet
        '
        Me.cboCharacterSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCharacterSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharacterSet.FormattingEnabled = True
        Me.cboCharacterSet.Location = New System.Drawing.Point(262, 31)
        Me.cboCharacterSet.Name = "cboCharacterSet"
        Me.cboCharacterSet.Size = New System.Drawing.Size(260, 21)
        Me.cboCharacterSet.TabIndex = 9
        '
        'cmdBackColor
        '
        Me.cmdBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBackColor.Location = New System.Drawing.Point(487, 2)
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
        Me.cmdBackColor.TabIndex = 7
        Me.cmdBackColor.UseVisualStyleBackColor = True
        '
        'cmdForeColor
        '
        Me.cmdForeColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdForeColor.Location = New System.Drawing.Point(449, 2)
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
        Me.cmdForeColor.TabIndex = 6
        Me.cmdForeColor.UseVisualStyleBackColor = True
        '
        'ctlSizeAnsi
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cboCharacterSet)
        Me.Controls.Add(Me.tbANSI)
        Me.Controls.Add(Me.tbFontSize)
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.cmdBackColor)
        Me.Controls.Add(Me.cmdForeColor)
        Me.Controls.Add(Me.lblAnsiValue)
        Me.Controls.Add(Me.lblFontSizeValue)
        Me.Controls.Add(Me.lblANSI)
        Me.Controls.Add(Me.lblFontSize)
        Me.DoubleBuffered = True
        Me.Name = "ctlSizeAnsi"
        Me.Size = New System.Drawing.Size(525, 60)
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbANSI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblANSI As System.Windows.Forms.Label
    Friend WithEvents tbANSI As Fusionbird.FusionToolkit.FusionTrackBar.FusionTrackBar
    Friend WithEvents lblAnsiValue As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents tbFontSize As Fusionbird.FusionToolkit.FusionTrackBar.FusionTrackBar
    Friend WithEvents cmdForeColor As lorsarex.ctlColorButton
    Friend WithEvents cmdBackColor As lorsarex.ctlColorButton
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents cboCharacterSet As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontSizeValue As System.Windows.Forms.Label

End Class
End Namespace
