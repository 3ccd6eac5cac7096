Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTabCompareFonts
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSampleText = New System.Windows.Forms.Label()
        Me.cboSampleText = New System.Windows.Forms.ComboBox()
        Me.lblPointSize = New System.Windows.Forms.Label()
        Me.cboFontSize = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlNofonts = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlPleaseSelect = New WelteRia.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New WelteRia.ColorWithAlpha()
        Me.ColorWithAlpha2 = New WelteRia.ColorWithAlpha()
        Me.lblNoFonts = New System.Windows.Forms.Label()
        Me.pnlLicense = New WelteRia.ctlLicPanel()
        Me.lstFonts = New WelteRia.ctlCompareFonts()
        Me.pcFontTitleBar = New WelteRia.PaneCaption()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlNofonts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlPleaseSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSampleText)
        Me.Panel1.Controls.Add(Me.cboSampleText)
        Me.Panel1.Controls.Add(Me.lblPointSize)
        Me.Panel1.Controls.Add(Me.cboFontSize)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 439)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(462, 57)
        Me.Panel1.TabIndex = 18
        '
        'lblSampleText
        '
        Me.lblSampleText.AutoSize = True
        Me.lblSampleText.Location = New System.Drawing.Point(3, 8)
        Me.lblSampleText.Name = "lblSampleText"
        Me.lblSampleText.Size = New System.Drawing.Size(69, 13)
        Me.lblSampleText.TabIndex = 5
        Me.lblSampleText.Text = "Sample Text:"
        '
        'cboSampleText
        '
        Me.cboSampleText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSampleText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSampleText.FormattingEnabled = True
        Me.cboSampleText.Location = New System.Drawing.Point(77, 5)
        Me.cboSampleText.Name = "cboSampleText"
        Me.cboSampleText.Size = New System.Drawing.Size(385, 21)
        Me.cboSampleText.TabIndex = 4
        '
        'lblPointSize
        '
        Me.lblPointSize.AutoSize = True
        Me.lblPointSize.Location = New System.Drawing.Point(3, 35)
        Me.lblPointSize.Name = "lblPointSize"
        Me.lblPointSize.Size = New System.Drawing.Size(57, 13)
        Me.lblPointSize.TabIndex = 3
        Me.lblPointSize.Text = "Point Size:"
        '
        'cboFontSize
        '
        Me.cboFontSize.FormatString = "N0"
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Items.AddRange(New Object() {"10", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.cboFontSize.Location = New System.Drawing.Point(77, 32)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(73, 21)
        Me.cboFontSize.TabIndex = 2
        Me.cboFontSize.Text = "24"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlNofonts, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 15)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(462, 499)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'pnlNofonts
        '
        Me.pnlNofonts.BackColor = System.Drawing.Color.Transparent
        Me.pnlNofonts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlNofonts.Controls.Add(Me.pnlPleaseSelect)
        Me.pnlNofonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNofonts.Location = New System.Drawing.Point(0, 220)
        Me.pnlNofonts.Margin = New System.Windows.Forms.Padding(0, 2, 0, 3)
        Me.pnlNofonts.Name = "pnlNofonts"
        Me.pnlNofonts.Size = New System.Drawing.Size(462, 213)
        Me.pnlNofonts.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.pnlLicense)
        Me.Panel2.Controls.Add(Me.lstFonts)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(462, 218)
        Me.Panel2.TabIndex = 20
        '
        'pnlPleaseSelect
        '
        Me.pnlPleaseSelect.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlPleaseSelect.BackColor = System.Drawing.Color.Transparent
        Me.pnlPleaseSelect.Border = True
        Me.pnlPleaseSelect.BorderColor = System.Drawing.Color.Gray
        Me.pnlPleaseSelect.Colors.Add(Me.ColorWithAlpha1)
        Me.pnlPleaseSelect.Colors.Add(Me.ColorWithAlpha2)
        Me.pnlPleaseSelect.ContentPadding = New System.Windows.Forms.Padding(0)
        Me.pnlPleaseSelect.Controls.Add(Me.lblNoFonts)
        Me.pnlPleaseSelect.CornerRadius = 6
        Me.pnlPleaseSelect.Corners = WelteRia.Corner.All
        Me.pnlPleaseSelect.Gradient = True
        Me.pnlPleaseSelect.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.pnlPleaseSelect.GradientOffset = 1.0!
        Me.pnlPleaseSelect.GradientSize = New System.Drawing.Size(0, 0)
        Me.pnlPleaseSelect.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.pnlPleaseSelect.Grayscale = False
        Me.pnlPleaseSelect.Image = My.Resources.Resources.bluealert16
        Me.pnlPleaseSelect.ImageAlpha = 100
        Me.pnlPleaseSelect.ImagePadding = New System.Windows.Forms.Padding(5)
        Me.pnlPleaseSelect.ImagePosition = WelteRia.ImagePosition.TopLeft
        Me.pnlPleaseSelect.ImageSize = New System.Drawing.Size(16, 16)
        Me.pnlPleaseSelect.Location = New System.Drawing.Point(115, 36)
        Me.pnlPleaseSelect.Name = "pnlPleaseSelect"
        Me.pnlPleaseSelect.Rounded = True
        Me.pnlPleaseSelect.Size = New System.Drawing.Size(229, 27)
        Me.pnlPleaseSelect.TabIndex = 34
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.Color.White
        Me.ColorWithAlpha1.Parent = Me.pnlPleaseSelect
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(149, Byte), Integer))
        Me.ColorWithAlpha2.Parent = Me.pnlPleaseSelect
        '
        'lblNoFonts
        '
        Me.lblNoFonts.Location = New System.Drawing.Point(26, 7)
        Me.lblNoFonts.Name = "lblNoFonts"
        Me.lblNoFonts.Size = New System.Drawing.Size(191, 14)
        Me.lblNoFonts.TabIndex = 0
        Me.lblNoFonts.Text = "There are no fonts in this folder."
        '
        'pnlLicense
        '
        Me.pnlLicense.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlLicense.BackColor = System.Drawing.Color.White
        Me.pnlLicense.Location = New System.Drawing.Point(70, 139)
        Me.pnlLicense.Name = "pnlLicense"
        Me.pnlLicense.Size = New System.Drawing.Size(320, 55)
        Me.pnlLicense.TabIndex = 18
        '
        'lstFonts
        '
        Me.lstFonts.DisplayMember = "FontName"
        Me.lstFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFonts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstFonts.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFonts.FormattingEnabled = True
        Me.lstFonts.IntegralHeight = False
        Me.lstFonts.ItemHeight = 20
        Me.lstFonts.Location = New System.Drawing.Point(0, 0)
        Me.lstFonts.Margin = New System.Windows.Forms.Padding(0, 1, 0, 3)
        Me.lstFonts.Name = "lstFonts"
        Me.lstFonts.pEnumFontFolder = Nothing
        Me.lstFonts.pFontFamilyCollection = Nothing
        Me.lstFonts.pFontSize = 24
        Me.lstFonts.pSampleText = "ABC"
        Me.lstFonts.pUsingUninstalledFonts = False
        Me.lstFonts.Size = New System.Drawing.Size(462, 218)
        Me.lstFonts.Sorted = True
        Me.lstFonts.TabIndex = 17
        Me.lstFonts.ValueMember = "FontIndex"
        '
        'pcFontTitleBar
        '
        Me.pcFontTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcFontTitleBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcFontTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcFontTitleBar.Name = "pcFontTitleBar"
        Me.pcFontTitleBar.ShowCloseLink = False
        Me.pcFontTitleBar.ShowHyperLink = False
        Me.pcFontTitleBar.Size = New System.Drawing.Size(462, 15)
        Me.pcFontTitleBar.TabIndex = 16
        Me.pcFontTitleBar.Text = "Font Title Goes Here"
        '
        'ctlTabCompareFonts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ctlTabCompareFonts"
        Me.Size = New System.Drawing.Size(462, 514)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlNofonts.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlPleaseSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontTitleBar As WelteRia.PaneCaption
    Friend WithEvents lstFonts As WelteRia.ctlCompareFonts
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPointSize As System.Windows.Forms.Label
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboSampleText As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText As System.Windows.Forms.Label
    Friend WithEvents pnlNofonts As System.Windows.Forms.Panel
    Friend WithEvents lblNoFonts As System.Windows.Forms.Label
    Friend WithEvents pnlPleaseSelect As WelteRia.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As WelteRia.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As WelteRia.ColorWithAlpha
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlLicense As WelteRia.ctlLicPanel
End Class
End Namespace
