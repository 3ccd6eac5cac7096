Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSharewarePrint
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
        Me.lblPara1 = New System.Windows.Forms.Label
        Me.cmdMoreInformation = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblPara2 = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.cmdRegsoft = New System.Windows.Forms.Button
        Me.cmdPaypal = New System.Windows.Forms.Button
        Me.pnlTop = New lorsarex.AlphaGradientPanel
        Me.ColorWithAlpha1 = New lorsarex.ColorWithAlpha
        Me.ColorWithAlpha2 = New lorsarex.ColorWithAlpha
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPara1
        '
        Me.lblPara1.AutoSize = True
        Me.lblPara1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara1.Location = New System.Drawing.Point(11, 53)
        Me.lblPara1.Name = "lblPara1"
        Me.lblPara1.Size = New System.Drawing.Size(386, 15)
        Me.lblPara1.TabIndex = 21
        Me.lblPara1.Text = "It looks like you printed out a great looking font catalog with Printer's Apprenti" & _
            "ce!"
        '
        'cmdMoreInformation
        '
        Me.cmdMoreInformation.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdMoreInformation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdMoreInformation.Location = New System.Drawing.Point(289, 8)
        Me.cmdMoreInformation.Name = "cmdMoreInformation"
        Me.cmdMoreInformation.Size = New System.Drawing.Size(184, 26)
        Me.cmdMoreInformation.TabIndex = 7
        Me.cmdMoreInformation.TabStop = False
        Me.cmdMoreInformation.Text = "More Product Information"
        Me.cmdMoreInformation.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(99, 8)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(184, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "Continue Trial"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Panel1.Controls.Add(Me.cmdMoreInformation)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 241)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 43)
        Me.Panel1.TabIndex = 27
        '
        'lblPara2
        '
        Me.lblPara2.AutoSize = True
        Me.lblPara2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara2.Location = New System.Drawing.Point(11, 79)
        Me.lblPara2.Name = "lblPara2"
        Me.lblPara2.Size = New System.Drawing.Size(404, 15)
        Me.lblPara2.TabIndex = 28
        Me.lblPara2.Text = "But you need to purchase a license to remove the watermarks on the printed pages." & _
            ""
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPrice.Location = New System.Drawing.Point(11, 105)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(294, 15)
        Me.lblPrice.TabIndex = 29
        Me.lblPrice.Text = "A license costs only {0}. Click below to place an order today."
        '
        'cmdRegsoft
        '
        Me.cmdRegsoft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegsoft.Image = Global.My.Resources.Resources.credit137x28
        Me.cmdRegsoft.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRegsoft.Location = New System.Drawing.Point(11, 140)
        Me.cmdRegsoft.Name = "cmdRegsoft"
        Me.cmdRegsoft.Padding = New System.Windows.Forms.Padding(3)
        Me.cmdRegsoft.Size = New System.Drawing.Size(180, 80)
        Me.cmdRegsoft.TabIndex = 31
        Me.cmdRegsoft.TabStop = False
        Me.cmdRegsoft.Text = "Buy Now "
        Me.cmdRegsoft.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRegsoft.UseVisualStyleBackColor = True
        '
        'cmdPaypal
        '
        Me.cmdPaypal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPaypal.Image = Global.My.Resources.Resources.paypal_mark_50x34
        Me.cmdPaypal.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPaypal.Location = New System.Drawing.Point(206, 140)
        Me.cmdPaypal.Name = "cmdPaypal"
        Me.cmdPaypal.Padding = New System.Windows.Forms.Padding(3)
        Me.cmdPaypal.Size = New System.Drawing.Size(180, 80)
        Me.cmdPaypal.TabIndex = 30
        Me.cmdPaypal.TabStop = False
        Me.cmdPaypal.Text = "Buy Now with PayPal"
        Me.cmdPaypal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPaypal.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Border = True
        Me.pnlTop.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha1)
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha2)
        Me.pnlTop.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.CornerRadius = 5
        Me.pnlTop.Corners = lorsarex.Corner.None
        Me.pnlTop.Gradient = True
        Me.pnlTop.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.pnlTop.GradientOffset = 1.0!
        Me.pnlTop.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlTop.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlTop.Grayscale = False
        Me.pnlTop.Image = Nothing
        Me.pnlTop.ImageAlpha = 100
        Me.pnlTop.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.ImagePosition = lorsarex.ImagePosition.TopLeft
        Me.pnlTop.ImageSize = New System.Drawing.Size(140, 140)
        Me.pnlTop.Location = New System.Drawing.Point(1, 1)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(8)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Rounded = True
        Me.pnlTop.Size = New System.Drawing.Size(477, 45)
        Me.pnlTop.TabIndex = 20
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ColorWithAlpha1.Parent = Me.pnlTop
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ColorWithAlpha2.Parent = Me.pnlTop
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(7, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(453, 24)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "We hope you are enjoying Printer's Apprentice!"
        '
        'ctlSharewarePrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(479, 284)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdRegsoft)
        Me.Controls.Add(Me.cmdPaypal)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblPara2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblPara1)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ctlSharewarePrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Information"
        Me.Panel1.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents pnlTop As lorsarex.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As lorsarex.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As lorsarex.ColorWithAlpha
    Friend WithEvents lblPara1 As System.Windows.Forms.Label
    Friend WithEvents cmdMoreInformation As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblPara2 As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents cmdRegsoft As System.Windows.Forms.Button
    Friend WithEvents cmdPaypal As System.Windows.Forms.Button
End Class
End Namespace
