Namespace lorsarex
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
        Me.lstFonts = New ctlCompareFonts()
        Me.pcFontTitleBar = New PaneCaption()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSampleText)
        Me.Panel1.Controls.Add(Me.cboSampleText)
        Me.Panel1.Controls.Add(Me.lblPointSize)
        Me.Panel1.Controls.Add(Me.cboFontSize)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 465)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(450, 60)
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
        Me.cboSampleText.Size = New System.Drawing.Size(373, 21)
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
        'lstFonts
        '
        Me.lstFonts.DisplayMember = "FontName"
        Me.lstFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFonts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstFonts.FormattingEnabled = True
        Me.lstFonts.IntegralHeight = False
        Me.lstFonts.ItemHeight = 20
        Me.lstFonts.Location = New System.Drawing.Point(0, 15)
        Me.lstFonts.Margin = New System.Windows.Forms.Padding(0, 1, 0, 3)
        Me.lstFonts.Name = "lstFonts"
        Me.lstFonts.pEnumFontFolder = Nothing
        Me.lstFonts.pFontFamilyCollection = Nothing
        Me.lstFonts.pFontSize = 24
        Me.lstFonts.pSampleText = "ABC"
        Me.lstFonts.pUsingUninstalledFonts = False
        Me.lstFonts.Size = New System.Drawing.Size(450, 450)
        Me.lstFonts.Sorted = True
        Me.lstFonts.TabIndex = 17
        Me.lstFonts.ValueMember = "FontIndex"
        '
        'pcFontTitleBar
        '
        Me.pcFontTitleBar.AntiAlias = False
        Me.pcFontTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcFontTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcFontTitleBar.Name = "pcFontTitleBar"
        Me.pcFontTitleBar.ShowCloseLink = False
        Me.pcFontTitleBar.ShowHyperLink = False
        Me.pcFontTitleBar.Size = New System.Drawing.Size(450, 15)
        Me.pcFontTitleBar.TabIndex = 16
        '
        'ctlTabCompareFonts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lstFonts)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ctlTabCompareFonts"
        Me.Size = New System.Drawing.Size(450, 525)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontTitleBar As PaneCaption
    Friend WithEvents lstFonts As ctlCompareFonts
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblPointSize As System.Windows.Forms.Label
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboSampleText As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText As System.Windows.Forms.Label

End Class
End Namespace
