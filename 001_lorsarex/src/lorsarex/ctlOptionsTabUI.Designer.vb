Namespace lorsarex
Partial Class ctlOptionsTabUI
    Inherits ctlOptionsTabBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstTabOrder As ctlListboxdrag
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTabOrder As System.Windows.Forms.Label
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents chkShowHiddenFonts As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtect As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinimizeToTray As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoSelectCheckbox As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSelectClassic As System.Windows.Forms.RadioButton
    Friend WithEvents lblHidden As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblHidden = New System.Windows.Forms.Label()
        Me.chkMinimizeToTray = New System.Windows.Forms.CheckBox()
        Me.chkProtect = New System.Windows.Forms.CheckBox()
        Me.chkShowHiddenFonts = New System.Windows.Forms.CheckBox()
        Me.lstTabOrder = New lorsarex.ctlListboxdrag(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.lblTabOrder = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoSelectCheckbox = New System.Windows.Forms.RadioButton()
        Me.rdoSelectClassic = New System.Windows.Forms.RadioButton()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lblHidden)
        Me.GroupBox2.Controls.Add(Me.chkMinimizeToTray)
        Me.GroupBox2.Controls.Add(Me.chkProtect)
        Me.GroupBox2.Controls.Add(Me.chkShowHiddenFonts)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 183)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(369, 109)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Application"
        '
        'lblHidden
        '
        Me.lblHidden.AutoSize = True
        Me.lblHidden.Location = New System.Drawing.Point(30, 85)
        Me.lblHidden.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHidden.Name = "lblHidden"
        Me.lblHidden.Size = New System.Drawing.Size(241, 13)
        Me.lblHidden.TabIndex = 5
        Me.lblHidden.Text = "Hidden fonts are displayed in gray text in font lists."
        '
        'chkMinimizeToTray
        '
        Me.chkMinimizeToTray.AutoSize = True
        Me.chkMinimizeToTray.Location = New System.Drawing.Point(13, 22)
        Me.chkMinimizeToTray.Name = "chkMinimizeToTray"
        Me.chkMinimizeToTray.Size = New System.Drawing.Size(133, 17)
        Me.chkMinimizeToTray.TabIndex = 6
        Me.chkMinimizeToTray.Text = "Minimize to system tray"
        '
        'chkProtect
        '
        Me.chkProtect.AutoSize = True
        Me.chkProtect.Location = New System.Drawing.Point(13, 43)
        Me.chkProtect.Name = "chkProtect"
        Me.chkProtect.Size = New System.Drawing.Size(289, 17)
        Me.chkProtect.TabIndex = 5
        Me.chkProtect.Text = "Warn before uninstalling Windows fonts (recommended)"
        '
        'chkShowHiddenFonts
        '
        Me.chkShowHiddenFonts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowHiddenFonts.AutoSize = True
        Me.chkShowHiddenFonts.Location = New System.Drawing.Point(13, 65)
        Me.chkShowHiddenFonts.Name = "chkShowHiddenFonts"
        Me.chkShowHiddenFonts.Size = New System.Drawing.Size(175, 17)
        Me.chkShowHiddenFonts.TabIndex = 4
        Me.chkShowHiddenFonts.Text = "Show fonts hidden by Windows"
        '
        'lstTabOrder
        '
        Me.lstTabOrder.FormattingEnabled = True
        Me.lstTabOrder.Items.AddRange(New Object() {"Single Character", "Character Chart", "Sample Text", "Keyboard", "Font Information", "Font List", "Compare Selected Fonts"})
        Me.lstTabOrder.Location = New System.Drawing.Point(13, 39)
        Me.lstTabOrder.Name = "lstTabOrder"
        Me.lstTabOrder.Size = New System.Drawing.Size(171, 95)
        Me.lstTabOrder.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cmdDefault)
        Me.GroupBox3.Controls.Add(Me.lstTabOrder)
        Me.GroupBox3.Controls.Add(Me.lblTabOrder)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 30)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(369, 147)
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
        Me.lblTabOrder.Location = New System.Drawing.Point(10, 21)
        Me.lblTabOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTabOrder.Name = "lblTabOrder"
        Me.lblTabOrder.Size = New System.Drawing.Size(223, 13)
        Me.lblTabOrder.TabIndex = 0
        Me.lblTabOrder.Text = "Drag the names in the list to reorder your tabs."
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(127, 17)
        Me.lblTitle.TabIndex = 5
        Me.lblTitle.Text = "General Options"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.rdoSelectCheckbox)
        Me.GroupBox1.Controls.Add(Me.rdoSelectClassic)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 298)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 74)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "To Select Multiple Fonts"
        '
        'rdoSelectCheckbox
        '
        Me.rdoSelectCheckbox.AutoSize = True
        Me.rdoSelectCheckbox.Location = New System.Drawing.Point(16, 44)
        Me.rdoSelectCheckbox.Name = "rdoSelectCheckbox"
        Me.rdoSelectCheckbox.Size = New System.Drawing.Size(105, 17)
        Me.rdoSelectCheckbox.TabIndex = 1
        Me.rdoSelectCheckbox.TabStop = True
        Me.rdoSelectCheckbox.Text = "Use checkboxes"
        Me.rdoSelectCheckbox.UseVisualStyleBackColor = True
        '
        'rdoSelectClassic
        '
        Me.rdoSelectClassic.AutoSize = True
        Me.rdoSelectClassic.Location = New System.Drawing.Point(16, 21)
        Me.rdoSelectClassic.Name = "rdoSelectClassic"
        Me.rdoSelectClassic.Size = New System.Drawing.Size(255, 17)
        Me.rdoSelectClassic.TabIndex = 0
        Me.rdoSelectClassic.TabStop = True
        Me.rdoSelectClassic.Text = "Use ctrl-click && shift-click (like Windows Explorer)"
        Me.rdoSelectClassic.UseVisualStyleBackColor = True
        '
        'ctlOptionsTabUI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.MinimumSize = New System.Drawing.Size(375, 460)
        Me.Name = "ctlOptionsTabUI"
        Me.Size = New System.Drawing.Size(375, 460)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
