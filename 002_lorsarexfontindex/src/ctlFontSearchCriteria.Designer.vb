<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFontSearchCriteria
	Inherits System.Windows.Forms.UserControl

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
    'Do not attempt to modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboCriteria = New System.Windows.Forms.ComboBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.rdoTrue = New System.Windows.Forms.RadioButton()
        Me.rdoFalse = New System.Windows.Forms.RadioButton()
        Me.cboValue = New System.Windows.Forms.ComboBox()
        Me.chkSubfolders = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cboCriteria
        '
        Me.cboCriteria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCriteria.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboCriteria.FormattingEnabled = True
        Me.cboCriteria.Location = New System.Drawing.Point(0, 0)
        Me.cboCriteria.Name = "cboCriteria"
        Me.cboCriteria.Size = New System.Drawing.Size(139, 21)
        Me.cboCriteria.TabIndex = 17
        '
        'txtValue
        '
        Me.txtValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValue.Location = New System.Drawing.Point(145, 0)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(175, 20)
        Me.txtValue.TabIndex = 16
        '
        'rdoTrue
        '
        Me.rdoTrue.AutoSize = True
        Me.rdoTrue.Location = New System.Drawing.Point(145, 1)
        Me.rdoTrue.Name = "rdoTrue"
        Me.rdoTrue.Size = New System.Drawing.Size(62, 17)
        Me.rdoTrue.TabIndex = 20
        Me.rdoTrue.TabStop = True
        Me.rdoTrue.Text = "rdoTrue"
        Me.rdoTrue.UseVisualStyleBackColor = True
        '
        'rdoFalse
        '
        Me.rdoFalse.AutoSize = True
        Me.rdoFalse.Location = New System.Drawing.Point(219, 1)
        Me.rdoFalse.Name = "rdoFalse"
        Me.rdoFalse.Size = New System.Drawing.Size(65, 17)
        Me.rdoFalse.TabIndex = 21
        Me.rdoFalse.TabStop = True
        Me.rdoFalse.Text = "rdoFalse"
        Me.rdoFalse.UseVisualStyleBackColor = True
        '
        'cboValue
        '
        Me.cboValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboValue.FormattingEnabled = True
        Me.cboValue.Location = New System.Drawing.Point(145, 0)
        Me.cboValue.Name = "cboValue"
        Me.cboValue.Size = New System.Drawing.Size(158, 21)
        Me.cboValue.TabIndex = 22
        '
        'chkSubfolders
        '
        Me.chkSubfolders.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSubfolders.AutoSize = True
        Me.chkSubfolders.Location = New System.Drawing.Point(145, 2)
        Me.chkSubfolders.Name = "chkSubfolders"
        Me.chkSubfolders.Size = New System.Drawing.Size(112, 17)
        Me.chkSubfolders.TabIndex = 23
        Me.chkSubfolders.Text = "Include subfolders"
        Me.chkSubfolders.UseVisualStyleBackColor = True
        '
        'ctlFontSearchCriteria
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.chkSubfolders)
        Me.Controls.Add(Me.cboValue)
        Me.Controls.Add(Me.rdoFalse)
        Me.Controls.Add(Me.rdoTrue)
        Me.Controls.Add(Me.cboCriteria)
        Me.Controls.Add(Me.txtValue)
        Me.MinimumSize = New System.Drawing.Size(260, 0)
        Me.Name = "ctlFontSearchCriteria"
        Me.Size = New System.Drawing.Size(324, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboCriteria As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents rdoTrue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFalse As System.Windows.Forms.RadioButton
    Friend WithEvents cboValue As System.Windows.Forms.ComboBox
    Friend WithEvents chkSubfolders As System.Windows.Forms.CheckBox
End Class
