Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabAbout = New System.Windows.Forms.TabPage()
        Me.pnlUsage = New AlphaGradientPanel()
        Me.ColorWithAlpha3 = New ColorWithAlpha()
        Me.ColorWithAlpha4 = New ColorWithAlpha()
        Me.lnkUpgrade = New System.Windows.Forms.LinkLabel()
        Me.cmdRegsoft = New System.Windows.Forms.Button()
        Me.cmdPaypal = New System.Windows.Forms.Button()
        Me.lblUsage = New System.Windows.Forms.Label()
        Me.grpLicense = New System.Windows.Forms.GroupBox()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lnkProducer = New System.Windows.Forms.LinkLabel()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.tabContactUs = New System.Windows.Forms.TabPage()
        Me.lnkWeb = New System.Windows.Forms.LinkLabel()
        Me.lnkBlog = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabCredits = New System.Windows.Forms.TabPage()
        Me.lnkFolderMarker = New System.Windows.Forms.LinkLabel()
        Me.lnkTaskDialog = New System.Windows.Forms.LinkLabel()
        Me.lnkAngela = New System.Windows.Forms.LinkLabel()
        Me.lnkNickWaelti = New System.Windows.Forms.LinkLabel()
        Me.lnkExplorerTree = New System.Windows.Forms.LinkLabel()
        Me.tabSystem = New System.Windows.Forms.TabPage()
        Me.txtSysInfo = New System.Windows.Forms.TextBox()
        Me.tabDistribution = New System.Windows.Forms.TabPage()
        Me.txtDistribution = New System.Windows.Forms.TextBox()
        Me.tabWarrenty = New System.Windows.Forms.TabPage()
        Me.txtWarrenty = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.AlphaGradientPanel1 = New AlphaGradientPanel()
        Me.ColorWithAlpha1 = New ColorWithAlpha()
        Me.ColorWithAlpha2 = New ColorWithAlpha()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.tabMain.SuspendLayout()
        Me.tabAbout.SuspendLayout()
        Me.pnlUsage.SuspendLayout()
        Me.grpLicense.SuspendLayout()
        Me.tabContactUs.SuspendLayout()
        Me.tabCredits.SuspendLayout()
        Me.tabSystem.SuspendLayout()
        Me.tabDistribution.SuspendLayout()
        Me.tabWarrenty.SuspendLayout()
        Me.AlphaGradientPanel1.SuspendLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabAbout)
        Me.tabMain.Controls.Add(Me.tabContactUs)
        Me.tabMain.Controls.Add(Me.tabCredits)
        Me.tabMain.Controls.Add(Me.tabSystem)
        Me.tabMain.Controls.Add(Me.tabDistribution)
        Me.tabMain.Controls.Add(Me.tabWarrenty)
        Me.tabMain.Location = New System.Drawing.Point(82, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(424, 273)
        Me.tabMain.TabIndex = 0
        '
        'tabAbout
        '
        Me.tabAbout.Controls.Add(Me.pnlUsage)
        Me.tabAbout.Controls.Add(Me.grpLicense)
        Me.tabAbout.Controls.Add(Me.lnkProducer)
        Me.tabAbout.Controls.Add(Me.lblVersion)
        Me.tabAbout.Controls.Add(Me.lblCopyright)
        Me.tabAbout.Controls.Add(Me.lblTag)
        Me.tabAbout.Controls.Add(Me.lblTitle)
        Me.tabAbout.Location = New System.Drawing.Point(4, 22)
        Me.tabAbout.Name = "tabAbout"
        Me.tabAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbout.Size = New System.Drawing.Size(416, 247)
        Me.tabAbout.TabIndex = 0
        Me.tabAbout.Text = "About"
        Me.tabAbout.UseVisualStyleBackColor = True
        '
        'pnlUsage
        '
        Me.pnlUsage.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsage.Border = True
        Me.pnlUsage.BorderColor = System.Drawing.Color.Yellow
        Me.pnlUsage.Colors.Add(Me.ColorWithAlpha3)
        Me.pnlUsage.Colors.Add(Me.ColorWithAlpha4)
        Me.pnlUsage.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlUsage.Controls.Add(Me.lnkUpgrade)
        Me.pnlUsage.Controls.Add(Me.cmdRegsoft)
        Me.pnlUsage.Controls.Add(Me.cmdPaypal)
        Me.pnlUsage.Controls.Add(Me.lblUsage)
        Me.pnlUsage.CornerRadius = 3
        Me.pnlUsage.Corners = Corner.All
        Me.pnlUsage.Gradient = True
        Me.pnlUsage.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.pnlUsage.GradientOffset = 1.0!
        Me.pnlUsage.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlUsage.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlUsage.Grayscale = False
        Me.pnlUsage.Image = My.Resources.Resources.bluealert16
        Me.pnlUsage.ImageAlpha = 100
        Me.pnlUsage.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlUsage.ImagePosition = ImagePosition.TopLeft
        Me.pnlUsage.ImageSize = New System.Drawing.Size(16, 16)
        Me.pnlUsage.Location = New System.Drawing.Point(9, 121)
        Me.pnlUsage.Name = "pnlUsage"
        Me.pnlUsage.Rounded = True
        Me.pnlUsage.Size = New System.Drawing.Size(397, 116)
        Me.pnlUsage.TabIndex = 24
        '
        'ColorWithAlpha3
        '
        Me.ColorWithAlpha3.Alpha = 255
        Me.ColorWithAlpha3.Color = System.Drawing.Color.White
        Me.ColorWithAlpha3.Parent = Me.pnlUsage
        '
        'ColorWithAlpha4
        '
        Me.ColorWithAlpha4.Alpha = 255
        Me.ColorWithAlpha4.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ColorWithAlpha4.Parent = Me.pnlUsage
        '
        'lnkUpgrade
        '
        Me.lnkUpgrade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkUpgrade.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkUpgrade.Location = New System.Drawing.Point(27, 25)
        Me.lnkUpgrade.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkUpgrade.Name = "lnkUpgrade"
        Me.lnkUpgrade.Size = New System.Drawing.Size(358, 31)
        Me.lnkUpgrade.TabIndex = 28
        Me.lnkUpgrade.Text = "If you enjoy using this software, please purchase a license. Have a license for a" & _
            " previous version? Click here for upgrade information."
        '
        'cmdRegsoft
        '
        Me.cmdRegsoft.Image = My.Resources.Resources.creditcards125x30
        Me.cmdRegsoft.Location = New System.Drawing.Point(30, 61)
        Me.cmdRegsoft.Name = "cmdRegsoft"
        Me.cmdRegsoft.Size = New System.Drawing.Size(143, 46)
        Me.cmdRegsoft.TabIndex = 27
        Me.cmdRegsoft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRegsoft.UseVisualStyleBackColor = True
        '
        'cmdPaypal
        '
        Me.cmdPaypal.Image = My.Resources.Resources.paypal_mark_50x34
        Me.cmdPaypal.Location = New System.Drawing.Point(180, 61)
        Me.cmdPaypal.Name = "cmdPaypal"
        Me.cmdPaypal.Size = New System.Drawing.Size(143, 46)
        Me.cmdPaypal.TabIndex = 26
        Me.cmdPaypal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPaypal.UseVisualStyleBackColor = True
        '
        'lblUsage
        '
        Me.lblUsage.AutoSize = True
        Me.lblUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsage.Location = New System.Drawing.Point(25, 6)
        Me.lblUsage.Name = "lblUsage"
        Me.lblUsage.Size = New System.Drawing.Size(233, 13)
        Me.lblUsage.TabIndex = 21
        Me.lblUsage.Text = "This software is for evaluation use only."
        '
        'grpLicense
        '
        Me.grpLicense.Controls.Add(Me.lblLicense)
        Me.grpLicense.Location = New System.Drawing.Point(8, 129)
        Me.grpLicense.Name = "grpLicense"
        Me.grpLicense.Size = New System.Drawing.Size(324, 74)
        Me.grpLicense.TabIndex = 25
        Me.grpLicense.TabStop = False
        Me.grpLicense.Text = "Licensed To:"
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Location = New System.Drawing.Point(11, 35)
        Me.lblLicense.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(60, 13)
        Me.lblLicense.TabIndex = 5
        Me.lblLicense.Text = "lblLicensed"
        '
        'lnkProducer
        '
        Me.lnkProducer.AutoSize = True
        Me.lnkProducer.Location = New System.Drawing.Point(6, 76)
        Me.lnkProducer.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkProducer.Name = "lnkProducer"
        Me.lnkProducer.Size = New System.Drawing.Size(64, 13)
        Me.lnkProducer.TabIndex = 6
        Me.lnkProducer.TabStop = True
        Me.lnkProducer.Text = "lnkProducer"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(6, 58)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(52, 13)
        Me.lblVersion.TabIndex = 4
        Me.lblVersion.Text = "lblVersion"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.Location = New System.Drawing.Point(6, 94)
        Me.lblCopyright.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(61, 13)
        Me.lblCopyright.TabIndex = 3
        Me.lblCopyright.Text = "lblCopyright"
        '
        'lblTag
        '
        Me.lblTag.AutoSize = True
        Me.lblTag.Location = New System.Drawing.Point(6, 40)
        Me.lblTag.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.Size = New System.Drawing.Size(36, 13)
        Me.lblTag.TabIndex = 1
        Me.lblTag.Text = "lblTag"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(219, 25)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Printer’s Apprentice"
        '
        'tabContactUs
        '
        Me.tabContactUs.Controls.Add(Me.lnkWeb)
        Me.tabContactUs.Controls.Add(Me.lnkBlog)
        Me.tabContactUs.Controls.Add(Me.Label4)
        Me.tabContactUs.Controls.Add(Me.Label3)
        Me.tabContactUs.Controls.Add(Me.Label2)
        Me.tabContactUs.Controls.Add(Me.Label1)
        Me.tabContactUs.Location = New System.Drawing.Point(4, 22)
        Me.tabContactUs.Name = "tabContactUs"
        Me.tabContactUs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabContactUs.Size = New System.Drawing.Size(416, 247)
        Me.tabContactUs.TabIndex = 2
        Me.tabContactUs.Text = "Contact Us"
        Me.tabContactUs.UseVisualStyleBackColor = True
        '
        'lnkWeb
        '
        Me.lnkWeb.AutoSize = True
        Me.lnkWeb.Location = New System.Drawing.Point(129, 128)
        Me.lnkWeb.Name = "lnkWeb"
        Me.lnkWeb.Size = New System.Drawing.Size(118, 13)
        Me.lnkWeb.TabIndex = 5
        Me.lnkWeb.TabStop = True
        Me.lnkWeb.Text = "www.brightpath.example"
        '
        'lnkBlog
        '
        Me.lnkBlog.AutoSize = True
        Me.lnkBlog.Location = New System.Drawing.Point(129, 146)
        Me.lnkBlog.Name = "lnkBlog"
        Me.lnkBlog.Size = New System.Drawing.Size(114, 13)
        Me.lnkBlog.TabIndex = 4
        Me.lnkBlog.TabStop = True
        Me.lnkBlog.Text = "blog.brightpath.example"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(60, 146)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Blog:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(60, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Web Site:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(60, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(227, 41)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Brightpath Development" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "P.O. Box 100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Springfield, ST 00000"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(356, 44)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "We enjoy hearing from users of our software. If you have any comments, suggestion" & _
            "s or questions, please take the time to forward them to us."
        '
        'tabCredits
        '
        Me.tabCredits.Controls.Add(Me.lnkFolderMarker)
        Me.tabCredits.Controls.Add(Me.lnkTaskDialog)
        Me.tabCredits.Controls.Add(Me.lnkAngela)
        Me.tabCredits.Controls.Add(Me.lnkNickWaelti)
        Me.tabCredits.Controls.Add(Me.lnkExplorerTree)
        Me.tabCredits.Location = New System.Drawing.Point(4, 22)
        Me.tabCredits.Name = "tabCredits"
        Me.tabCredits.Size = New System.Drawing.Size(416, 247)
        Me.tabCredits.TabIndex = 6
        Me.tabCredits.Text = "Credits"
        Me.tabCredits.UseVisualStyleBackColor = True
        '
        'lnkFolderMarker
        '
        Me.lnkFolderMarker.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkFolderMarker.Location = New System.Drawing.Point(14, 142)
        Me.lnkFolderMarker.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkFolderMarker.Name = "lnkFolderMarker"
        Me.lnkFolderMarker.Size = New System.Drawing.Size(389, 51)
        Me.lnkFolderMarker.TabIndex = 10
        Me.lnkFolderMarker.Text = "Some folder icons courtesy of ArcticLine Software, producers of the FolderMark" & _
            "er, the best folder icon changing software available. Used with permission."
        '
        'lnkTaskDialog
        '
        Me.lnkTaskDialog.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkTaskDialog.Location = New System.Drawing.Point(14, 106)
        Me.lnkTaskDialog.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkTaskDialog.Name = "lnkTaskDialog"
        Me.lnkTaskDialog.Size = New System.Drawing.Size(389, 33)
        Me.lnkTaskDialog.TabIndex = 9
        Me.lnkTaskDialog.Text = "The TaskDialog component (pstaskdialog.dll) is courtesy of Harold Mercer. Used" & _
            " with permission." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lnkAngela
        '
        Me.lnkAngela.LinkArea = New System.Windows.Forms.LinkArea(77, 18)
        Me.lnkAngela.Location = New System.Drawing.Point(14, 18)
        Me.lnkAngela.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkAngela.Name = "lnkAngela"
        Me.lnkAngela.Size = New System.Drawing.Size(389, 33)
        Me.lnkAngela.TabIndex = 8
        Me.lnkAngela.TabStop = True
        Me.lnkAngela.Text = "Microsoft .NET Framework print preview research and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "application testing by" & _
            " Alice B. Carpenter."
        Me.lnkAngela.UseCompatibleTextRendering = True
        '
        'lnkNickWaelti
        '
        Me.lnkNickWaelti.LinkArea = New System.Windows.Forms.LinkArea(35, 13)
        Me.lnkNickWaelti.Location = New System.Drawing.Point(14, 51)
        Me.lnkNickWaelti.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkNickWaelti.Name = "lnkNickWaelti"
        Me.lnkNickWaelti.Size = New System.Drawing.Size(389, 32)
        Me.lnkNickWaelti.TabIndex = 7
        Me.lnkNickWaelti.TabStop = True
        Me.lnkNickWaelti.Text = "The gradient fills are courtesy of Martin Keller and his AlphaGradientPanel contro" & _
            "l. Used with permission." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lnkNickWaelti.UseCompatibleTextRendering = True
        '
        'lnkExplorerTree
        '
        Me.lnkExplorerTree.LinkArea = New System.Windows.Forms.LinkArea(41, 12)
        Me.lnkExplorerTree.Location = New System.Drawing.Point(14, 84)
        Me.lnkExplorerTree.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkExplorerTree.Name = "lnkExplorerTree"
        Me.lnkExplorerTree.Size = New System.Drawing.Size(389, 33)
        Me.lnkExplorerTree.TabIndex = 6
        Me.lnkExplorerTree.TabStop = True
        Me.lnkExplorerTree.Text = "The Explorer Tree control is courtesy of Tom Harrison. Used with permission." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lnkExplorerTree.UseCompatibleTextRendering = True
        '
        'tabSystem
        '
        Me.tabSystem.Controls.Add(Me.txtSysInfo)
        Me.tabSystem.Location = New System.Drawing.Point(4, 22)
        Me.tabSystem.Name = "tabSystem"
        Me.tabSystem.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSystem.Size = New System.Drawing.Size(416, 247)
        Me.tabSystem.TabIndex = 1
        Me.tabSystem.Text = "System"
        Me.tabSystem.UseVisualStyleBackColor = True
        '
        'txtSysInfo
        '
        Me.txtSysInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSysInfo.Location = New System.Drawing.Point(3, 3)
        Me.txtSysInfo.Multiline = True
        Me.txtSysInfo.Name = "txtSysInfo"
        Me.txtSysInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSysInfo.Size = New System.Drawing.Size(410, 241)
        Me.txtSysInfo.TabIndex = 0
        '
        'tabDistribution
        '
        Me.tabDistribution.Controls.Add(Me.txtDistribution)
        Me.tabDistribution.Location = New System.Drawing.Point(4, 22)
        Me.tabDistribution.Name = "tabDistribution"
        Me.tabDistribution.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDistribution.Size = New System.Drawing.Size(416, 247)
        Me.tabDistribution.TabIndex = 3
        Me.tabDistribution.Text = "Distribution"
        Me.tabDistribution.UseVisualStyleBackColor = True
        '
        'txtDistribution
        '
        Me.txtDistribution.BackColor = System.Drawing.SystemColors.Window
        Me.txtDistribution.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDistribution.Location = New System.Drawing.Point(3, 3)
        Me.txtDistribution.Multiline = True
        Me.txtDistribution.Name = "txtDistribution"
        Me.txtDistribution.ReadOnly = True
        Me.txtDistribution.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDistribution.Size = New System.Drawing.Size(410, 241)
        Me.txtDistribution.TabIndex = 1
        '
        'tabWarrenty
        '
        Me.tabWarrenty.Controls.Add(Me.txtWarrenty)
        Me.tabWarrenty.Location = New System.Drawing.Point(4, 22)
        Me.tabWarrenty.Name = "tabWarrenty"
        Me.tabWarrenty.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWarrenty.Size = New System.Drawing.Size(416, 247)
        Me.tabWarrenty.TabIndex = 4
        Me.tabWarrenty.Text = "Warranty"
        Me.tabWarrenty.UseVisualStyleBackColor = True
        '
        'txtWarrenty
        '
        Me.txtWarrenty.BackColor = System.Drawing.SystemColors.Window
        Me.txtWarrenty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWarrenty.Location = New System.Drawing.Point(3, 3)
        Me.txtWarrenty.Multiline = True
        Me.txtWarrenty.Name = "txtWarrenty"
        Me.txtWarrenty.ReadOnly = True
        Me.txtWarrenty.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWarrenty.Size = New System.Drawing.Size(410, 241)
        Me.txtWarrenty.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(206, 288)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.AlphaGradientPanel1.Border = True
        Me.AlphaGradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.AlphaGradientPanel1.Colors.Add(Me.ColorWithAlpha1)
        Me.AlphaGradientPanel1.Colors.Add(Me.ColorWithAlpha2)
        Me.AlphaGradientPanel1.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.AlphaGradientPanel1.Controls.Add(Me.picIcon)
        Me.AlphaGradientPanel1.CornerRadius = 3
        Me.AlphaGradientPanel1.Corners = Corner.TRTL
        Me.AlphaGradientPanel1.Gradient = True
        Me.AlphaGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.AlphaGradientPanel1.GradientOffset = 1.0!
        Me.AlphaGradientPanel1.GradientSize = New System.Drawing.Size(0, 0)
        Me.AlphaGradientPanel1.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.AlphaGradientPanel1.Grayscale = False
        Me.AlphaGradientPanel1.Image = Nothing
        Me.AlphaGradientPanel1.ImageAlpha = 75
        Me.AlphaGradientPanel1.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.AlphaGradientPanel1.ImagePosition = ImagePosition.TopLeft
        Me.AlphaGradientPanel1.ImageSize = New System.Drawing.Size(48, 48)
        Me.AlphaGradientPanel1.Location = New System.Drawing.Point(6, 6)
        Me.AlphaGradientPanel1.Name = "AlphaGradientPanel1"
        Me.AlphaGradientPanel1.Rounded = True
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(70, 271)
        Me.AlphaGradientPanel1.TabIndex = 3
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ColorWithAlpha1.Parent = Me.AlphaGradientPanel1
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.FromArgb(CType(CType(95, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.ColorWithAlpha2.Parent = Me.AlphaGradientPanel1
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.Color.Transparent
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIcon.Location = New System.Drawing.Point(11, 10)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(48, 48)
        Me.picIcon.TabIndex = 12
        Me.picIcon.TabStop = False
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 321)
        Me.Controls.Add(Me.AlphaGradientPanel1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Printer's Apprentice"
        Me.tabMain.ResumeLayout(False)
        Me.tabAbout.ResumeLayout(False)
        Me.tabAbout.PerformLayout()
        Me.pnlUsage.ResumeLayout(False)
        Me.pnlUsage.PerformLayout()
        Me.grpLicense.ResumeLayout(False)
        Me.grpLicense.PerformLayout()
        Me.tabContactUs.ResumeLayout(False)
        Me.tabContactUs.PerformLayout()
        Me.tabCredits.ResumeLayout(False)
        Me.tabSystem.ResumeLayout(False)
        Me.tabSystem.PerformLayout()
        Me.tabDistribution.ResumeLayout(False)
        Me.tabDistribution.PerformLayout()
        Me.tabWarrenty.ResumeLayout(False)
        Me.tabWarrenty.PerformLayout()
        Me.AlphaGradientPanel1.ResumeLayout(False)
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabAbout As System.Windows.Forms.TabPage
    Friend WithEvents tabSystem As System.Windows.Forms.TabPage
    Friend WithEvents tabContactUs As System.Windows.Forms.TabPage
    Friend WithEvents tabDistribution As System.Windows.Forms.TabPage
    Friend WithEvents tabWarrenty As System.Windows.Forms.TabPage
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents txtSysInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lnkBlog As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtDistribution As System.Windows.Forms.TextBox
    Friend WithEvents txtWarrenty As System.Windows.Forms.TextBox
    Friend WithEvents lnkProducer As System.Windows.Forms.LinkLabel
    Friend WithEvents tabCredits As System.Windows.Forms.TabPage
    Friend WithEvents lnkExplorerTree As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkNickWaelti As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAngela As System.Windows.Forms.LinkLabel
    Friend WithEvents AlphaGradientPanel1 As AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As ColorWithAlpha
    Friend WithEvents pnlUsage As AlphaGradientPanel
    Friend WithEvents lblUsage As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha3 As ColorWithAlpha
    Friend WithEvents ColorWithAlpha4 As ColorWithAlpha
    Friend WithEvents cmdRegsoft As System.Windows.Forms.Button
    Friend WithEvents cmdPaypal As System.Windows.Forms.Button
    Friend WithEvents grpLicense As System.Windows.Forms.GroupBox
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents lnkTaskDialog As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFolderMarker As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkUpgrade As System.Windows.Forms.LinkLabel
End Class
End Namespace
