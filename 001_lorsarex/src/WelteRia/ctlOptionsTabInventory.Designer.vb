Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabInventory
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
        Me.grpCatalogPageDetails = New System.Windows.Forms.GroupBox
        Me.chkPrintFullPath = New System.Windows.Forms.CheckBox
        Me.chkPrintPageNumbers = New System.Windows.Forms.CheckBox
        Me.chkPrintFileName = New System.Windows.Forms.CheckBox
        Me.chkPrintFileSize = New System.Windows.Forms.CheckBox
        Me.chkPrintFontType = New System.Windows.Forms.CheckBox
        Me.chkPrintFontName = New System.Windows.Forms.CheckBox
        Me.grpCatalogFontSizes = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblInfoFontSize = New System.Windows.Forms.Label
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.cboFontSize = New System.Windows.Forms.ComboBox
        Me.cboInfoFontSize = New System.Windows.Forms.ComboBox
        Me.grpSampleText = New System.Windows.Forms.GroupBox
        Me.lblSampleText4 = New System.Windows.Forms.Label
        Me.cboSampleText4 = New System.Windows.Forms.ComboBox
        Me.lblSampleText3 = New System.Windows.Forms.Label
        Me.cboSampleText3 = New System.Windows.Forms.ComboBox
        Me.lblSampleText2 = New System.Windows.Forms.Label
        Me.cboSampleText2 = New System.Windows.Forms.ComboBox
        Me.lblSampleText1 = New System.Windows.Forms.Label
        Me.cboSampleText1 = New System.Windows.Forms.ComboBox
        Me.grpFooter = New System.Windows.Forms.GroupBox
        Me.txtFooterRight = New System.Windows.Forms.TextBox
        Me.txtFooterLeft = New System.Windows.Forms.TextBox
        Me.lblFooterLeft = New System.Windows.Forms.Label
        Me.lblFooterRight = New System.Windows.Forms.Label
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.grpCatalogPageDetails.SuspendLayout()
        Me.grpCatalogFontSizes.SuspendLayout()
        Me.grpSampleText.SuspendLayout()
        Me.grpFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(363, 52)
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(355, 44)
        Me.lblText.Text = "These options let you customize what is printed and the font sizes on font catalog" & _
            " sheets."
        '
        'grpCatalogPageDetails
        '
        Me.grpCatalogPageDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCatalogPageDetails.Controls.Add(Me.chkPrintFullPath)
        Me.grpCatalogPageDetails.Controls.Add(Me.chkPrintPageNumbers)
        Me.grpCatalogPageDetails.Controls.Add(Me.chkPrintFileName)
        Me.grpCatalogPageDetails.Controls.Add(Me.chkPrintFileSize)
        Me.grpCatalogPageDetails.Controls.Add(Me.chkPrintFontType)
        Me.grpCatalogPageDetails.Controls.Add(Me.chkPrintFontName)
        Me.grpCatalogPageDetails.Location = New System.Drawing.Point(3, 61)
        Me.grpCatalogPageDetails.Name = "grpCatalogPageDetails"
        Me.grpCatalogPageDetails.Size = New System.Drawing.Size(363, 88)
        Me.grpCatalogPageDetails.TabIndex = 4
        Me.grpCatalogPageDetails.TabStop = False
        Me.grpCatalogPageDetails.Text = "Font Catalog Details"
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
        'grpCatalogFontSizes
        '
        Me.grpCatalogFontSizes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCatalogFontSizes.Controls.Add(Me.Label1)
        Me.grpCatalogFontSizes.Controls.Add(Me.Label2)
        Me.grpCatalogFontSizes.Controls.Add(Me.lblInfoFontSize)
        Me.grpCatalogFontSizes.Controls.Add(Me.lblFontSize)
        Me.grpCatalogFontSizes.Controls.Add(Me.cboFontSize)
        Me.grpCatalogFontSizes.Controls.Add(Me.cboInfoFontSize)
        Me.grpCatalogFontSizes.Location = New System.Drawing.Point(3, 155)
        Me.grpCatalogFontSizes.Name = "grpCatalogFontSizes"
        Me.grpCatalogFontSizes.Size = New System.Drawing.Size(363, 76)
        Me.grpCatalogFontSizes.TabIndex = 5
        Me.grpCatalogFontSizes.TabStop = False
        Me.grpCatalogFontSizes.Text = "Font Sizes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(235, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "points"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(235, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "points"
        '
        'lblInfoFontSize
        '
        Me.lblInfoFontSize.AutoSize = True
        Me.lblInfoFontSize.Location = New System.Drawing.Point(16, 47)
        Me.lblInfoFontSize.Name = "lblInfoFontSize"
        Me.lblInfoFontSize.Size = New System.Drawing.Size(104, 13)
        Me.lblInfoFontSize.TabIndex = 3
        Me.lblInfoFontSize.Text = "Information font siz&e:"
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFontSize.Location = New System.Drawing.Point(16, 20)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(88, 13)
        Me.lblFontSize.TabIndex = 1
        Me.lblFontSize.Text = "Font sample s&ize:"
        '
        'cboFontSize
        '
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Items.AddRange(New Object() {"8", "10", "12", "14", "16", "18", "20", "24", "36", "72"})
        Me.cboFontSize.Location = New System.Drawing.Point(153, 17)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(76, 21)
        Me.cboFontSize.TabIndex = 2
        '
        'cboInfoFontSize
        '
        Me.cboInfoFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInfoFontSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboInfoFontSize.FormattingEnabled = True
        Me.cboInfoFontSize.Items.AddRange(New Object() {"6", "8", "10", "12"})
        Me.cboInfoFontSize.Location = New System.Drawing.Point(153, 44)
        Me.cboInfoFontSize.Name = "cboInfoFontSize"
        Me.cboInfoFontSize.Size = New System.Drawing.Size(76, 21)
        Me.cboInfoFontSize.TabIndex = 6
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
        Me.grpSampleText.Location = New System.Drawing.Point(3, 237)
        Me.grpSampleText.Name = "grpSampleText"
        Me.grpSampleText.Size = New System.Drawing.Size(363, 130)
        Me.grpSampleText.TabIndex = 6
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
        Me.cboSampleText4.Size = New System.Drawing.Size(204, 21)
        Me.cboSampleText4.TabIndex = 6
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
        Me.cboSampleText3.Size = New System.Drawing.Size(204, 21)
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
        Me.cboSampleText2.Size = New System.Drawing.Size(204, 21)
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
        'cboSampleText1
        '
        Me.cboSampleText1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSampleText1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSampleText1.FormattingEnabled = True
        Me.cboSampleText1.Location = New System.Drawing.Point(153, 17)
        Me.cboSampleText1.Name = "cboSampleText1"
        Me.cboSampleText1.Size = New System.Drawing.Size(204, 21)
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
        Me.grpFooter.Location = New System.Drawing.Point(3, 373)
        Me.grpFooter.Name = "grpFooter"
        Me.grpFooter.Size = New System.Drawing.Size(363, 76)
        Me.grpFooter.TabIndex = 6
        Me.grpFooter.TabStop = False
        Me.grpFooter.Text = "Footers"
        '
        'txtFooterRight
        '
        Me.txtFooterRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFooterRight.Location = New System.Drawing.Point(153, 44)
        Me.txtFooterRight.Name = "txtFooterRight"
        Me.txtFooterRight.Size = New System.Drawing.Size(204, 20)
        Me.txtFooterRight.TabIndex = 5
        '
        'txtFooterLeft
        '
        Me.txtFooterLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFooterLeft.Location = New System.Drawing.Point(153, 17)
        Me.txtFooterLeft.Name = "txtFooterLeft"
        Me.txtFooterLeft.Size = New System.Drawing.Size(204, 20)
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
        'ctlOptionsTabInventory
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Controls.Add(Me.grpSampleText)
        Me.Controls.Add(Me.grpFooter)
        Me.Controls.Add(Me.grpCatalogPageDetails)
        Me.Controls.Add(Me.grpCatalogFontSizes)
        Me.Name = "ctlOptionsTabInventory"
        Me.Size = New System.Drawing.Size(369, 460)
        Me.Controls.SetChildIndex(Me.grpCatalogFontSizes, 0)
        Me.Controls.SetChildIndex(Me.grpCatalogPageDetails, 0)
        Me.Controls.SetChildIndex(Me.grpFooter, 0)
        Me.Controls.SetChildIndex(Me.grpSampleText, 0)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.grpCatalogPageDetails.ResumeLayout(False)
        Me.grpCatalogPageDetails.PerformLayout()
        Me.grpCatalogFontSizes.ResumeLayout(False)
        Me.grpCatalogFontSizes.PerformLayout()
        Me.grpSampleText.ResumeLayout(False)
        Me.grpSampleText.PerformLayout()
        Me.grpFooter.ResumeLayout(False)
        Me.grpFooter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCatalogPageDetails As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrintFullPath As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintPageNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFileName As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFileSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFontType As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFontName As System.Windows.Forms.CheckBox
    Friend WithEvents grpCatalogFontSizes As System.Windows.Forms.GroupBox
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblInfoFontSize As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents cboInfoFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpSampleText As System.Windows.Forms.GroupBox
    Friend WithEvents lblSampleText1 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText3 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText2 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleText4 As System.Windows.Forms.Label
    Friend WithEvents cboSampleText4 As System.Windows.Forms.ComboBox
    Friend WithEvents grpFooter As System.Windows.Forms.GroupBox
    Friend WithEvents lblFooterLeft As System.Windows.Forms.Label
    Friend WithEvents lblFooterRight As System.Windows.Forms.Label
    Protected Friend WithEvents txtFooterRight As System.Windows.Forms.TextBox
    Protected Friend WithEvents txtFooterLeft As System.Windows.Forms.TextBox
End Class
End Namespace
