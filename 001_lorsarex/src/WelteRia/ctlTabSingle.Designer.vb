Namespace WelteRia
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
        Me.pnlLicense = New ctlLicPanel()
        Me.ctlCharPanel = New ctlCharSurface()
        Me.ctlSizeAnsi = New ctlSizeAnsi()
        Me.pcFontTitleBar = New PaneCaption()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdInfo
        '
        Me.cmdInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdInfo.Location = New System.Drawing.Point(12, 361)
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
        Me.mnuContext.Size = New System.Drawing.Size(190, 26)
        '
        'mnuContextCopy
        '
        Me.mnuContextCopy.Name = "mnuContextCopy"
        Me.mnuContextCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuContextCopy.Size = New System.Drawing.Size(189, 22)
        Me.mnuContextCopy.Text = "Copy Character"
        '
        'pnlLicense
        '
        Me.pnlLicense.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlLicense.BackColor = System.Drawing.Color.White
        Me.pnlLicense.Location = New System.Drawing.Point(45, 318)
        Me.pnlLicense.Name = "pnlLicense"
        Me.pnlLicense.Size = New System.Drawing.Size(320, 55)
        Me.pnlLicense.TabIndex = 21
        '
        'ctlCharPanel
        '
        Me.ctlCharPanel.BackColor = System.Drawing.Color.White
        Me.ctlCharPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlCharPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlCharPanel.Location = New System.Drawing.Point(0, 15)
        Me.ctlCharPanel.Name = "ctlCharPanel"
        Me.ctlCharPanel.pBackColor = System.Drawing.Color.White
        Me.ctlCharPanel.pBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlCharPanel.pCharacterMapID = WelteRia.eCharacterMap.western_1252
        Me.ctlCharPanel.pCharacterSet = CType(0, Byte)
        Me.ctlCharPanel.pCharVal = 65
        Me.ctlCharPanel.pDrawAnsiCode = False
        Me.ctlCharPanel.pDrawDropShadow = True
        Me.ctlCharPanel.pDrawUnicodeCode = False
        Me.ctlCharPanel.pFontName = "Tahoma"
        Me.ctlCharPanel.pFontSize = 72
        Me.ctlCharPanel.pGdiFont = Nothing
        Me.ctlCharPanel.pTextColor = System.Drawing.Color.Black
        Me.ctlCharPanel.pUseWin32 = True
        Me.ctlCharPanel.Size = New System.Drawing.Size(412, 384)
        Me.ctlCharPanel.TabIndex = 18
        '
        'ctlSizeAnsi
        '
        Me.ctlSizeAnsi.BackColor = System.Drawing.Color.Transparent
        Me.ctlSizeAnsi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlSizeAnsi.Location = New System.Drawing.Point(0, 399)
        Me.ctlSizeAnsi.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlSizeAnsi.Name = "ctlSizeAnsi"
        Me.ctlSizeAnsi.pBackColor = System.Drawing.SystemColors.Window
        Me.ctlSizeAnsi.pCharVal = 65
        Me.ctlSizeAnsi.pForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlSizeAnsi.pPointSize = 120
        Me.ctlSizeAnsi.Size = New System.Drawing.Size(412, 60)
        Me.ctlSizeAnsi.TabIndex = 17
        '
        'pcFontTitleBar
        '
        Me.pcFontTitleBar.AntiAlias = False
        Me.pcFontTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcFontTitleBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcFontTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcFontTitleBar.Name = "pcFontTitleBar"
        Me.pcFontTitleBar.ShowCloseLink = False
        Me.pcFontTitleBar.ShowHyperLink = True
        Me.pcFontTitleBar.Size = New System.Drawing.Size(412, 15)
        Me.pcFontTitleBar.TabIndex = 16
        Me.pcFontTitleBar.Text = "Font Title Goes Here"
        '
        'ctlTabSingle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlLicense)
        Me.Controls.Add(Me.cmdInfo)
        Me.Controls.Add(Me.ctlCharPanel)
        Me.Controls.Add(Me.ctlSizeAnsi)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.DoubleBuffered = True
        Me.Name = "ctlTabSingle"
        Me.Size = New System.Drawing.Size(412, 459)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontTitleBar As PaneCaption
    Friend WithEvents ctlSizeAnsi As ctlSizeAnsi
    Friend WithEvents ctlCharPanel As ctlCharSurface
    Friend WithEvents cmdInfo As System.Windows.Forms.Button
    Friend WithEvents pnlLicense As WelteRia.ctlLicPanel
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuContextCopy As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
