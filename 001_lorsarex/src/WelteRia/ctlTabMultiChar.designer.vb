Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTabMulti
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
        Me.components = New System.ComponentModel.Container
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuContextZoom = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuContextCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlLicense = New WelteRia.ctlLicPanel
        Me.ctlCharmap = New WelteRia.ctlCharMap
        Me.ctlSizeAnsi = New WelteRia.ctlSizeAnsi
        Me.pcFontTitleBar = New WelteRia.PaneCaption
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextZoom, Me.mnuContextCopy})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(190, 48)
        '
        'mnuContextZoom
        '
        Me.mnuContextZoom.Name = "mnuContextZoom"
        Me.mnuContextZoom.Size = New System.Drawing.Size(189, 22)
        Me.mnuContextZoom.Text = "Zoom"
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
        Me.pnlLicense.Location = New System.Drawing.Point(8, 243)
        Me.pnlLicense.Name = "pnlLicense"
        Me.pnlLicense.Size = New System.Drawing.Size(320, 55)
        Me.pnlLicense.TabIndex = 20
        '
        'ctlCharmap
        '
        Me.ctlCharmap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlCharmap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlCharmap.Location = New System.Drawing.Point(0, 15)
        Me.ctlCharmap.Name = "ctlCharmap"
        Me.ctlCharmap.pAutoRedraw = True
        Me.ctlCharmap.pBackColor = System.Drawing.SystemColors.Window
        Me.ctlCharmap.pCharacterMapID = WelteRia.eCharacterMap.western_1252
        Me.ctlCharmap.pCharacterSet = 0
        Me.ctlCharmap.pCharPosition = 65
        Me.ctlCharmap.pDrawAnsiCode = True
        Me.ctlCharmap.pDrawDropShadow = False
        Me.ctlCharmap.pDrawUnicodeCode = False
        Me.ctlCharmap.pForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlCharmap.pGridSize = 4
        Me.ctlCharmap.pPointSize = 30
        Me.ctlCharmap.Size = New System.Drawing.Size(338, 309)
        Me.ctlCharmap.TabIndex = 19
        '
        'ctlSizeAnsi
        '
        Me.ctlSizeAnsi.BackColor = System.Drawing.Color.Transparent
        Me.ctlSizeAnsi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlSizeAnsi.Location = New System.Drawing.Point(0, 324)
        Me.ctlSizeAnsi.Name = "ctlSizeAnsi"
        Me.ctlSizeAnsi.pBackColor = System.Drawing.SystemColors.Window
        Me.ctlSizeAnsi.pCharVal = 65
        Me.ctlSizeAnsi.pForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlSizeAnsi.pPointSize = 80
        Me.ctlSizeAnsi.Size = New System.Drawing.Size(338, 60)
        Me.ctlSizeAnsi.TabIndex = 18
        '
        'pcFontTitleBar
        '
        Me.pcFontTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcFontTitleBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcFontTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcFontTitleBar.Name = "pcFontTitleBar"
        Me.pcFontTitleBar.ShowCloseLink = False
        Me.pcFontTitleBar.ShowHyperLink = True
        Me.pcFontTitleBar.Size = New System.Drawing.Size(338, 15)
        Me.pcFontTitleBar.TabIndex = 17
        Me.pcFontTitleBar.Text = "Font Title Goes Here"
        '
        'ctlTabMulti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlLicense)
        Me.Controls.Add(Me.ctlCharmap)
        Me.Controls.Add(Me.ctlSizeAnsi)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.DoubleBuffered = True
        Me.Name = "ctlTabMulti"
        Me.Size = New System.Drawing.Size(338, 384)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontTitleBar As WelteRia.PaneCaption
    Friend WithEvents ctlSizeAnsi As WelteRia.ctlSizeAnsi
    Friend WithEvents ctlCharmap As WelteRia.ctlCharMap
    Friend WithEvents pnlLicense As WelteRia.ctlLicPanel
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuContextZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextCopy As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
