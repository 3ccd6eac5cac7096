Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabFontViewing
    Inherits lorsarex.ctlOptionsTabBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboCharacterSetValueSize = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboGridSize = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkDisplayUnicode = New System.Windows.Forms.CheckBox
        Me.lblCharacterSet = New System.Windows.Forms.Label
        Me.chkDisplayANSI = New System.Windows.Forms.CheckBox
        Me.cboCharacterSet = New System.Windows.Forms.ComboBox
        Me.chkDropShadow = New System.Windows.Forms.CheckBox
        Me.chkDisplayFullPath = New System.Windows.Forms.CheckBox
        Me.grpGeneral = New System.Windows.Forms.GroupBox
        Me.grpCharacterSet = New System.Windows.Forms.GroupBox
        Me.grpInternational = New System.Windows.Forms.GroupBox
        Me.cboSubrange = New System.Windows.Forms.ComboBox
        Me.lblSubrange = New System.Windows.Forms.Label
        Me.grpSingleCharacter = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboSingleCharacterValueSize = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpGeneral.SuspendLayout()
        Me.grpCharacterSet.SuspendLayout()
        Me.grpInternational.SuspendLayout()
        Me.grpSingleCharacter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(100, 17)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Font Viewing"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(229, 53)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "pixels"
        '
        'cboCharacterSetValueSize
        '
        Me.cboCharacterSetValueSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharacterSetValueSize.Items.AddRange(New Object() {"8", "10", "12", "14", "16", "18", "20", "24"})
        Me.cboCharacterSetValueSize.Location = New System.Drawing.Point(136, 50)
        Me.cboCharacterSetValueSize.Name = "cboCharacterSetValueSize"
        Me.cboCharacterSetValueSize.Size = New System.Drawing.Size(81, 21)
        Me.cboCharacterSetValueSize.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 53)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Information size:"
        '
        'cboGridSize
        '
        Me.cboGridSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridSize.Location = New System.Drawing.Point(136, 23)
        Me.cboGridSize.Name = "cboGridSize"
        Me.cboGridSize.Size = New System.Drawing.Size(162, 21)
        Me.cboGridSize.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Grid size:"
        '
        'chkDisplayUnicode
        '
        Me.chkDisplayUnicode.AutoSize = True
        Me.chkDisplayUnicode.Location = New System.Drawing.Point(13, 86)
        Me.chkDisplayUnicode.Name = "chkDisplayUnicode"
        Me.chkDisplayUnicode.Size = New System.Drawing.Size(208, 17)
        Me.chkDisplayUnicode.TabIndex = 3
        Me.chkDisplayUnicode.Text = "Display Unicode value in corner of grid"
        '
        'lblCharacterSet
        '
        Me.lblCharacterSet.AutoSize = True
        Me.lblCharacterSet.Location = New System.Drawing.Point(10, 29)
        Me.lblCharacterSet.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCharacterSet.Name = "lblCharacterSet"
        Me.lblCharacterSet.Size = New System.Drawing.Size(75, 13)
        Me.lblCharacterSet.TabIndex = 0
        Me.lblCharacterSet.Text = "Character Set:"
        '
        'chkDisplayANSI
        '
        Me.chkDisplayANSI.AutoSize = True
        Me.chkDisplayANSI.Location = New System.Drawing.Point(13, 64)
        Me.chkDisplayANSI.Name = "chkDisplayANSI"
        Me.chkDisplayANSI.Size = New System.Drawing.Size(191, 17)
        Me.chkDisplayANSI.TabIndex = 2
        Me.chkDisplayANSI.Text = "Display ANSI code in corner of grid"
        '
        'cboCharacterSet
        '
        Me.cboCharacterSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharacterSet.Location = New System.Drawing.Point(136, 26)
        Me.cboCharacterSet.Name = "cboCharacterSet"
        Me.cboCharacterSet.Size = New System.Drawing.Size(162, 21)
        Me.cboCharacterSet.TabIndex = 1
        '
        'chkDropShadow
        '
        Me.chkDropShadow.AutoSize = True
        Me.chkDropShadow.Location = New System.Drawing.Point(13, 42)
        Me.chkDropShadow.Name = "chkDropShadow"
        Me.chkDropShadow.Size = New System.Drawing.Size(177, 17)
        Me.chkDropShadow.TabIndex = 1
        Me.chkDropShadow.Text = "Show drop shadows behind text"
        '
        'chkDisplayFullPath
        '
        Me.chkDisplayFullPath.AutoSize = True
        Me.chkDisplayFullPath.Location = New System.Drawing.Point(13, 20)
        Me.chkDisplayFullPath.Name = "chkDisplayFullPath"
        Me.chkDisplayFullPath.Size = New System.Drawing.Size(150, 17)
        Me.chkDisplayFullPath.TabIndex = 0
        Me.chkDisplayFullPath.Text = "Show full path for font files"
        '
        'grpGeneral
        '
        Me.grpGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGeneral.Controls.Add(Me.chkDisplayUnicode)
        Me.grpGeneral.Controls.Add(Me.chkDisplayFullPath)
        Me.grpGeneral.Controls.Add(Me.chkDropShadow)
        Me.grpGeneral.Controls.Add(Me.chkDisplayANSI)
        Me.grpGeneral.Location = New System.Drawing.Point(3, 30)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.Size = New System.Drawing.Size(369, 112)
        Me.grpGeneral.TabIndex = 1
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.Text = "General"
        '
        'grpCharacterSet
        '
        Me.grpCharacterSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCharacterSet.Controls.Add(Me.Label3)
        Me.grpCharacterSet.Controls.Add(Me.Label1)
        Me.grpCharacterSet.Controls.Add(Me.cboGridSize)
        Me.grpCharacterSet.Controls.Add(Me.cboCharacterSetValueSize)
        Me.grpCharacterSet.Controls.Add(Me.Label4)
        Me.grpCharacterSet.Location = New System.Drawing.Point(3, 216)
        Me.grpCharacterSet.Name = "grpCharacterSet"
        Me.grpCharacterSet.Size = New System.Drawing.Size(369, 89)
        Me.grpCharacterSet.TabIndex = 3
        Me.grpCharacterSet.TabStop = False
        Me.grpCharacterSet.Text = "Character Set Tab"
        '
        'grpInternational
        '
        Me.grpInternational.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInternational.Controls.Add(Me.cboSubrange)
        Me.grpInternational.Controls.Add(Me.lblSubrange)
        Me.grpInternational.Controls.Add(Me.cboCharacterSet)
        Me.grpInternational.Controls.Add(Me.lblCharacterSet)
        Me.grpInternational.Location = New System.Drawing.Point(3, 311)
        Me.grpInternational.Name = "grpInternational"
        Me.grpInternational.Size = New System.Drawing.Size(369, 94)
        Me.grpInternational.TabIndex = 4
        Me.grpInternational.TabStop = False
        Me.grpInternational.Text = "International"
        '
        'cboSubrange
        '
        Me.cboSubrange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubrange.Location = New System.Drawing.Point(136, 53)
        Me.cboSubrange.Name = "cboSubrange"
        Me.cboSubrange.Size = New System.Drawing.Size(162, 21)
        Me.cboSubrange.TabIndex = 3
        '
        'lblSubrange
        '
        Me.lblSubrange.AutoSize = True
        Me.lblSubrange.Location = New System.Drawing.Point(10, 56)
        Me.lblSubrange.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSubrange.Name = "lblSubrange"
        Me.lblSubrange.Size = New System.Drawing.Size(99, 13)
        Me.lblSubrange.TabIndex = 2
        Me.lblSubrange.Text = "Unicode Subrange:"
        '
        'grpSingleCharacter
        '
        Me.grpSingleCharacter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSingleCharacter.Controls.Add(Me.Label2)
        Me.grpSingleCharacter.Controls.Add(Me.cboSingleCharacterValueSize)
        Me.grpSingleCharacter.Controls.Add(Me.Label6)
        Me.grpSingleCharacter.Location = New System.Drawing.Point(3, 148)
        Me.grpSingleCharacter.Name = "grpSingleCharacter"
        Me.grpSingleCharacter.Size = New System.Drawing.Size(369, 62)
        Me.grpSingleCharacter.TabIndex = 2
        Me.grpSingleCharacter.TabStop = False
        Me.grpSingleCharacter.Text = "Single Character Tab"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 26)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Information size:"
        '
        'cboSingleCharacterValueSize
        '
        Me.cboSingleCharacterValueSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSingleCharacterValueSize.Items.AddRange(New Object() {"8", "10", "12", "14", "16", "18", "20", "24"})
        Me.cboSingleCharacterValueSize.Location = New System.Drawing.Point(136, 23)
        Me.cboSingleCharacterValueSize.Name = "cboSingleCharacterValueSize"
        Me.cboSingleCharacterValueSize.Size = New System.Drawing.Size(81, 21)
        Me.cboSingleCharacterValueSize.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(229, 26)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "pixels"
        '
        'ctlOptionsTabFontViewing
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpSingleCharacter)
        Me.Controls.Add(Me.grpInternational)
        Me.Controls.Add(Me.grpCharacterSet)
        Me.Controls.Add(Me.grpGeneral)
        Me.Controls.Add(Me.lblTitle)
        Me.MinimumSize = New System.Drawing.Size(375, 460)
        Me.Name = "ctlOptionsTabFontViewing"
        Me.Size = New System.Drawing.Size(375, 460)
        Me.grpGeneral.ResumeLayout(False)
        Me.grpGeneral.PerformLayout()
        Me.grpCharacterSet.ResumeLayout(False)
        Me.grpCharacterSet.PerformLayout()
        Me.grpInternational.ResumeLayout(False)
        Me.grpInternational.PerformLayout()
        Me.grpSingleCharacter.ResumeLayout(False)
        Me.grpSingleCharacter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboCharacterSetValueSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboGridSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDisplayUnicode As System.Windows.Forms.CheckBox
    Friend WithEvents lblCharacterSet As System.Windows.Forms.Label
    Friend WithEvents chkDisplayANSI As System.Windows.Forms.CheckBox
    Friend WithEvents cboCharacterSet As System.Windows.Forms.ComboBox
    Friend WithEvents chkDropShadow As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayFullPath As System.Windows.Forms.CheckBox
    Friend WithEvents grpGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents grpCharacterSet As System.Windows.Forms.GroupBox
    Friend WithEvents grpInternational As System.Windows.Forms.GroupBox
    Friend WithEvents cboSubrange As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubrange As System.Windows.Forms.Label
    Friend WithEvents grpSingleCharacter As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSingleCharacterValueSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
End Namespace
