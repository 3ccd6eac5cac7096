Imports System.ComponentModel
Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTabSampleText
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlLicense = New WelteRia.ctlLicPanel
        Me.ctlTextPanel = New WelteRia.ctlTextSurface
        Me.ctlSizeText = New WelteRia.ctlSizeText
        Me.pcFontTitleBar = New WelteRia.PaneCaption
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ctlTextPanel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(412, 331)
        Me.Panel1.TabIndex = 19
        '
        'pnlLicense
        '
        Me.pnlLicense.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlLicense.BackColor = System.Drawing.Color.White
        Me.pnlLicense.Location = New System.Drawing.Point(45, 284)
        Me.pnlLicense.Name = "pnlLicense"
        Me.pnlLicense.Size = New System.Drawing.Size(320, 55)
        Me.pnlLicense.TabIndex = 22
        '
        'ctlTextPanel
        '
        Me.ctlTextPanel.BackColor = System.Drawing.Color.White
        Me.ctlTextPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctlTextPanel.Location = New System.Drawing.Point(0, 0)
        Me.ctlTextPanel.Name = "ctlTextPanel"
        Me.ctlTextPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.ctlTextPanel.pBackColor = System.Drawing.Color.White
        Me.ctlTextPanel.pBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctlTextPanel.pDrawAnsiCode = False
        Me.ctlTextPanel.pDrawDropShadow = True
        Me.ctlTextPanel.pFontName = "Tahoma"
        Me.ctlTextPanel.pFontSize = 72
        Me.ctlTextPanel.pGdiFont = Nothing
        Me.ctlTextPanel.pMargin = 10
        Me.ctlTextPanel.pSampleText = ""
        Me.ctlTextPanel.pTextColor = System.Drawing.Color.Black
        Me.ctlTextPanel.pUseWin32 = True
        Me.ctlTextPanel.Size = New System.Drawing.Size(391, 605)
        Me.ctlTextPanel.TabIndex = 18
        '
        'ctlSizeText
        '
        Me.ctlSizeText.BackColor = System.Drawing.Color.Transparent
        Me.ctlSizeText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlSizeText.Location = New System.Drawing.Point(0, 346)
        Me.ctlSizeText.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlSizeText.Name = "ctlSizeText"
        Me.ctlSizeText.pPointSize = 0
        Me.ctlSizeText.pSampleText = "Lorum Ipsum"
        Me.ctlSizeText.Size = New System.Drawing.Size(412, 79)
        Me.ctlSizeText.TabIndex = 17
        '
        'pcFontTitleBar
        '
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
        'ctlTabSampleText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlLicense)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctlSizeText)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.Name = "ctlTabSampleText"
        Me.Size = New System.Drawing.Size(412, 425)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontTitleBar As WelteRia.PaneCaption
    Friend WithEvents ctlSizeText As WelteRia.ctlSizeText
    Friend WithEvents ctlTextPanel As WelteRia.ctlTextSurface
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlLicense As WelteRia.ctlLicPanel

End Class
End Namespace
