Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopyFontList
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkResourceFile = New System.Windows.Forms.CheckBox
        Me.chkResourceFileSize = New System.Windows.Forms.CheckBox
        Me.chkFileName = New System.Windows.Forms.CheckBox
        Me.chkFontName = New System.Windows.Forms.CheckBox
        Me.chkFileSize = New System.Windows.Forms.CheckBox
        Me.chkFontType = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdoComma = New System.Windows.Forms.RadioButton
        Me.chkFullPath = New System.Windows.Forms.CheckBox
        Me.rdoSpace = New System.Windows.Forms.RadioButton
        Me.txtDelim = New System.Windows.Forms.TextBox
        Me.rdoOther = New System.Windows.Forms.RadioButton
        Me.rdoTab = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlTop = New lorsarex.AlphaGradientPanel
        Me.ColorWithAlpha1 = New lorsarex.ColorWithAlpha
        Me.ColorWithAlpha2 = New lorsarex.ColorWithAlpha
        Me.lblText = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.chkVendor = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(229, 328)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(177, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OK_Button.Location = New System.Drawing.Point(4, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(80, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cancel_Button.Location = New System.Drawing.Point(92, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(80, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkVendor)
        Me.GroupBox1.Controls.Add(Me.chkResourceFile)
        Me.GroupBox1.Controls.Add(Me.chkResourceFileSize)
        Me.GroupBox1.Controls.Add(Me.chkFileName)
        Me.GroupBox1.Controls.Add(Me.chkFontName)
        Me.GroupBox1.Controls.Add(Me.chkFileSize)
        Me.GroupBox1.Controls.Add(Me.chkFontType)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(14, 81)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(387, 102)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fields"
        '
        'chkResourceFile
        '
        Me.chkResourceFile.AutoSize = True
        Me.chkResourceFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkResourceFile.Location = New System.Drawing.Point(237, 19)
        Me.chkResourceFile.Name = "chkResourceFile"
        Me.chkResourceFile.Size = New System.Drawing.Size(94, 18)
        Me.chkResourceFile.TabIndex = 9
        Me.chkResourceFile.Text = "&Resource file"
        Me.chkResourceFile.UseVisualStyleBackColor = True
        '
        'chkResourceFileSize
        '
        Me.chkResourceFileSize.AutoSize = True
        Me.chkResourceFileSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkResourceFileSize.Location = New System.Drawing.Point(237, 43)
        Me.chkResourceFileSize.Name = "chkResourceFileSize"
        Me.chkResourceFileSize.Size = New System.Drawing.Size(115, 18)
        Me.chkResourceFileSize.TabIndex = 8
        Me.chkResourceFileSize.Text = "Resource f&ile size"
        Me.chkResourceFileSize.UseVisualStyleBackColor = True
        '
        'chkFileName
        '
        Me.chkFileName.AutoSize = True
        Me.chkFileName.Checked = True
        Me.chkFileName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFileName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFileName.Location = New System.Drawing.Point(124, 19)
        Me.chkFileName.Name = "chkFileName"
        Me.chkFileName.Size = New System.Drawing.Size(98, 18)
        Me.chkFileName.TabIndex = 7
        Me.chkFileName.Text = "&Font file name"
        Me.chkFileName.UseVisualStyleBackColor = True
        '
        'chkFontName
        '
        Me.chkFontName.AutoSize = True
        Me.chkFontName.Checked = True
        Me.chkFontName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFontName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFontName.Location = New System.Drawing.Point(12, 19)
        Me.chkFontName.Name = "chkFontName"
        Me.chkFontName.Size = New System.Drawing.Size(82, 18)
        Me.chkFontName.TabIndex = 4
        Me.chkFontName.Text = "Font &name"
        Me.chkFontName.UseVisualStyleBackColor = True
        '
        'chkFileSize
        '
        Me.chkFileSize.AutoSize = True
        Me.chkFileSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFileSize.Location = New System.Drawing.Point(124, 43)
        Me.chkFileSize.Name = "chkFileSize"
        Me.chkFileSize.Size = New System.Drawing.Size(90, 18)
        Me.chkFileSize.TabIndex = 6
        Me.chkFileSize.Text = "Font file si&ze"
        Me.chkFileSize.UseVisualStyleBackColor = True
        '
        'chkFontType
        '
        Me.chkFontType.AutoSize = True
        Me.chkFontType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFontType.Location = New System.Drawing.Point(12, 43)
        Me.chkFontType.Name = "chkFontType"
        Me.chkFontType.Size = New System.Drawing.Size(76, 18)
        Me.chkFontType.TabIndex = 5
        Me.chkFontType.Text = "Font &type"
        Me.chkFontType.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoComma)
        Me.GroupBox2.Controls.Add(Me.chkFullPath)
        Me.GroupBox2.Controls.Add(Me.rdoSpace)
        Me.GroupBox2.Controls.Add(Me.txtDelim)
        Me.GroupBox2.Controls.Add(Me.rdoOther)
        Me.GroupBox2.Controls.Add(Me.rdoTab)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(15, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(386, 131)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'rdoComma
        '
        Me.rdoComma.AutoSize = True
        Me.rdoComma.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoComma.Location = New System.Drawing.Point(198, 28)
        Me.rdoComma.Name = "rdoComma"
        Me.rdoComma.Size = New System.Drawing.Size(65, 18)
        Me.rdoComma.TabIndex = 11
        Me.rdoComma.Text = "comma"
        Me.rdoComma.UseVisualStyleBackColor = True
        '
        'chkFullPath
        '
        Me.chkFullPath.AutoSize = True
        Me.chkFullPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFullPath.Location = New System.Drawing.Point(10, 98)
        Me.chkFullPath.Name = "chkFullPath"
        Me.chkFullPath.Size = New System.Drawing.Size(194, 18)
        Me.chkFullPath.TabIndex = 10
        Me.chkFullPath.Text = "Include full paths in font file names"
        Me.chkFullPath.UseVisualStyleBackColor = True
        '
        'rdoSpace
        '
        Me.rdoSpace.AutoSize = True
        Me.rdoSpace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoSpace.Location = New System.Drawing.Point(116, 51)
        Me.rdoSpace.Name = "rdoSpace"
        Me.rdoSpace.Size = New System.Drawing.Size(60, 18)
        Me.rdoSpace.TabIndex = 4
        Me.rdoSpace.Text = "space"
        Me.rdoSpace.UseVisualStyleBackColor = True
        '
        'txtDelim
        '
        Me.txtDelim.Enabled = False
        Me.txtDelim.Location = New System.Drawing.Point(301, 48)
        Me.txtDelim.MaxLength = 1
        Me.txtDelim.Name = "txtDelim"
        Me.txtDelim.Size = New System.Drawing.Size(26, 20)
        Me.txtDelim.TabIndex = 3
        Me.txtDelim.Text = ","
        '
        'rdoOther
        '
        Me.rdoOther.AutoSize = True
        Me.rdoOther.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoOther.Location = New System.Drawing.Point(198, 51)
        Me.rdoOther.Name = "rdoOther"
        Me.rdoOther.Size = New System.Drawing.Size(103, 18)
        Me.rdoOther.TabIndex = 2
        Me.rdoOther.Text = "other character"
        Me.rdoOther.UseVisualStyleBackColor = True
        '
        'rdoTab
        '
        Me.rdoTab.AutoSize = True
        Me.rdoTab.Checked = True
        Me.rdoTab.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoTab.Location = New System.Drawing.Point(116, 28)
        Me.rdoTab.Name = "rdoTab"
        Me.rdoTab.Size = New System.Drawing.Size(46, 18)
        Me.rdoTab.TabIndex = 1
        Me.rdoTab.TabStop = True
        Me.rdoTab.Text = "tab"
        Me.rdoTab.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Separate fields with"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Border = True
        Me.pnlTop.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha1)
        Me.pnlTop.Colors.Add(Me.ColorWithAlpha2)
        Me.pnlTop.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlTop.Controls.Add(Me.lblText)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.CornerRadius = 6
        Me.pnlTop.Corners = lorsarex.Corner.None
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Gradient = True
        Me.pnlTop.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.pnlTop.GradientOffset = 1.0!
        Me.pnlTop.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlTop.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlTop.Grayscale = False
        Me.pnlTop.Image = My.Resources.Resources.clipboard48
        Me.pnlTop.ImageAlpha = 100
        Me.pnlTop.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.ImagePosition = lorsarex.ImagePosition.TopLeft
        Me.pnlTop.ImageSize = New System.Drawing.Size(48, 48)
        Me.pnlTop.Location = New System.Drawing.Point(1, 1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Rounded = True
        Me.pnlTop.Size = New System.Drawing.Size(413, 60)
        Me.pnlTop.TabIndex = 1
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
        'lblText
        '
        Me.lblText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.ForeColor = System.Drawing.Color.White
        Me.lblText.Location = New System.Drawing.Point(52, 26)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(358, 24)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Use the options below to select what to copy to the clipboard."
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(52, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(88, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Copy Font List"
        '
        'chkVendor
        '
        Me.chkVendor.AutoSize = True
        Me.chkVendor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVendor.Location = New System.Drawing.Point(11, 67)
        Me.chkVendor.Name = "chkVendor"
        Me.chkVendor.Size = New System.Drawing.Size(90, 18)
        Me.chkVendor.TabIndex = 10
        Me.chkVendor.Text = "Font &Vendor"
        Me.chkVendor.UseVisualStyleBackColor = True
        '
        'frmCopyFontList
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(415, 370)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCopyFontList"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Copy Font List"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Public WithEvents pnlTop As lorsarex.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As lorsarex.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As lorsarex.ColorWithAlpha
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFileName As System.Windows.Forms.CheckBox
    Friend WithEvents chkFontName As System.Windows.Forms.CheckBox
    Friend WithEvents chkFileSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkFontType As System.Windows.Forms.CheckBox
    Friend WithEvents chkResourceFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkResourceFileSize As System.Windows.Forms.CheckBox
    Friend WithEvents rdoOther As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTab As System.Windows.Forms.RadioButton
    Friend WithEvents txtDelim As System.Windows.Forms.TextBox
    Friend WithEvents chkFullPath As System.Windows.Forms.CheckBox
    Friend WithEvents rdoSpace As System.Windows.Forms.RadioButton
    Friend WithEvents rdoComma As System.Windows.Forms.RadioButton
    Friend WithEvents chkVendor As System.Windows.Forms.CheckBox
End Class
End Namespace
