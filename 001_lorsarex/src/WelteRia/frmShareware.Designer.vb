Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShareware
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShareware))
        Me.lblUsageCount = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblPara1 = New System.Windows.Forms.Label()
        Me.cmdPrintOrderForm = New System.Windows.Forms.Button()
        Me.cmdMoreInformation = New System.Windows.Forms.Button()
        Me.lblPara2 = New System.Windows.Forms.Label()
        Me.lblPara4 = New System.Windows.Forms.Label()
        Me.lblPara6 = New System.Windows.Forms.Label()
        Me.cmdKey = New System.Windows.Forms.Button()
        Me.cmdPaypal = New System.Windows.Forms.Button()
        Me.cmdRegsoft = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.tmrOKbutton = New System.Windows.Forms.Timer(Me.components)
        Me.lnkUpgrade = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlUsage = New WelteRia.AlphaGradientPanel()
        Me.ColorWithAlpha5 = New WelteRia.ColorWithAlpha()
        Me.ColorWithAlpha6 = New WelteRia.ColorWithAlpha()
        Me.lblDaysLeft = New System.Windows.Forms.Label()
        Me.lblUsage = New System.Windows.Forms.Label()
        Me.pnlTop = New WelteRia.AlphaGradientPanel()
        Me.ColorWithAlpha8 = New WelteRia.ColorWithAlpha()
        Me.ColorWithAlpha9 = New WelteRia.ColorWithAlpha()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ColorWithAlpha3 = New WelteRia.ColorWithAlpha()
        Me.ColorWithAlpha4 = New WelteRia.ColorWithAlpha()
        Me.Panel1.SuspendLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUsage.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUsageCount
        '
        Me.lblUsageCount.AutoSize = True
        Me.lblUsageCount.Location = New System.Drawing.Point(51, 526)
        Me.lblUsageCount.Name = "lblUsageCount"
        Me.lblUsageCount.Size = New System.Drawing.Size(76, 13)
        Me.lblUsageCount.TabIndex = 1
        Me.lblUsageCount.Text = "lblUsageCount"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(273, 6)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(107, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblPara1
        '
        Me.lblPara1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara1.Location = New System.Drawing.Point(53, 70)
        Me.lblPara1.Name = "lblPara1"
        Me.lblPara1.Size = New System.Drawing.Size(431, 44)
        Me.lblPara1.TabIndex = 5
        Me.lblPara1.Text = "Thank you for your interest in our software.  You are encouraged to use Printer's" & _
            " Apprentice to see if it fits your needs. And if you like the package, we hope y" & _
            "ou will purchase a license."
        '
        'cmdPrintOrderForm
        '
        Me.cmdPrintOrderForm.Image = My.Resources.Resources.printer32
        Me.cmdPrintOrderForm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrintOrderForm.Location = New System.Drawing.Point(315, 457)
        Me.cmdPrintOrderForm.Name = "cmdPrintOrderForm"
        Me.cmdPrintOrderForm.Padding = New System.Windows.Forms.Padding(10)
        Me.cmdPrintOrderForm.Size = New System.Drawing.Size(144, 46)
        Me.cmdPrintOrderForm.TabIndex = 6
        Me.cmdPrintOrderForm.Text = "Print Order Form"
        Me.cmdPrintOrderForm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrintOrderForm.UseVisualStyleBackColor = True
        '
        'cmdMoreInformation
        '
        Me.cmdMoreInformation.Location = New System.Drawing.Point(386, 6)
        Me.cmdMoreInformation.Name = "cmdMoreInformation"
        Me.cmdMoreInformation.Size = New System.Drawing.Size(107, 26)
        Me.cmdMoreInformation.TabIndex = 7
        Me.cmdMoreInformation.Text = "More Information"
        Me.cmdMoreInformation.UseVisualStyleBackColor = True
        '
        'lblPara2
        '
        Me.lblPara2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara2.Location = New System.Drawing.Point(53, 172)
        Me.lblPara2.Name = "lblPara2"
        Me.lblPara2.Size = New System.Drawing.Size(431, 30)
        Me.lblPara2.TabIndex = 8
        Me.lblPara2.Text = "If you continue to use this software after 30 days, you are required to purchase " & _
            "a licensed copy or remove it from your computer."
        '
        'lblPara4
        '
        Me.lblPara4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara4.Location = New System.Drawing.Point(53, 310)
        Me.lblPara4.Name = "lblPara4"
        Me.lblPara4.Size = New System.Drawing.Size(431, 70)
        Me.lblPara4.TabIndex = 11
        Me.lblPara4.Text = resources.GetString("lblPara4.Text")
        '
        'lblPara6
        '
        Me.lblPara6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara6.Location = New System.Drawing.Point(53, 395)
        Me.lblPara6.Name = "lblPara6"
        Me.lblPara6.Size = New System.Drawing.Size(208, 32)
        Me.lblPara6.TabIndex = 15
        Me.lblPara6.Text = "If you have purchased a license key, click this button to enter the key." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdKey
        '
        Me.cmdKey.Image = My.Resources.Resources.keys16
        Me.cmdKey.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdKey.Location = New System.Drawing.Point(280, 397)
        Me.cmdKey.Name = "cmdKey"
        Me.cmdKey.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.cmdKey.Size = New System.Drawing.Size(167, 26)
        Me.cmdKey.TabIndex = 16
        Me.cmdKey.Text = "Enter License Key"
        Me.cmdKey.UseVisualStyleBackColor = True
        '
        'cmdPaypal
        '
        Me.cmdPaypal.Image = My.Resources.Resources.paypal_mark_50x34
        Me.cmdPaypal.Location = New System.Drawing.Point(202, 457)
        Me.cmdPaypal.Name = "cmdPaypal"
        Me.cmdPaypal.Size = New System.Drawing.Size(107, 46)
        Me.cmdPaypal.TabIndex = 24
        Me.cmdPaypal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPaypal.UseVisualStyleBackColor = True
        '
        'cmdRegsoft
        '
        Me.cmdRegsoft.Image = My.Resources.Resources.creditcards125x30
        Me.cmdRegsoft.Location = New System.Drawing.Point(52, 457)
        Me.cmdRegsoft.Name = "cmdRegsoft"
        Me.cmdRegsoft.Size = New System.Drawing.Size(144, 46)
        Me.cmdRegsoft.TabIndex = 25
        Me.cmdRegsoft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRegsoft.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Panel1.Controls.Add(Me.picLoading)
        Me.Panel1.Controls.Add(Me.cmdMoreInformation)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 516)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(501, 37)
        Me.Panel1.TabIndex = 26
        '
        'picLoading
        '
        Me.picLoading.Image = My.Resources.Resources.loading
        Me.picLoading.Location = New System.Drawing.Point(5, 2)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(32, 32)
        Me.picLoading.TabIndex = 8
        Me.picLoading.TabStop = False
        '
        'tmrOKbutton
        '
        Me.tmrOKbutton.Interval = 4000
        '
        'lnkUpgrade
        '
        Me.lnkUpgrade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkUpgrade.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkUpgrade.Location = New System.Drawing.Point(54, 434)
        Me.lnkUpgrade.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkUpgrade.Name = "lnkUpgrade"
        Me.lnkUpgrade.Size = New System.Drawing.Size(430, 18)
        Me.lnkUpgrade.TabIndex = 29
        Me.lnkUpgrade.Text = "Have a license for a previous version? Click here for upgrade information."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(53, 295)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(305, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "What benefits do I receive for purchasing a license?"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(54, 209)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(224, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "It is quick && easy to get a license key!"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(53, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(431, 64)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'pnlUsage
        '
        Me.pnlUsage.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsage.Border = True
        Me.pnlUsage.BorderColor = System.Drawing.Color.Yellow
        Me.pnlUsage.Colors.Add(Me.ColorWithAlpha5)
        Me.pnlUsage.Colors.Add(Me.ColorWithAlpha6)
        Me.pnlUsage.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlUsage.Controls.Add(Me.lblDaysLeft)
        Me.pnlUsage.Controls.Add(Me.lblUsage)
        Me.pnlUsage.CornerRadius = 4
        Me.pnlUsage.Corners = WelteRia.Corner.All
        Me.pnlUsage.Gradient = True
        Me.pnlUsage.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.pnlUsage.GradientOffset = 1.0!
        Me.pnlUsage.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlUsage.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlUsage.Grayscale = False
        Me.pnlUsage.Image = My.Resources.Resources.bluealert16
        Me.pnlUsage.ImageAlpha = 100
        Me.pnlUsage.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlUsage.ImagePosition = WelteRia.ImagePosition.TopLeft
        Me.pnlUsage.ImageSize = New System.Drawing.Size(16, 16)
        Me.pnlUsage.Location = New System.Drawing.Point(53, 120)
        Me.pnlUsage.Name = "pnlUsage"
        Me.pnlUsage.Rounded = True
        Me.pnlUsage.Size = New System.Drawing.Size(367, 46)
        Me.pnlUsage.TabIndex = 23
        '
        'ColorWithAlpha5
        '
        Me.ColorWithAlpha5.Alpha = CType(255, Byte)
        Me.ColorWithAlpha5.Color = System.Drawing.Color.White
        Me.ColorWithAlpha5.Parent = Me.pnlUsage
        '
        'ColorWithAlpha6
        '
        Me.ColorWithAlpha6.Alpha = CType(255, Byte)
        Me.ColorWithAlpha6.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ColorWithAlpha6.Parent = Me.pnlUsage
        '
        'lblDaysLeft
        '
        Me.lblDaysLeft.AutoSize = True
        Me.lblDaysLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysLeft.Location = New System.Drawing.Point(25, 26)
        Me.lblDaysLeft.Name = "lblDaysLeft"
        Me.lblDaysLeft.Size = New System.Drawing.Size(77, 13)
        Me.lblDaysLeft.TabIndex = 22
        Me.lblDaysLeft.Text = "lblDaysUsed"
        '
        'lblUsage
        '
        Me.lblUsage.AutoSize = True
        Me.lblUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsage.Location = New System.Drawing.Point(25, 6)
        Me.lblUsage.Name = "lblUsage"
        Me.lblUsage.Size = New System.Drawing.Size(56, 13)
        Me.lblUsage.TabIndex = 21
        Me.lblUsage.Text = "lblUsage"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Border = True
        Me.pnlTop.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha8)
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha9)
        Me.pnlTop.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlTop.Controls.Add(Me.lblVersion)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.CornerRadius = 5
        Me.pnlTop.Corners = WelteRia.Corner.BRBL
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Gradient = True
        Me.pnlTop.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.pnlTop.GradientOffset = 1.0!
        Me.pnlTop.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlTop.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlTop.Grayscale = False
        Me.pnlTop.Image = My.Resources.Resources.app48
        Me.pnlTop.ImageAlpha = 100
        Me.pnlTop.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.ImagePosition = WelteRia.ImagePosition.TopLeft
        Me.pnlTop.ImageSize = New System.Drawing.Size(48, 48)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(8)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Rounded = True
        Me.pnlTop.Size = New System.Drawing.Size(501, 61)
        Me.pnlTop.TabIndex = 19
        '
        'ColorWithAlpha8
        '
        Me.ColorWithAlpha8.Alpha = CType(255, Byte)
        Me.ColorWithAlpha8.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ColorWithAlpha8.Parent = Me.pnlTop
        '
        'ColorWithAlpha9
        '
        Me.ColorWithAlpha9.Alpha = CType(255, Byte)
        Me.ColorWithAlpha9.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ColorWithAlpha9.Parent = Me.pnlTop
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(54, 32)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(38, 13)
        Me.lblVersion.TabIndex = 22
        Me.lblVersion.Text = "lblText"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(52, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Printer's Apprentice"
        '
        'ColorWithAlpha3
        '
        Me.ColorWithAlpha3.Alpha = CType(255, Byte)
        Me.ColorWithAlpha3.Color = System.Drawing.Color.Yellow
        Me.ColorWithAlpha3.Parent = Nothing
        '
        'ColorWithAlpha4
        '
        Me.ColorWithAlpha4.Alpha = CType(255, Byte)
        Me.ColorWithAlpha4.Color = System.Drawing.Color.Cornsilk
        Me.ColorWithAlpha4.Parent = Nothing
        '
        'frmShareware
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(501, 553)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lnkUpgrade)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdPrintOrderForm)
        Me.Controls.Add(Me.cmdRegsoft)
        Me.Controls.Add(Me.cmdPaypal)
        Me.Controls.Add(Me.pnlUsage)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.cmdKey)
        Me.Controls.Add(Me.lblPara6)
        Me.Controls.Add(Me.lblPara4)
        Me.Controls.Add(Me.lblPara2)
        Me.Controls.Add(Me.lblPara1)
        Me.Controls.Add(Me.lblUsageCount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmShareware"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Information"
        Me.Panel1.ResumeLayout(False)
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUsage.ResumeLayout(False)
        Me.pnlUsage.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUsageCount As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblPara1 As System.Windows.Forms.Label
    Friend WithEvents cmdPrintOrderForm As System.Windows.Forms.Button
    Friend WithEvents cmdMoreInformation As System.Windows.Forms.Button
    Friend WithEvents lblPara2 As System.Windows.Forms.Label
    Friend WithEvents lblPara4 As System.Windows.Forms.Label
    Friend WithEvents lblPara6 As System.Windows.Forms.Label
    Friend WithEvents cmdKey As System.Windows.Forms.Button
    Public WithEvents pnlTop As WelteRia.AlphaGradientPanel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha8 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha9 As WelteRia.ColorWithAlpha
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha3 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha4 As WelteRia.ColorWithAlpha
    Friend WithEvents pnlUsage As WelteRia.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha5 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha6 As WelteRia.ColorWithAlpha
    Friend WithEvents lblDaysLeft As System.Windows.Forms.Label
    Friend WithEvents lblUsage As System.Windows.Forms.Label
    Friend WithEvents cmdPaypal As System.Windows.Forms.Button
    Friend WithEvents cmdRegsoft As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tmrOKbutton As System.Windows.Forms.Timer
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
    Friend WithEvents lnkUpgrade As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
End Namespace
