Namespace WelteRia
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ctlKeyboard = New WelteRia.ctlKeyboard
        Me.pcFontTitleBar = New WelteRia.PaneCaption
        Me.pnlLicense = New WelteRia.ctlLicPanel
        Me.SuspendLayout()
        '
        'ctlKeyboard
        '
        Me.ctlKeyboard.BackColor = System.Drawing.Color.White
        Me.ctlKeyboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlKeyboard.Location = New System.Drawing.Point(0, 15)
        Me.ctlKeyboard.Name = "ctlKeyboard"
        Me.ctlKeyboard.pColorScheme = WelteRia.ctlKeyboard.ColorScheme.OfficeBeige
        Me.ctlKeyboard.pFontFamily = Nothing
        Me.ctlKeyboard.pFontName = "Tahoma"
        Me.ctlKeyboard.pRedrawBorders = CType(True, Object)
        Me.ctlKeyboard.pRedrawKeys = CType(True, Object)
        Me.ctlKeyboard.pRedrawLabels = CType(True, Object)
        Me.ctlKeyboard.pUpperCase = False
        Me.ctlKeyboard.Size = New System.Drawing.Size(331, 298)
        Me.ctlKeyboard.TabIndex = 19
        '
        'pcFontTitleBar
        '
        Me.pcFontTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcFontTitleBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcFontTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcFontTitleBar.Name = "pcFontTitleBar"
        Me.pcFontTitleBar.ShowCloseLink = False
        Me.pcFontTitleBar.ShowHyperLink = False
        Me.pcFontTitleBar.Size = New System.Drawing.Size(331, 15)
        Me.pcFontTitleBar.TabIndex = 18
        Me.pcFontTitleBar.Text = "Font Title Goes Here"
        '
        'pnlLicense
        '
        Me.pnlLicense.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlLicense.BackColor = System.Drawing.Color.White
        Me.pnlLicense.Location = New System.Drawing.Point(5, 233)
        Me.pnlLicense.Name = "pnlLicense"
        Me.pnlLicense.Size = New System.Drawing.Size(320, 55)
        Me.pnlLicense.TabIndex = 20
        '
        'ctlTabKeyboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlLicense)
        Me.Controls.Add(Me.ctlKeyboard)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.Name = "ctlTabKeyboard"
        Me.Size = New System.Drawing.Size(331, 313)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontTitleBar As WelteRia.PaneCaption
    Friend WithEvents ctlKeyboard As WelteRia.ctlKeyboard
    Friend WithEvents pnlLicense As WelteRia.ctlLicPanel

End Class
End Namespace
