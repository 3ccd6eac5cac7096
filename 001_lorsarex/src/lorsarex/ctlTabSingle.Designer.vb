Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTabSingle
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
        Me.components = New System.ComponentModel.Container()
        Me.cmdInfo = New System.Windows.Forms.Button()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuContextCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctlCharPanel = New lorsarex.ctlCharSurface()
        Me.ctlTitlePanel = New lorsarex.ctlFontTitlePanel()
        Me.ctlSizeAnsi = New lorsarex.ctlSizeAnsi()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdInfo
        '
        Me.cmdInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdInfo.Location = New System.Drawing.Point(12, 379)
        Me.cmdInfo.Name = "cmdInfo"
        Me.cmdInfo.Size = New System.Drawing.Size(111, 23)
        Me.cmdInfo.TabIndex = 19
        Me.cmdInfo.Text = "Font Diagnostic"
        Me.cmdInfo.UseVisualStyleBackColor = True
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextCopy})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(199, 26)
        '
        'mnuContextCopy
        '
        Me.mnuContextCopy.Name = "mnuContextCopy"
        Me.mnuContextCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuContextCopy.Size = New System.Drawing.Size(198, 22)
        Me.mnuContextCopy.Text = "Copy Character"
        '
        'ctlCharPanel
        '
        Me.ctlCharPanel.BackColor = System.Drawing.Color.White
        Me.ctlCharPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlCharPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlCharPanel.Location = New System.Drawing.Point(0, 52)
        Me.ctlCharPanel.Name = "ctlCharPanel"
        Me.ctlCharPanel.pBackColor = System.Drawing.Color.White
        Me.ctlCharPanel.pBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlCharPanel.pCharacterMapID = lorsarex.eCharacterMap.western_1252
        Me.ctlCharPanel.pCharacterSet = CType(0, Byte)
        Me.ctlCharPanel.pCharacterValueSize = 8
        Me.ctlCharPanel.pCharVal = 65
        Me.ctlCharPanel.pDrawAnsiCode = False
        Me.ctlCharPanel.pDrawDropShadow = True
        Me.ctlCharPanel.pDrawUnicodeCode = False
        Me.ctlCharPanel.pFontName = "Tahoma"
        Me.ctlCharPanel.pFontSize = 72
        Me.ctlCharPanel.pGdiFont = Nothing
        Me.ctlCharPanel.pTextColor = System.Drawing.Color.Black
        Me.ctlCharPanel.pUnicodeSubrange = 0
        Me.ctlCharPanel.pUseWin32 = True
        Me.ctlCharPanel.Size = New System.Drawing.Size(402, 413)
        Me.ctlCharPanel.TabIndex = 18
        '
        'ctlTitlePanel
        '
        Me.ctlTitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctlTitlePanel.Location = New System.Drawing.Point(0, 0)
        Me.ctlTitlePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlTitlePanel.MaximumSize = New System.Drawing.Size(999999, 52)
        Me.ctlTitlePanel.MinimumSize = New System.Drawing.Size(0, 52)
        Me.ctlTitlePanel.Name = "ctlTitlePanel"
        Me.ctlTitlePanel.pFontFamily = Nothing
        Me.ctlTitlePanel.Size = New System.Drawing.Size(402, 52)
        Me.ctlTitlePanel.TabIndex = 20
        '
        'ctlSizeAnsi
        '
        Me.ctlSizeAnsi.BackColor = System.Drawing.Color.Transparent
        Me.ctlSizeAnsi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlSizeAnsi.Location = New System.Drawing.Point(0, 465)
        Me.ctlSizeAnsi.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlSizeAnsi.Name = "ctlSizeAnsi"
        Me.ctlSizeAnsi.pBackColor = System.Drawing.SystemColors.Window
        Me.ctlSizeAnsi.pCharacterSetIndex = 0
        Me.ctlSizeAnsi.pCharVal = 65
        Me.ctlSizeAnsi.pForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlSizeAnsi.pPointSize = 120
        Me.ctlSizeAnsi.pPointSizeAndRaise = 120
        Me.ctlSizeAnsi.Size = New System.Drawing.Size(402, 60)
        Me.ctlSizeAnsi.TabIndex = 17
        '
        'ctlTabSingle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ctlCharPanel)
        Me.Controls.Add(Me.ctlTitlePanel)
        Me.Controls.Add(Me.cmdInfo)
        Me.Controls.Add(Me.ctlSizeAnsi)
        Me.Name = "ctlTabSingle"
        Me.Size = New System.Drawing.Size(402, 525)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlSizeAnsi As lorsarex.ctlSizeAnsi
    Friend WithEvents ctlCharPanel As lorsarex.ctlCharSurface
    Friend WithEvents cmdInfo As System.Windows.Forms.Button
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuContextCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctlTitlePanel As lorsarex.ctlFontTitlePanel

End Class
End Namespace
