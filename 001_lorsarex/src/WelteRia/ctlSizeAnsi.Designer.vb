Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlSizeAnsi
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblANSI As System.Windows.Forms.Label
    Friend WithEvents tbANSI As System.Windows.Forms.TrackBar
    Friend WithEvents lblAnsiValue As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents tbFontSize As System.Windows.Forms.TrackBar
    Friend WithEvents cmdForeColor As ctlColorButton
    Friend WithEvents cmdBackColor As ctlColorButton
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents chkDropShadow As System.Windows.Forms.CheckBox
    Friend WithEvents lblFontSizeValue As System.Windows.Forms.Label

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
        Me.tbFontSize = New System.Windows.Forms.TrackBar()
        Me.tbANSI = New System.Windows.Forms.TrackBar()
        Me.lblAnsiValue = New System.Windows.Forms.Label()
        Me.lblFontSizeValue = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.chkDropShadow = New System.Windows.Forms.CheckBox()
        Me.cmdBackColor = New WelteRia.ctlColorButton()
        Me.cmdForeColor = New WelteRia.ctlColorButton()
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbANSI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(0, 7)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(55, 13)
        Me.lblFontSize.TabIndex = 0
        Me.lblFontSize.Text = "Point size:"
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
        Me.tbFontSize.Location = New System.Drawing.Point(63, 3)
        Me.tbFontSize.Maximum = 800
        Me.tbFontSize.Minimum = 8
        Me.tbFontSize.Name = "tbFontSize"
        Me.tbFontSize.Size = New System.Drawing.Size(239, 25)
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
        Me.tbANSI.Location = New System.Drawing.Point(63, 34)
        Me.tbANSI.Maximum = 255
        Me.tbANSI.Minimum = 33
        Me.tbANSI.Name = "tbANSI"
        Me.tbANSI.Size = New System.Drawing.Size(239, 25)
        Me.tbANSI.TabIndex = 3
        Me.tbANSI.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbANSI.Value = 56
        '
        'lblAnsiValue
        '
        Me.lblAnsiValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAnsiValue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnsiValue.Location = New System.Drawing.Point(290, 34)
        Me.lblAnsiValue.Name = "lblAnsiValue"
        Me.lblAnsiValue.Size = New System.Drawing.Size(33, 16)
        Me.lblAnsiValue.TabIndex = 5
        Me.lblAnsiValue.Text = "56"
        Me.lblAnsiValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFontSizeValue
        '
        Me.lblFontSizeValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSizeValue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontSizeValue.Location = New System.Drawing.Point(290, 7)
        Me.lblFontSizeValue.Name = "lblFontSizeValue"
        Me.lblFontSizeValue.Size = New System.Drawing.Size(33, 13)
        Me.lblFontSizeValue.TabIndex = 4
        Me.lblFontSizeValue.Text = "12"
        Me.lblFontSizeValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColor
        '
        Me.lblColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColor.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblColor.Location = New System.Drawing.Point(336, 7)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(34, 13)
        Me.lblColor.TabIndex = 8
        Me.lblColor.Text = "Color:"
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDropShadow
        '
        Me.chkDropShadow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDropShadow.AutoSize = True
        Me.chkDropShadow.Location = New System.Drawing.Point(337, 35)
        Me.chkDropShadow.Name = "chkDropShadow"
        Me.chkDropShadow.Size = New System.Drawing.Size(91, 17)
        Me.chkDropShadow.TabIndex = 9
        Me.chkDropShadow.Text = "Drop Shadow"
        Me.chkDropShadow.UseVisualStyleBackColor = True
        '
        'cmdBackColor
        '
        Me.cmdBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBackColor.Location = New System.Drawing.Point(414, 2)
        Me.cmdBackColor.Name = "cmdBackColor"
        Me.cmdBackColor.pArrowImage = CType(resources.GetObject("cmdBackColor.pArrowImage"), System.Drawing.Image)
        Me.cmdBackColor.pButtonState = WelteRia.ctlOfficeButton.ButtonState.Normal
        Me.cmdBackColor.pColorForm = Nothing
        Me.cmdBackColor.pDefaultColor = System.Drawing.Color.White
        Me.cmdBackColor.pDrawNormalBorder = False
        Me.cmdBackColor.pIsTransparent = True
        Me.cmdBackColor.pSelectedColor = System.Drawing.SystemColors.Window
        Me.cmdBackColor.Size = New System.Drawing.Size(35, 23)
        Me.cmdBackColor.TabIndex = 7
        Me.cmdBackColor.UseVisualStyleBackColor = True
        '
        'cmdForeColor
        '
        Me.cmdForeColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdForeColor.Location = New System.Drawing.Point(376, 2)
        Me.cmdForeColor.Name = "cmdForeColor"
        Me.cmdForeColor.pArrowImage = CType(resources.GetObject("cmdForeColor.pArrowImage"), System.Drawing.Image)
        Me.cmdForeColor.pButtonState = WelteRia.ctlOfficeButton.ButtonState.Normal
        Me.cmdForeColor.pColorForm = Nothing
        Me.cmdForeColor.pDefaultColor = System.Drawing.Color.Black
        Me.cmdForeColor.pDrawNormalBorder = False
        Me.cmdForeColor.pIsTransparent = True
        Me.cmdForeColor.pSelectedColor = System.Drawing.SystemColors.WindowText
        Me.cmdForeColor.Size = New System.Drawing.Size(35, 23)
        Me.cmdForeColor.TabIndex = 6
        Me.cmdForeColor.UseVisualStyleBackColor = True
        '
        'ctlSizeAnsi
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.chkDropShadow)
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
        Me.Size = New System.Drawing.Size(452, 60)
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbANSI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
