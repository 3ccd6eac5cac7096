Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabSampleSheets
    Inherits WelteRia.ctlOptionsTabBase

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
        Me.grpSamplePageDetails = New System.Windows.Forms.GroupBox()
        Me.chkPrintFullPath = New System.Windows.Forms.CheckBox()
        Me.chkPrintPageNumbers = New System.Windows.Forms.CheckBox()
        Me.chkPrintFileName = New System.Windows.Forms.CheckBox()
        Me.chkPrintFileSize = New System.Windows.Forms.CheckBox()
        Me.chkPrintFontType = New System.Windows.Forms.CheckBox()
        Me.chkPrintFontName = New System.Windows.Forms.CheckBox()
        Me.lblSampleText3 = New System.Windows.Forms.Label()
        Me.cboSampleText3 = New System.Windows.Forms.ComboBox()
        Me.lblSampleText2 = New System.Windows.Forms.Label()
        Me.cboSampleText2 = New System.Windows.Forms.ComboBox()
        Me.lblSampleText1 = New System.Windows.Forms.Label()
        Me.grpSampleText = New System.Windows.Forms.GroupBox()
        Me.lblSampleText4 = New System.Windows.Forms.Label()
        Me.cboSampleText4 = New System.Windows.Forms.ComboBox()
        Me.cboSampleText1 = New System.Windows.Forms.ComboBox()
        Me.grpFooter = New System.Windows.Forms.GroupBox()
        Me.txtFooterRight = New System.Windows.Forms.TextBox()
        Me.txtFooterLeft = New System.Windows.Forms.TextBox()
        Me.lblFooterLeft = New System.Windows.Forms.Label()
        Me.lblFooterRight = New System.Windows.Forms.Label()
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.grpSamplePageDetails.SuspendLayout()
        Me.grpSampleText.SuspendLayout()
        Me.grpFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(444, 52)
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(436, 44)
        Me.lblText.Text = "These options let you customize what is printed on font sample sheets."
        '
        'grpSamplePageDetails
        '
        Me.grpSamplePageDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSamplePageDetails.Controls.Add(Me.chkPrintFullPath)
        Me.grpSamplePageDetails.Controls.Add(Me.chkPrintPageNumbers)
        Me.grpSamplePageDetails.Controls.Add(Me.chkPrintFileName)
        Me.grpSamplePageDetails.Controls.Add(Me.chkPrintFileSize)
        Me.grpSamplePageDetails.Controls.Add(Me.chkPrintFontType)
        Me.grpSamplePageDetails.Controls.Add(Me.chkPrintFontName)
        Me.grpSamplePageDetails.Location = New System.Drawing.Point(3, 61)
        Me.grpSamplePageDetails.Name = "grpSamplePageDetails"
        Me.grpSamplePageDetails.Size = New System.Drawing.Size(444, 88)
        Me.grpSamplePageDetails.TabIndex = 4
        Me.grpSamplePageDetails.TabStop = False
        Me.grpSamplePageDetails.Text = "Sample Sheet Details"
        '
        'chkPrintFullPath
        '
        Me.chkPrintFullPath.AutoSize = True
        Me.chkPrintFullPath.Location = New System.Drawing.Point(232, 24)
        Me.chkPrintFullPath.Name = "chkPrintFullPath"
        Me.chkPrintFullPath.Size = New System.Drawing.Size(103, 17)
        Me.chkPrintFullPath.TabIndex = 5
        Me.chkPrintFullPath.Text = "Print full file &path"
        Me.chkPrintFullPath.UseVisualStyleBackColor = True
        '
        'chkPrintPageNumbers
        '
        Me.chkPrintPageNumbers.AutoSize = True
        Me.chkPrintPageNumbers.Location = New System.Drawing.Point(232, 44)
        Me.chkPrintPageNumbers.Name = "chkPrintPageNumbers"
        Me.chkPrintPageNumbers.Size = New System.Drawing.Size(117, 17)
        Me.chkPrintPageNumbers.TabIndex = 4
        Me.chkPrintPageNumbers.Text = "Print page &numbers"
        Me.chkPrintPageNumbers.UseVisualStyleBackColor = True
        '
        'chkPrintFileName
        '
        Me.chkPrintFileName.AutoSize = True
        Me.chkPrintFileName.Location = New System.Drawing.Point(124, 24)
        Me.chkPrintFileName.Name = "chkPrintFileName"
        Me.chkPrintFileName.Size = New System.Drawing.Size(92, 17)
        Me.chkPrintFileName.TabIndex = 3
        Me.chkPrintFileName.Text = "Print &file name"
        Me.chkPrintFileName.UseVisualStyleBackColor = True
        '
        'chkPrintFileSize
        '
        Me.chkPrintFileSize.AutoSize = True
        Me.chkPrintFileSize.Location = New System.Drawing.Point(124, 44)
        Me.chkPrintFileSize.Name = "chkPrintFileSize"
        Me.chkPrintFileSize.Size = New System.Drawing.Size(84, 17)
        Me.chkPrintFileSize.TabIndex = 2
        Me.chkPrintFileSize.Text = "Print file si&ze"
        Me.chkPrintFileSize.UseVisualStyleBackColor = True
        '
        'chkPrintFontType
        '
        Me.chkPrintFontType.AutoSize = True
        Me.chkPrintFontType.Location = New System.Drawing.Point(12, 44)
        Me.chkPrintFontType.Name = "chkPrintFontType"
        Me.chkPrintFontType.Size = New System.Drawing.Size(91, 17)
        Me.chkPrintFontType.TabIndex = 1
        Me.chkPrintFontType.Text = "Print font &type"
        Me.chkPrintFontType.UseVisualStyleBackColor = True
        '
        'chkPrintFontName
        '
        Me.chkPrintFontName.AutoSize = True
        Me.chkPrintFontName.Location = New System.Drawing.Point(12, 24)
        Me.chkPrintFontName.Name = "chkPrintFontName"
        Me.chkPrintFontName.Size = New System.Drawing.Size(97, 17)
        Me.chkPrintFontName.TabIndex = 0
        Me.chkPrintFontName.Text = "Print font &name"
        Me.chkPrintFontName.UseVisualStyleBackColor = True
        '
        'lblSampleText3
        '
        Me.lblSampleText3.AutoSize = True
        Me.lblSampleText3.Location = New System.Drawing.Point(16, 74)
        Me.lblSampleText3.Name = "lblSampleText3"
        Me.lblSampleText3.Size = New System.Drawing.Size(39, 13)
        Me.lblSampleText3.TabIndex = 5
        Me.lblSampleText3.Text = "Line 3:"
        '
        'cboSampleText3
        '
        Me.cboSampleText3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSampleText3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSampleText3.FormattingEnabled = True
        Me.cboSampleText3.Location = New System.Drawing.Point(153, 71)
        Me.cboSampleText3.Name = "cboSampleText3"
        Me.cboSampleText3.Size = New System.Drawing.Size(285, 21)
        Me.cboSampleText3.TabIndex = 4
        '
        'lblSampleText2
        '
        Me.lblSampleText2.AutoSize = True
        Me.lblSampleText2.Location = New System.Drawing.Point(16, 47)
        Me.lblSampleText2.Name = "lblSampleText2"
        Me.lblSampleText2.Size = New System.Drawing.Size(39, 13)
        Me.lblSampleText2.TabIndex = 3
        Me.lblSampleText2.Text = "Line 2:"
        '
        'cboSampleText2
        '
        Me.cboSampleText2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSampleText2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSampleText2.FormattingEnabled = True
        Me.cboSampleText2.Location = New System.Drawing.Point(153, 44)
        Me.cboSampleText2.Name = "cboSampleText2"
        Me.cboSampleText2.Size = New System.Drawing.Size(285, 21)
        Me.cboSampleText2.TabIndex = 2
        '
        'lblSampleText1
        '
        Me.lblSampleText1.AutoSize = True
        Me.lblSampleText1.Location = New System.Drawing.Point(16, 20)
        Me.lblSampleText1.Name = "lblSampleText1"
        Me.lblSampleText1.Size = New System.Drawing.Size(39, 13)
        Me.lblSampleText1.TabIndex = 1
        Me.lblSampleText1.Text = "Line 1:"
        '
        'grpSampleText
        '
        Me.grpSampleText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSampleText.Controls.Add(Me.lblSampleText4)
        Me.grpSampleText.Controls.Add(Me.cboSampleText4)
        Me.grpSampleText.Controls.Add(Me.lblSampleText3)
        Me.grpSampleText.Controls.Add(Me.cboSampleText3)
        Me.grpSampleText.Controls.Add(Me.lblSampleText2)
        Me.grpSampleText.Controls.Add(Me.cboSampleText2)
        Me.grpSampleText.Controls.Add(Me.lblSampleText1)
        Me.grpSampleText.Controls.Add(Me.cboSampleText1)
        Me.grpSampleText.Location = New System.Drawing.Point(3, 155)
        Me.grpSampleText.Name = "grpSampleText"
        Me.grpSampleText.Size = New System.Drawing.Size(444, 134)
        Me.grpSampleText.TabIndex = 7
        Me.grpSampleText.TabStop = False
        Me.grpSampleText.Text = "Sample Text"
        '
        'lblSampleText4
        '
        Me.lblSampleText4.AutoSize = True
        Me.lblSampleText4.Location = New System.Drawing.Point(16, 101)
        Me.lblSampleText4.Name = "lblSampleText4"
        Me.lblSampleText4.Size = New System.Drawing.Size(39, 13)
        Me.lblSampleText4.TabIndex = 7
        Me.lblSampleText4.Text = "Line 4:"
        '
        'cboSampleText4
        '
        Me.cboSampleText4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSampleText4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSampleText4.FormattingEnabled = True
        Me.cboSampleText4.Location = New System.Drawing.Point(153, 98)
        Me.cboSampleText4.Name = "cboSampleText4"
        Me.cboSampleText4.Size = New System.Drawing.Size(285, 21)
        Me.cboSampleText4.TabIndex = 6
        '
        'cboSampleText1
        '
        Me.cboSampleText1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSampleText1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSampleText1.FormattingEnabled = True
        Me.cboSampleText1.Location = New System.Drawing.Point(153, 17)
        Me.cboSampleText1.Name = "cboSampleText1"
        Me.cboSampleText1.Size = New System.Drawing.Size(285, 21)
        Me.cboSampleText1.TabIndex = 0
        '
        'grpFooter
        '
        Me.grpFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFooter.Controls.Add(Me.txtFooterRight)
        Me.grpFooter.Controls.Add(Me.txtFooterLeft)
        Me.grpFooter.Controls.Add(Me.lblFooterLeft)
        Me.grpFooter.Controls.Add(Me.lblFooterRight)
        Me.grpFooter.Location = New System.Drawing.Point(3, 295)
        Me.grpFooter.Name = "grpFooter"
        Me.grpFooter.Size = New System.Drawing.Size(444, 76)
        Me.grpFooter.TabIndex = 8
        Me.grpFooter.TabStop = False
        Me.grpFooter.Text = "Footers"
        '
        'txtFooterRight
        '
        Me.txtFooterRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFooterRight.Location = New System.Drawing.Point(153, 44)
        Me.txtFooterRight.Name = "txtFooterRight"
        Me.txtFooterRight.Size = New System.Drawing.Size(285, 20)
        Me.txtFooterRight.TabIndex = 5
        '
        'txtFooterLeft
        '
        Me.txtFooterLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFooterLeft.Location = New System.Drawing.Point(153, 17)
        Me.txtFooterLeft.Name = "txtFooterLeft"
        Me.txtFooterLeft.Size = New System.Drawing.Size(285, 20)
        Me.txtFooterLeft.TabIndex = 4
        '
        'lblFooterLeft
        '
        Me.lblFooterLeft.AutoSize = True
        Me.lblFooterLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFooterLeft.Location = New System.Drawing.Point(16, 20)
        Me.lblFooterLeft.Name = "lblFooterLeft"
        Me.lblFooterLeft.Size = New System.Drawing.Size(28, 13)
        Me.lblFooterLeft.TabIndex = 1
        Me.lblFooterLeft.Text = "Left:"
        '
        'lblFooterRight
        '
        Me.lblFooterRight.AutoSize = True
        Me.lblFooterRight.Location = New System.Drawing.Point(16, 47)
        Me.lblFooterRight.Name = "lblFooterRight"
        Me.lblFooterRight.Size = New System.Drawing.Size(35, 13)
        Me.lblFooterRight.TabIndex = 3
        Me.lblFooterRight.Text = "Right:"
        '
        'ctlOptionsTabSampleSheets
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Controls.Add(Me.grpFooter)
        Me.Controls.Add(Me.grpSamplePageDetails)
        Me.Controls.Add(Me.grpSampleText)
        Me.Name = "ctlOptionsTabSampleSheets"
        Me.Size = New System.Drawing.Size(450, 418)
        Me.Controls.SetChildIndex(Me.grpSampleText, 0)
        Me.Controls.SetChildIndex(Me.grpSamplePageDetails, 0)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.Controls.SetChildIndex(Me.grpFooter, 0)
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.grpSamplePageDetails.ResumeLayout(False)
        Me.grpSamplePageDetails.PerformLayout()
        Me.grpSampleText.ResumeLayout(False)
        Me.grpSampleText.PerformLayout()
        Me.grpFooter.ResumeLayout(False)
        Me.grpFooter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSamplePageDetails As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrintFullPath As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintPageNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFileName As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFileSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFontType As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFontName As System.Windows.Forms.CheckBox
    Friend WithEvents lblSampleText3 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText2 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText1 As System.Windows.Forms.Label
    Friend WithEvents grpSampleText As System.Windows.Forms.GroupBox
    Friend WithEvents cboSampleText1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText4 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText4 As System.Windows.Forms.ComboBox
    Friend WithEvents grpFooter As System.Windows.Forms.GroupBox
    Protected Friend WithEvents txtFooterRight As System.Windows.Forms.TextBox
    Protected Friend WithEvents txtFooterLeft As System.Windows.Forms.TextBox
    Friend WithEvents lblFooterLeft As System.Windows.Forms.Label
    Friend WithEvents lblFooterRight As System.Windows.Forms.Label
End Class
End Namespace
