Namespace lorsarex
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
        Me.lblHowToPurchase2 = New System.Windows.Forms.Label()
        Me.cmdPaypal = New System.Windows.Forms.Button()
        Me.cmdRegsoft = New System.Windows.Forms.Button()
        Me.tmrOKbutton = New System.Windows.Forms.Timer(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.lnkPara2 = New System.Windows.Forms.LinkLabel()
        Me.lnkTellMeMore = New System.Windows.Forms.LinkLabel()
        Me.lblHowToPurchase = New System.Windows.Forms.Label()
        Me.lblBenefits1 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lnkPara1 = New System.Windows.Forms.LinkLabel()
        Me.pnlCoupon = New System.Windows.Forms.Panel()
        Me.lblCoupon = New System.Windows.Forms.Label()
        Me.imgCoupon = New System.Windows.Forms.PictureBox()
        Me.pnlUsage = New System.Windows.Forms.Panel()
        Me.imgUsage = New System.Windows.Forms.PictureBox()
        Me.lblDaysLeft = New System.Windows.Forms.Label()
        Me.lblUsage = New System.Windows.Forms.Label()
        Me.lblBenefits2 = New System.Windows.Forms.Label()
        Me.cmdKey = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlCoupon.SuspendLayout()
        CType(Me.imgCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUsage.SuspendLayout()
        CType(Me.imgUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUsageCount
        '
        Me.lblUsageCount.AutoSize = True
        Me.lblUsageCount.Location = New System.Drawing.Point(768, 387)
        Me.lblUsageCount.Name = "lblUsageCount"
        Me.lblUsageCount.Size = New System.Drawing.Size(76, 13)
        Me.lblUsageCount.TabIndex = 1
        Me.lblUsageCount.Text = "lblUsageCount"
        Me.lblUsageCount.Visible = False
        '
        'lblHowToPurchase2
        '
        Me.lblHowToPurchase2.AutoSize = True
        Me.lblHowToPurchase2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHowToPurchase2.Location = New System.Drawing.Point(3, 353)
        Me.lblHowToPurchase2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lblHowToPurchase2.Name = "lblHowToPurchase2"
        Me.lblHowToPurchase2.Size = New System.Drawing.Size(305, 54)
        Me.lblHowToPurchase2.TabIndex = 11
        Me.lblHowToPurchase2.Text = resources.GetString("lblHowToPurchase2.Text")
        '
        'cmdPaypal
        '
        Me.cmdPaypal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPaypal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPaypal.Image = My.Resources.Resources.paypal32
        Me.cmdPaypal.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPaypal.Location = New System.Drawing.Point(521, 86)
        Me.cmdPaypal.Name = "cmdPaypal"
        Me.cmdPaypal.Padding = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.cmdPaypal.Size = New System.Drawing.Size(184, 70)
        Me.cmdPaypal.TabIndex = 24
        Me.cmdPaypal.Text = "Buy Now"
        Me.cmdPaypal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPaypal.UseVisualStyleBackColor = True
        '
        'cmdRegsoft
        '
        Me.cmdRegsoft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegsoft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegsoft.Image = My.Resources.Resources.credit32
        Me.cmdRegsoft.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRegsoft.Location = New System.Drawing.Point(521, 10)
        Me.cmdRegsoft.Name = "cmdRegsoft"
        Me.cmdRegsoft.Padding = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.cmdRegsoft.Size = New System.Drawing.Size(184, 70)
        Me.cmdRegsoft.TabIndex = 25
        Me.cmdRegsoft.Text = "Buy Now"
        Me.cmdRegsoft.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRegsoft.UseVisualStyleBackColor = True
        '
        'tmrOKbutton
        '
        Me.tmrOKbutton.Interval = 4000
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(285, 29)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Printer’s Apprentice 8.2"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(0, 66)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(184, 50)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "Continue"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'picLoading
        '
        Me.picLoading.Image = My.Resources.Resources.loading2012
        Me.picLoading.Location = New System.Drawing.Point(76, 15)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(32, 32)
        Me.picLoading.TabIndex = 8
        Me.picLoading.TabStop = False
        '
        'lnkPara2
        '
        Me.lnkPara2.AutoSize = True
        Me.lnkPara2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lnkPara2.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkPara2.Location = New System.Drawing.Point(3, 54)
        Me.lnkPara2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lnkPara2.Name = "lnkPara2"
        Me.lnkPara2.Size = New System.Drawing.Size(490, 28)
        Me.lnkPara2.TabIndex = 34
        Me.lnkPara2.Text = "Please try out the software to see if it fits your needs. If you continue to use " & _
    "this software after 30 days, you are requested to purchase a license key or remo" & _
    "ve it from your computer. "
        '
        'lnkTellMeMore
        '
        Me.lnkTellMeMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkTellMeMore.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkTellMeMore.Location = New System.Drawing.Point(525, 244)
        Me.lnkTellMeMore.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lnkTellMeMore.Name = "lnkTellMeMore"
        Me.lnkTellMeMore.Size = New System.Drawing.Size(183, 18)
        Me.lnkTellMeMore.TabIndex = 35
        Me.lnkTellMeMore.Text = "Tell me more about the software."
        Me.lnkTellMeMore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHowToPurchase
        '
        Me.lblHowToPurchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHowToPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHowToPurchase.ForeColor = System.Drawing.Color.Black
        Me.lblHowToPurchase.Location = New System.Drawing.Point(3, 333)
        Me.lblHowToPurchase.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.lblHowToPurchase.Name = "lblHowToPurchase"
        Me.lblHowToPurchase.Size = New System.Drawing.Size(379, 18)
        Me.lblHowToPurchase.TabIndex = 38
        Me.lblHowToPurchase.Text = "How to purchase a license key"
        '
        'lblBenefits1
        '
        Me.lblBenefits1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBenefits1.ForeColor = System.Drawing.Color.Black
        Me.lblBenefits1.Location = New System.Drawing.Point(3, 212)
        Me.lblBenefits1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.lblBenefits1.Name = "lblBenefits1"
        Me.lblBenefits1.Size = New System.Drawing.Size(374, 18)
        Me.lblBenefits1.TabIndex = 30
        Me.lblBenefits1.Text = "Benefits of a Printer’s Apprentice license key"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.lblTitle)
        Me.FlowLayoutPanel1.Controls.Add(Me.lnkPara1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lnkPara2)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCoupon)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblBenefits1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblBenefits2)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblHowToPurchase)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblHowToPurchase2)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(8, 8)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(497, 424)
        Me.FlowLayoutPanel1.TabIndex = 37
        '
        'lnkPara1
        '
        Me.lnkPara1.AutoSize = True
        Me.lnkPara1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lnkPara1.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkPara1.Location = New System.Drawing.Point(3, 29)
        Me.lnkPara1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lnkPara1.Name = "lnkPara1"
        Me.lnkPara1.Size = New System.Drawing.Size(356, 15)
        Me.lnkPara1.TabIndex = 39
        Me.lnkPara1.Text = "Thank you for taking the time to download and install Printer’s Apprentice!"
        '
        'pnlCoupon
        '
        Me.pnlCoupon.BackColor = System.Drawing.Color.LightYellow
        Me.pnlCoupon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCoupon.Controls.Add(Me.lblCoupon)
        Me.pnlCoupon.Controls.Add(Me.imgCoupon)
        Me.pnlCoupon.Location = New System.Drawing.Point(3, 92)
        Me.pnlCoupon.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.pnlCoupon.Name = "pnlCoupon"
        Me.pnlCoupon.Size = New System.Drawing.Size(483, 50)
        Me.pnlCoupon.TabIndex = 41
        '
        'lblCoupon
        '
        Me.lblCoupon.AutoSize = True
        Me.lblCoupon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoupon.ForeColor = System.Drawing.Color.Red
        Me.lblCoupon.Location = New System.Drawing.Point(25, 7)
        Me.lblCoupon.Name = "lblCoupon"
        Me.lblCoupon.Size = New System.Drawing.Size(63, 13)
        Me.lblCoupon.TabIndex = 21
        Me.lblCoupon.Text = "lblCoupon"
        '
        'imgCoupon
        '
        Me.imgCoupon.Image = My.Resources.Resources.pricetag16
        Me.imgCoupon.Location = New System.Drawing.Point(6, 6)
        Me.imgCoupon.Name = "imgCoupon"
        Me.imgCoupon.Size = New System.Drawing.Size(16, 16)
        Me.imgCoupon.TabIndex = 23
        Me.imgCoupon.TabStop = False
        '
        'pnlUsage
        '
        Me.pnlUsage.BackColor = System.Drawing.Color.LightYellow
        Me.pnlUsage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUsage.Controls.Add(Me.imgUsage)
        Me.pnlUsage.Controls.Add(Me.lblDaysLeft)
        Me.pnlUsage.Controls.Add(Me.lblUsage)
        Me.pnlUsage.Location = New System.Drawing.Point(3, 152)
        Me.pnlUsage.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.pnlUsage.Name = "pnlUsage"
        Me.pnlUsage.Size = New System.Drawing.Size(483, 50)
        Me.pnlUsage.TabIndex = 40
        '
        'imgUsage
        '
        Me.imgUsage.Image = My.Resources.Resources.bluealert16_10
        Me.imgUsage.Location = New System.Drawing.Point(6, 6)
        Me.imgUsage.Name = "imgUsage"
        Me.imgUsage.Size = New System.Drawing.Size(16, 16)
        Me.imgUsage.TabIndex = 23
        Me.imgUsage.TabStop = False
        '
        'lblDaysLeft
        '
        Me.lblDaysLeft.AutoSize = True
        Me.lblDaysLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysLeft.Location = New System.Drawing.Point(25, 28)
        Me.lblDaysLeft.Name = "lblDaysLeft"
        Me.lblDaysLeft.Size = New System.Drawing.Size(77, 13)
        Me.lblDaysLeft.TabIndex = 22
        Me.lblDaysLeft.Text = "lblDaysUsed"
        '
        'lblUsage
        '
        Me.lblUsage.AutoSize = True
        Me.lblUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsage.Location = New System.Drawing.Point(25, 7)
        Me.lblUsage.Name = "lblUsage"
        Me.lblUsage.Size = New System.Drawing.Size(56, 13)
        Me.lblUsage.TabIndex = 21
        Me.lblUsage.Text = "lblUsage"
        '
        'lblBenefits2
        '
        Me.lblBenefits2.AutoSize = True
        Me.lblBenefits2.Location = New System.Drawing.Point(3, 232)
        Me.lblBenefits2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lblBenefits2.Name = "lblBenefits2"
        Me.lblBenefits2.Size = New System.Drawing.Size(448, 91)
        Me.lblBenefits2.TabIndex = 38
        Me.lblBenefits2.Text = resources.GetString("lblBenefits2.Text")
        '
        'cmdKey
        '
        Me.cmdKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdKey.Image = CType(resources.GetObject("cmdKey.Image"), System.Drawing.Image)
        Me.cmdKey.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdKey.Location = New System.Drawing.Point(521, 165)
        Me.cmdKey.Name = "cmdKey"
        Me.cmdKey.Padding = New System.Windows.Forms.Padding(0, 10, 0, 5)
        Me.cmdKey.Size = New System.Drawing.Size(184, 70)
        Me.cmdKey.TabIndex = 16
        Me.cmdKey.Text = "Enter License Key"
        Me.cmdKey.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdKey.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Controls.Add(Me.picLoading)
        Me.Panel1.Location = New System.Drawing.Point(521, 316)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(184, 116)
        Me.Panel1.TabIndex = 38
        '
        'frmShareware
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(716, 443)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdPaypal)
        Me.Controls.Add(Me.cmdKey)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.cmdRegsoft)
        Me.Controls.Add(Me.lblUsageCount)
        Me.Controls.Add(Me.lnkTellMeMore)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "frmShareware"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.pnlCoupon.ResumeLayout(False)
        Me.pnlCoupon.PerformLayout()
        CType(Me.imgCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUsage.ResumeLayout(False)
        Me.pnlUsage.PerformLayout()
        CType(Me.imgUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUsageCount As System.Windows.Forms.Label
    Friend WithEvents lblHowToPurchase2 As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDaysLeft As System.Windows.Forms.Label
    Friend WithEvents lblUsage As System.Windows.Forms.Label
    Friend WithEvents cmdPaypal As System.Windows.Forms.Button
    Friend WithEvents cmdRegsoft As System.Windows.Forms.Button
    Friend WithEvents tmrOKbutton As System.Windows.Forms.Timer
    Friend WithEvents lblCoupon As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
    Friend WithEvents lnkPara2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkTellMeMore As System.Windows.Forms.LinkLabel
    Friend WithEvents lblHowToPurchase As System.Windows.Forms.Label
    Friend WithEvents lblBenefits1 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblBenefits2 As System.Windows.Forms.Label
    Friend WithEvents cmdKey As System.Windows.Forms.Button
    Friend WithEvents lnkPara1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlUsage As System.Windows.Forms.Panel
    Friend WithEvents imgUsage As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCoupon As System.Windows.Forms.Panel
    Friend WithEvents imgCoupon As System.Windows.Forms.PictureBox
End Class
End Namespace
