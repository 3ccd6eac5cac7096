Namespace lorsarex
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
        Me.components = New System.ComponentModel.Container()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuContextZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctlCharmap = New lorsarex.ctlCharMap()
        Me.ctlCharMapNav = New lorsarex.ctlCharMapNav()
        Me.ctlTitlePanel = New lorsarex.ctlFontTitlePanel()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextZoom, Me.mnuContextCopy})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(199, 48)
        '
        'mnuContextZoom
        '
        Me.mnuContextZoom.Name = "mnuContextZoom"
        Me.mnuContextZoom.Size = New System.Drawing.Size(198, 22)
        Me.mnuContextZoom.Text = "Zoom"
        '
        'mnuContextCopy
        '
        Me.mnuContextCopy.Name = "mnuContextCopy"
        Me.mnuContextCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuContextCopy.Size = New System.Drawing.Size(198, 22)
        Me.mnuContextCopy.Text = "Copy Character"
        '
        'ctlCharmap
        '
        Me.ctlCharmap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlCharmap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlCharmap.Location = New System.Drawing.Point(0, 52)
        Me.ctlCharmap.Name = "ctlCharmap"
        Me.ctlCharmap.pAutoRedraw = True
        Me.ctlCharmap.pBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlCharmap.pCharacterMapID = lorsarex.eCharacterMap.western_1252
        Me.ctlCharmap.pCharacterSet = CType(0, Byte)
        Me.ctlCharmap.pCharacterValueSize = 8
        Me.ctlCharmap.pCharPosition = 65
        Me.ctlCharmap.pDrawAnsiCode = True
        Me.ctlCharmap.pDrawDropShadow = False
        Me.ctlCharmap.pDrawUnicodeCode = True
        Me.ctlCharmap.pForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ctlCharmap.pGridSize = 4
        Me.ctlCharmap.pPointSize = 120
        Me.ctlCharmap.pSelectedCharPosition = 1
        Me.ctlCharmap.pUnidcodeSubRange = 0
        Me.ctlCharmap.Size = New System.Drawing.Size(405, 413)
        Me.ctlCharmap.TabIndex = 19
        '
        'ctlCharMapNav
        '
        Me.ctlCharMapNav.BackColor = System.Drawing.Color.Transparent
        Me.ctlCharMapNav.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlCharMapNav.Location = New System.Drawing.Point(0, 465)
        Me.ctlCharMapNav.Name = "ctlCharMapNav"
        Me.ctlCharMapNav.pBackColor = System.Drawing.SystemColors.Window
        Me.ctlCharMapNav.pCharacterDescription = ""
        Me.ctlCharMapNav.pCharacterSetIndex = 0
        Me.ctlCharMapNav.pCharVal = 65
        Me.ctlCharMapNav.pForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlCharMapNav.pPointSize = 80
        Me.ctlCharMapNav.Size = New System.Drawing.Size(405, 60)
        Me.ctlCharMapNav.TabIndex = 18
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
        Me.ctlTitlePanel.Size = New System.Drawing.Size(405, 52)
        Me.ctlTitlePanel.TabIndex = 20
        '
        'ctlTabMulti
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ctlCharmap)
        Me.Controls.Add(Me.ctlTitlePanel)
        Me.Controls.Add(Me.ctlCharMapNav)
        Me.DoubleBuffered = True
        Me.Name = "ctlTabMulti"
        Me.Size = New System.Drawing.Size(405, 525)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlCharMapNav As lorsarex.ctlCharMapNav
    Friend WithEvents ctlCharmap As lorsarex.ctlCharMap
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuContextZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctlTitlePanel As lorsarex.ctlFontTitlePanel

End Class
End Namespace
