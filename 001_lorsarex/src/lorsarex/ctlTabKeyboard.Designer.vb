Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTabKeyboard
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
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblKeyboard = New System.Windows.Forms.Label()
        Me.cboKeyboard = New System.Windows.Forms.ComboBox()
        Me.ctlKeyboard = New lorsarex.ctlKeyboard()
        Me.ctlTitlePanel = New lorsarex.ctlFontTitlePanel()
        Me.SuspendLayout()
        '
        'lblKeyboard
        '
        Me.lblKeyboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyboard.AutoSize = True
        Me.lblKeyboard.Location = New System.Drawing.Point(186, 64)
        Me.lblKeyboard.Name = "lblKeyboard"
        Me.lblKeyboard.Size = New System.Drawing.Size(55, 13)
        Me.lblKeyboard.TabIndex = 20
        Me.lblKeyboard.Text = "Keyboard:"
        '
        'cboKeyboard
        '
        Me.cboKeyboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboKeyboard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKeyboard.FormattingEnabled = True
        Me.cboKeyboard.Location = New System.Drawing.Point(247, 61)
        Me.cboKeyboard.Name = "cboKeyboard"
        Me.cboKeyboard.Size = New System.Drawing.Size(189, 21)
        Me.cboKeyboard.TabIndex = 21
        '
        'ctlKeyboard
        '
        Me.ctlKeyboard.BackColor = System.Drawing.Color.White
        Me.ctlKeyboard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlKeyboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlKeyboard.Location = New System.Drawing.Point(0, 52)
        Me.ctlKeyboard.Name = "ctlKeyboard"
        Me.ctlKeyboard.pColorScheme = lorsarex.eKeyboardColorScheme.OfficeBeige
        Me.ctlKeyboard.pFontFamily = Nothing
        Me.ctlKeyboard.pFontName = "Tahoma"
        Me.ctlKeyboard.pRedrawBorders = CType(True, Object)
        Me.ctlKeyboard.pRedrawKeys = CType(True, Object)
        Me.ctlKeyboard.pRedrawLabels = CType(True, Object)
        Me.ctlKeyboard.pUpperCase = False
        Me.ctlKeyboard.Size = New System.Drawing.Size(450, 473)
        Me.ctlKeyboard.TabIndex = 19
        '
        'ctlTitlePanel
        '
        Me.ctlTitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctlTitlePanel.Location = New System.Drawing.Point(0, 0)
        Me.ctlTitlePanel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.ctlTitlePanel.MaximumSize = New System.Drawing.Size(999999, 52)
        Me.ctlTitlePanel.MinimumSize = New System.Drawing.Size(0, 52)
        Me.ctlTitlePanel.Name = "ctlTitlePanel"
        Me.ctlTitlePanel.pFontFamily = Nothing
        Me.ctlTitlePanel.Size = New System.Drawing.Size(450, 52)
        Me.ctlTitlePanel.TabIndex = 22
        '
        'ctlTabKeyboard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cboKeyboard)
        Me.Controls.Add(Me.lblKeyboard)
        Me.Controls.Add(Me.ctlKeyboard)
        Me.Controls.Add(Me.ctlTitlePanel)
        Me.Name = "ctlTabKeyboard"
        Me.Size = New System.Drawing.Size(450, 525)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctlKeyboard As lorsarex.ctlKeyboard
    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents cboKeyboard As System.Windows.Forms.ComboBox
    Friend WithEvents ctlTitlePanel As lorsarex.ctlFontTitlePanel
End Class
End Namespace
