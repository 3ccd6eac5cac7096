Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabUI
    Inherits ctlOptionsTabBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboCharacterSet = New System.Windows.Forms.ComboBox()
        Me.lblCharacterSet = New System.Windows.Forms.Label()
        Me.chkDisplayFullPath = New System.Windows.Forms.CheckBox()
        Me.cboGridSize = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkDisplayUnicode = New System.Windows.Forms.CheckBox()
        Me.chkVistaIcons = New System.Windows.Forms.CheckBox()
        Me.chkDisplayANSI = New System.Windows.Forms.CheckBox()
        Me.chkVisualStyles = New System.Windows.Forms.CheckBox()
        Me.chkDropShadow = New System.Windows.Forms.CheckBox()
        Me.lstTabOrder = New WelteRia.ctlListboxdrag(Me.components)
        Me.chkFadeIn = New System.Windows.Forms.CheckBox()
        Me.chkFadeOut = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.lblTabOrder = New System.Windows.Forms.Label()
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(505, 52)
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(497, 44)
        Me.lblText.Text = "These options control the Printer's Apprentice user interface. Use these options "& _
            "to customize the software." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboCharacterSet)
        Me.GroupBox1.Controls.Add(Me.lblCharacterSet)
        Me.GroupBox1.Controls.Add(Me.chkDisplayFullPath)
        Me.GroupBox1.Controls.Add(Me.cboGridSize)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(503, 97)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General"
        '
        'cboCharacterSet
        '
        Me.cboCharacterSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharacterSet.Location = New System.Drawing.Point(152, 64)
        Me.cboCharacterSet.Name = "cboCharacterSet"
        Me.cboCharacterSet.Size = New System.Drawing.Size(147, 21)
        Me.cboCharacterSet.TabIndex = 4
        '
        'lblCharacterSet
        '
        Me.lblCharacterSet.AutoSize = True
        Me.lblCharacterSet.Location = New System.Drawing.Point(13, 67)
        Me.lblCharacterSet.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCharacterSet.Name = "lblCharacterSet"
        Me.lblCharacterSet.Size = New System.Drawing.Size(75, 13)
        Me.lblCharacterSet.TabIndex = 3
        Me.lblCharacterSet.Text = "Character Set:"
        '
        'chkDisplayFullPath
        '
        Me.chkDisplayFullPath.Location = New System.Drawing.Point(16, 19)
        Me.chkDisplayFullPath.Name = "chkDisplayFullPath"
        Me.chkDisplayFullPath.Size = New System.Drawing.Size(208, 16)
        Me.chkDisplayFullPath.TabIndex = 2
        Me.chkDisplayFullPath.Text = "Show full path for font files"
        '
        'cboGridSize
        '
        Me.cboGridSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridSize.Location = New System.Drawing.Point(152, 40)
        Me.cboGridSize.Name = "cboGridSize"
        Me.cboGridSize.Size = New System.Drawing.Size(88, 21)
        Me.cboGridSize.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 43)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Character Set grid size:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.chkDisplayUnicode)
        Me.GroupBox2.Controls.Add(Me.chkVistaIcons)
        Me.GroupBox2.Controls.Add(Me.chkDisplayANSI)
        Me.GroupBox2.Controls.Add(Me.chkVisualStyles)
        Me.GroupBox2.Controls.Add(Me.chkDropShadow)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 301)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(503, 118)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Other Options"
        '
        'chkDisplayUnicode
        '
        Me.chkDisplayUnicode.Location = New System.Drawing.Point(16, 57)
        Me.chkDisplayUnicode.Name = "chkDisplayUnicode"
        Me.chkDisplayUnicode.Size = New System.Drawing.Size(208, 16)
        Me.chkDisplayUnicode.TabIndex = 2
        Me.chkDisplayUnicode.Text = "Display Unicode value in corner"
        '
        'chkVistaIcons
        '
        Me.chkVistaIcons.Location = New System.Drawing.Point(16, 76)
        Me.chkVistaIcons.Name = "chkVistaIcons"
        Me.chkVistaIcons.Size = New System.Drawing.Size(242, 17)
        Me.chkVistaIcons.TabIndex = 2
        Me.chkVistaIcons.Text = "Use Vista icons"
        '
        'chkDisplayANSI
        '
        Me.chkDisplayANSI.Location = New System.Drawing.Point(16, 38)
        Me.chkDisplayANSI.Name = "chkDisplayANSI"
        Me.chkDisplayANSI.Size = New System.Drawing.Size(208, 16)
        Me.chkDisplayANSI.TabIndex = 1
        Me.chkDisplayANSI.Text = "Display ANSI code in corner"
        '
        'chkVisualStyles
        '
        Me.chkVisualStyles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVisualStyles.Location = New System.Drawing.Point(16, 95)
        Me.chkVisualStyles.Name = "chkVisualStyles"
        Me.chkVisualStyles.Size = New System.Drawing.Size(481, 17)
        Me.chkVisualStyles.TabIndex = 3
        Me.chkVisualStyles.Text = "Use Windows Visual Styles (requires restart)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkDropShadow
        '
        Me.chkDropShadow.Location = New System.Drawing.Point(16, 19)
        Me.chkDropShadow.Name = "chkDropShadow"
        Me.chkDropShadow.Size = New System.Drawing.Size(216, 16)
        Me.chkDropShadow.TabIndex = 0
        Me.chkDropShadow.Text = "Show drop shadows behind text"
        '
        'lstTabOrder
        '
        Me.lstTabOrder.FormattingEnabled = True
        Me.lstTabOrder.Items.AddRange(New Object() {"Single Character", "Character Chart", "Sample Text", "Keyboard", "Font Information", "Font List", "Compare Selected Fonts"})
        Me.lstTabOrder.Location = New System.Drawing.Point(14, 23)
        Me.lstTabOrder.Name = "lstTabOrder"
        Me.lstTabOrder.Size = New System.Drawing.Size(171, 95)
        Me.lstTabOrder.TabIndex = 3
        '
        'chkFadeIn
        '
        Me.chkFadeIn.Location = New System.Drawing.Point(475, 260)
        Me.chkFadeIn.Name = "chkFadeIn"
        Me.chkFadeIn.Size = New System.Drawing.Size(216, 16)
        Me.chkFadeIn.TabIndex = 0
        Me.chkFadeIn.Text = "Enable screen fade in"
        Me.chkFadeIn.Visible = False
        '
        'chkFadeOut
        '
        Me.chkFadeOut.Location = New System.Drawing.Point(475, 243)
        Me.chkFadeOut.Name = "chkFadeOut"
        Me.chkFadeOut.Size = New System.Drawing.Size(208, 16)
        Me.chkFadeOut.TabIndex = 1
        Me.chkFadeOut.Text = "Enable screen fade out"
        Me.chkFadeOut.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cmdDefault)
        Me.GroupBox3.Controls.Add(Me.lstTabOrder)
        Me.GroupBox3.Controls.Add(Me.lblTabOrder)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 164)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(503, 131)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tab Order"
        '
        'cmdDefault
        '
        Me.cmdDefault.Location = New System.Drawing.Point(212, 49)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(119, 23)
        Me.cmdDefault.TabIndex = 4
        Me.cmdDefault.Text = "Use Default Order"
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        'lblTabOrder
        '
        Me.lblTabOrder.AutoSize = True
        Me.lblTabOrder.Location = New System.Drawing.Point(209, 23)
        Me.lblTabOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTabOrder.Name = "lblTabOrder"
        Me.lblTabOrder.Size = New System.Drawing.Size(223, 13)
        Me.lblTabOrder.TabIndex = 0
        Me.lblTabOrder.Text = "Drag the names in the list to reorder your tabs."
        '
        'ctlOptionsTabUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.chkFadeOut)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkFadeIn)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "ctlOptionsTabUI"
        Me.Size = New System.Drawing.Size(511, 426)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.chkFadeIn, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.chkFadeOut, 0)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDropShadow As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayANSI As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboGridSize As System.Windows.Forms.ComboBox
    Friend WithEvents chkVistaIcons As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayFullPath As System.Windows.Forms.CheckBox
    Friend WithEvents cboCharacterSet As System.Windows.Forms.ComboBox
    Friend WithEvents lblCharacterSet As System.Windows.Forms.Label
    Friend WithEvents chkDisplayUnicode As System.Windows.Forms.CheckBox
    Friend WithEvents lstTabOrder As WelteRia.ctlListboxdrag
    Friend WithEvents chkFadeIn As System.Windows.Forms.CheckBox
    Friend WithEvents chkFadeOut As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTabOrder As System.Windows.Forms.Label
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents chkVisualStyles As System.Windows.Forms.CheckBox
End Class
End Namespace
