Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabColors
    Inherits ctlOptionsTabBase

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlOptionsTabColors))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboToolbarIcons = New System.Windows.Forms.ComboBox()
        Me.lblToolbarIcons = New System.Windows.Forms.Label()
        Me.cboToolbarStyle = New System.Windows.Forms.ComboBox()
        Me.lblToolstripStyle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tsSample = New System.Windows.Forms.ToolStrip()
        Me.tsbPrintNewX = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbPrintDD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrintAllFontsInFolderDD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrinterSetupDD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbInstallFonts = New System.Windows.Forms.ToolStripButton()
        Me.tsbUninstallFonts = New System.Windows.Forms.ToolStripButton()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboMenuStyle = New System.Windows.Forms.ComboBox()
        Me.lblMenuStyle = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdDefaultColors = New System.Windows.Forms.Button()
        Me.cmdColorText = New lorsarex.ctlColorButton()
        Me.cmdColor2 = New lorsarex.ctlColorButton()
        Me.cmdColor1 = New lorsarex.ctlColorButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pcSample = New lorsarex.PaneCaption()
        Me.dlgColor = New System.Windows.Forms.ColorDialog()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tsSample.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboToolbarIcons)
        Me.GroupBox1.Controls.Add(Me.lblToolbarIcons)
        Me.GroupBox1.Controls.Add(Me.cboToolbarStyle)
        Me.GroupBox1.Controls.Add(Me.lblToolstripStyle)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.cboMenuStyle)
        Me.GroupBox1.Controls.Add(Me.lblMenuStyle)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 176)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Menu && Toolbar Style"
        '
        'cboToolbarIcons
        '
        Me.cboToolbarIcons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolbarIcons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboToolbarIcons.Location = New System.Drawing.Point(101, 73)
        Me.cboToolbarIcons.Name = "cboToolbarIcons"
        Me.cboToolbarIcons.Size = New System.Drawing.Size(141, 21)
        Me.cboToolbarIcons.TabIndex = 13
        '
        'lblToolbarIcons
        '
        Me.lblToolbarIcons.AutoSize = True
        Me.lblToolbarIcons.Location = New System.Drawing.Point(17, 76)
        Me.lblToolbarIcons.Margin = New System.Windows.Forms.Padding(0)
        Me.lblToolbarIcons.Name = "lblToolbarIcons"
        Me.lblToolbarIcons.Size = New System.Drawing.Size(75, 13)
        Me.lblToolbarIcons.TabIndex = 12
        Me.lblToolbarIcons.Text = "Toolbar Icons:"
        '
        'cboToolbarStyle
        '
        Me.cboToolbarStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolbarStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboToolbarStyle.Location = New System.Drawing.Point(101, 46)
        Me.cboToolbarStyle.Name = "cboToolbarStyle"
        Me.cboToolbarStyle.Size = New System.Drawing.Size(141, 21)
        Me.cboToolbarStyle.TabIndex = 11
        '
        'lblToolstripStyle
        '
        Me.lblToolstripStyle.AutoSize = True
        Me.lblToolstripStyle.Location = New System.Drawing.Point(17, 49)
        Me.lblToolstripStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblToolstripStyle.Name = "lblToolstripStyle"
        Me.lblToolstripStyle.Size = New System.Drawing.Size(72, 13)
        Me.lblToolstripStyle.TabIndex = 10
        Me.lblToolstripStyle.Text = "Toolbar Style:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tsSample)
        Me.Panel1.Controls.Add(Me.MenuStrip1)
        Me.Panel1.Location = New System.Drawing.Point(20, 110)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(326, 50)
        Me.Panel1.TabIndex = 9
        '
        'tsSample
        '
        Me.tsSample.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsSample.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrintNewX, Me.tsbInstallFonts, Me.tsbUninstallFonts, Me.tsbRefresh})
        Me.tsSample.Location = New System.Drawing.Point(1, 24)
        Me.tsSample.Name = "tsSample"
        Me.tsSample.Padding = New System.Windows.Forms.Padding(10, 0, 1, 0)
        Me.tsSample.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsSample.Size = New System.Drawing.Size(322, 25)
        Me.tsSample.TabIndex = 6
        Me.tsSample.Text = "ToolStrip1"
        '
        'tsbPrintNewX
        '
        Me.tsbPrintNewX.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrintDD, Me.tsbPrintAllFontsInFolderDD, Me.tsbPrinterSetupDD})
        Me.tsbPrintNewX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintNewX.Name = "tsbPrintNewX"
        Me.tsbPrintNewX.Size = New System.Drawing.Size(80, 22)
        Me.tsbPrintNewX.Text = "Print Fonts"
        '
        'tsbPrintDD
        '
        Me.tsbPrintDD.Name = "tsbPrintDD"
        Me.tsbPrintDD.Size = New System.Drawing.Size(206, 22)
        Me.tsbPrintDD.Text = "Print..."
        '
        'tsbPrintAllFontsInFolderDD
        '
        Me.tsbPrintAllFontsInFolderDD.Name = "tsbPrintAllFontsInFolderDD"
        Me.tsbPrintAllFontsInFolderDD.Size = New System.Drawing.Size(206, 22)
        Me.tsbPrintAllFontsInFolderDD.Text = "Print All Fonts In Folder..."
        '
        'tsbPrinterSetupDD
        '
        Me.tsbPrinterSetupDD.Name = "tsbPrinterSetupDD"
        Me.tsbPrinterSetupDD.Size = New System.Drawing.Size(206, 22)
        Me.tsbPrinterSetupDD.Text = "Printer Setup..."
        '
        'tsbInstallFonts
        '
        Me.tsbInstallFonts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstallFonts.Name = "tsbInstallFonts"
        Me.tsbInstallFonts.Size = New System.Drawing.Size(74, 22)
        Me.tsbInstallFonts.Text = "Install Fonts"
        Me.tsbInstallFonts.ToolTipText = "Install Fonts"
        '
        'tsbUninstallFonts
        '
        Me.tsbUninstallFonts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUninstallFonts.Name = "tsbUninstallFonts"
        Me.tsbUninstallFonts.Size = New System.Drawing.Size(89, 22)
        Me.tsbUninstallFonts.Text = "Uninstall Fonts"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(50, 22)
        Me.tsbRefresh.Tag = "Refresh the font list"
        Me.tsbRefresh.Text = "Refresh"
        Me.tsbRefresh.ToolTipText = "Refresh font list"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem1, Me.ViewToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(1, 1)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(322, 23)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 19)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(39, 19)
        Me.ToolStripMenuItem1.Text = "Edit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 19)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'cboMenuStyle
        '
        Me.cboMenuStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMenuStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboMenuStyle.Location = New System.Drawing.Point(101, 19)
        Me.cboMenuStyle.Name = "cboMenuStyle"
        Me.cboMenuStyle.Size = New System.Drawing.Size(141, 21)
        Me.cboMenuStyle.TabIndex = 8
        '
        'lblMenuStyle
        '
        Me.lblMenuStyle.AutoSize = True
        Me.lblMenuStyle.Location = New System.Drawing.Point(17, 22)
        Me.lblMenuStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMenuStyle.Name = "lblMenuStyle"
        Me.lblMenuStyle.Size = New System.Drawing.Size(63, 13)
        Me.lblMenuStyle.TabIndex = 7
        Me.lblMenuStyle.Text = "Menu Style:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cmdDefaultColors)
        Me.GroupBox3.Controls.Add(Me.cmdColorText)
        Me.GroupBox3.Controls.Add(Me.cmdColor2)
        Me.GroupBox3.Controls.Add(Me.cmdColor1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.pcSample)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 216)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(369, 110)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Accent Colors"
        '
        'cmdDefaultColors
        '
        Me.cmdDefaultColors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDefaultColors.Location = New System.Drawing.Point(196, 60)
        Me.cmdDefaultColors.Name = "cmdDefaultColors"
        Me.cmdDefaultColors.Size = New System.Drawing.Size(119, 23)
        Me.cmdDefaultColors.TabIndex = 17
        Me.cmdDefaultColors.Text = "Use Default Colors"
        Me.cmdDefaultColors.UseVisualStyleBackColor = True
        '
        'cmdColorText
        '
        Me.cmdColorText.Location = New System.Drawing.Point(120, 75)
        Me.cmdColorText.Name = "cmdColorText"
        Me.cmdColorText.pArrowImage = CType(resources.GetObject("cmdColorText.pArrowImage"), System.Drawing.Image)
        Me.cmdColorText.pButtonState = lorsarex.ctlOfficeButton.ButtonState.Normal
        Me.cmdColorText.pColorForm = Nothing
        Me.cmdColorText.pDefaultColor = System.Drawing.Color.White
        Me.cmdColorText.pDrawNormalBorder = False
        Me.cmdColorText.pHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdColorText.pIsTransparent = True
        Me.cmdColorText.pSelectedColor = System.Drawing.Color.White
        Me.cmdColorText.Size = New System.Drawing.Size(35, 23)
        Me.cmdColorText.TabIndex = 16
        Me.cmdColorText.UseVisualStyleBackColor = True
        '
        'cmdColor2
        '
        Me.cmdColor2.Location = New System.Drawing.Point(120, 47)
        Me.cmdColor2.Name = "cmdColor2"
        Me.cmdColor2.pArrowImage = CType(resources.GetObject("cmdColor2.pArrowImage"), System.Drawing.Image)
        Me.cmdColor2.pButtonState = lorsarex.ctlOfficeButton.ButtonState.Normal
        Me.cmdColor2.pColorForm = Nothing
        Me.cmdColor2.pDefaultColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.cmdColor2.pDrawNormalBorder = False
        Me.cmdColor2.pHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdColor2.pIsTransparent = True
        Me.cmdColor2.pSelectedColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.cmdColor2.Size = New System.Drawing.Size(35, 23)
        Me.cmdColor2.TabIndex = 15
        Me.cmdColor2.UseVisualStyleBackColor = True
        '
        'cmdColor1
        '
        Me.cmdColor1.Location = New System.Drawing.Point(120, 19)
        Me.cmdColor1.Name = "cmdColor1"
        Me.cmdColor1.pArrowImage = CType(resources.GetObject("cmdColor1.pArrowImage"), System.Drawing.Image)
        Me.cmdColor1.pButtonState = lorsarex.ctlOfficeButton.ButtonState.Normal
        Me.cmdColor1.pColorForm = Nothing
        Me.cmdColor1.pDefaultColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.cmdColor1.pDrawNormalBorder = False
        Me.cmdColor1.pHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdColor1.pIsTransparent = True
        Me.cmdColor1.pSelectedColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.cmdColor1.Size = New System.Drawing.Size(35, 23)
        Me.cmdColor1.TabIndex = 14
        Me.cmdColor1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 80)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Text Color 1:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 52)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Gradient Color 2:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Gradient Color 1:"
        '
        'pcSample
        '
        Me.pcSample.AntiAlias = False
        Me.pcSample.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.pcSample.Location = New System.Drawing.Point(196, 30)
        Me.pcSample.Name = "pcSample"
        Me.pcSample.ShowCloseLink = False
        Me.pcSample.ShowHyperLink = False
        Me.pcSample.Size = New System.Drawing.Size(150, 20)
        Me.pcSample.TabIndex = 0
        Me.pcSample.Text = "Sample"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(121, 17)
        Me.lblTitle.TabIndex = 6
        Me.lblTitle.Text = "Menus && Colors"
        '
        'ctlOptionsTabColors
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.MinimumSize = New System.Drawing.Size(375, 460)
        Me.Name = "ctlOptionsTabColors"
        Me.Size = New System.Drawing.Size(375, 460)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tsSample.ResumeLayout(False)
        Me.tsSample.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboMenuStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblMenuStyle As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboToolbarStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblToolstripStyle As System.Windows.Forms.Label
    Friend WithEvents cboToolbarIcons As System.Windows.Forms.ComboBox
    Friend WithEvents lblToolbarIcons As System.Windows.Forms.Label
    Friend WithEvents pcSample As lorsarex.PaneCaption
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdColorText As lorsarex.ctlColorButton
    Friend WithEvents cmdColor2 As lorsarex.ctlColorButton
    Friend WithEvents cmdColor1 As lorsarex.ctlColorButton
    Friend WithEvents cmdDefaultColors As System.Windows.Forms.Button
    Friend WithEvents tsSample As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPrintNewX As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbPrintDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintAllFontsInFolderDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrinterSetupDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbInstallFonts As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUninstallFonts As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
