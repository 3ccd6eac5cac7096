Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpired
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
        Me.components = New System.ComponentModel.Container
        Me.lblUsageCount = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblPara2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tmrOKbutton = New System.Windows.Forms.Timer(Me.components)
        Me.lnkWeb = New System.Windows.Forms.LinkLabel
        Me.lnkBlog = New System.Windows.Forms.LinkLabel
        Me.pnlTop = New WelteRia.AlphaGradientPanel
        Me.ColorWithAlpha8 = New WelteRia.ColorWithAlpha
        Me.ColorWithAlpha9 = New WelteRia.ColorWithAlpha
        Me.lblVersion = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ColorWithAlpha5 = New WelteRia.ColorWithAlpha
        Me.ColorWithAlpha6 = New WelteRia.ColorWithAlpha
        Me.ColorWithAlpha3 = New WelteRia.ColorWithAlpha
        Me.ColorWithAlpha4 = New WelteRia.ColorWithAlpha
        Me.Panel1.SuspendLayout()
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
        Me.cmdOK.Location = New System.Drawing.Point(186, 6)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(107, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblPara2
        '
        Me.lblPara2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara2.Location = New System.Drawing.Point(31, 81)
        Me.lblPara2.Name = "lblPara2"
        Me.lblPara2.Size = New System.Drawing.Size(412, 30)
        Me.lblPara2.TabIndex = 8
        Me.lblPara2.Text = "This beta version of Printer's Apprentice has expired. Please visit one of the we" & _
            "b sites listed below to obtain an updated version."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 212)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 37)
        Me.Panel1.TabIndex = 26
        '
        'tmrOKbutton
        '
        Me.tmrOKbutton.Interval = 3000
        '
        'lnkWeb
        '
        Me.lnkWeb.AutoSize = True
        Me.lnkWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWeb.Location = New System.Drawing.Point(28, 127)
        Me.lnkWeb.Name = "lnkWeb"
        Me.lnkWeb.Size = New System.Drawing.Size(189, 17)
        Me.lnkWeb.TabIndex = 28
        Me.lnkWeb.TabStop = True
        Me.lnkWeb.Text = "http://www.pellevio.example"
        '
        'lnkBlog
        '
        Me.lnkBlog.AutoSize = True
        Me.lnkBlog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkBlog.Location = New System.Drawing.Point(28, 157)
        Me.lnkBlog.Name = "lnkBlog"
        Me.lnkBlog.Size = New System.Drawing.Size(189, 17)
        Me.lnkBlog.TabIndex = 27
        Me.lnkBlog.TabStop = True
        Me.lnkBlog.Text = "http://blog.pellevio.example"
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
        Me.pnlTop.Image = My.Resources.Resources.yellowalert48
        Me.pnlTop.ImageAlpha = 100
        Me.pnlTop.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.ImagePosition = WelteRia.ImagePosition.TopLeft
        Me.pnlTop.ImageSize = New System.Drawing.Size(48, 48)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(8)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Rounded = True
        Me.pnlTop.Size = New System.Drawing.Size(479, 61)
        Me.pnlTop.TabIndex = 19
        '
        'ColorWithAlpha8
        '
        Me.ColorWithAlpha8.Alpha = 255
        Me.ColorWithAlpha8.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ColorWithAlpha8.Parent = Me.pnlTop
        '
        'ColorWithAlpha9
        '
        Me.ColorWithAlpha9.Alpha = 255
        Me.ColorWithAlpha9.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ColorWithAlpha9.Parent = Me.pnlTop
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        'ColorWithAlpha5
        '
        Me.ColorWithAlpha5.Alpha = 255
        Me.ColorWithAlpha5.Color = System.Drawing.Color.White
        Me.ColorWithAlpha5.Parent = Nothing
        '
        'ColorWithAlpha6
        '
        Me.ColorWithAlpha6.Alpha = 255
        Me.ColorWithAlpha6.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ColorWithAlpha6.Parent = Nothing
        '
        'ColorWithAlpha3
        '
        Me.ColorWithAlpha3.Alpha = 255
        Me.ColorWithAlpha3.Color = System.Drawing.Color.Yellow
        Me.ColorWithAlpha3.Parent = Nothing
        '
        'ColorWithAlpha4
        '
        Me.ColorWithAlpha4.Alpha = 255
        Me.ColorWithAlpha4.Color = System.Drawing.Color.Cornsilk
        Me.ColorWithAlpha4.Parent = Nothing
        '
        'frmExpired
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(479, 249)
        Me.ControlBox = False
        Me.Controls.Add(Me.lnkWeb)
        Me.Controls.Add(Me.lnkBlog)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblPara2)
        Me.Controls.Add(Me.lblUsageCount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmExpired"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Information"
        Me.Panel1.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUsageCount As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblPara2 As System.Windows.Forms.Label
    Public WithEvents pnlTop As WelteRia.AlphaGradientPanel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha8 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha9 As WelteRia.ColorWithAlpha
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha3 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha4 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha5 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha6 As WelteRia.ColorWithAlpha
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tmrOKbutton As System.Windows.Forms.Timer
    Friend WithEvents lnkWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkBlog As System.Windows.Forms.LinkLabel
End Class
End Namespace
