Namespace WelteRia
Partial Class ctlTabFontInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rtfInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents pcFontTitleBar As WelteRia.PaneCaption

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtfInfo = New System.Windows.Forms.RichTextBox
        Me.pcFontTitleBar = New WelteRia.PaneCaption
        Me.SuspendLayout()
        '
        'rtfInfo
        '
        Me.rtfInfo.BackColor = System.Drawing.SystemColors.Window
        Me.rtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfInfo.Location = New System.Drawing.Point(0, 15)
        Me.rtfInfo.Name = "rtfInfo"
        Me.rtfInfo.ReadOnly = True
        Me.rtfInfo.Size = New System.Drawing.Size(518, 369)
        Me.rtfInfo.TabIndex = 16
        Me.rtfInfo.Text = ""
        '
        'pcFontTitleBar
        '
        Me.pcFontTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcFontTitleBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcFontTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcFontTitleBar.Name = "pcFontTitleBar"
        Me.pcFontTitleBar.ShowCloseLink = False
        Me.pcFontTitleBar.Size = New System.Drawing.Size(518, 15)
        Me.pcFontTitleBar.TabIndex = 15
        Me.pcFontTitleBar.Text = "Font Title Goes Here"
        '
        'ctlTabFontInfo
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rtfInfo)
        Me.Controls.Add(Me.pcFontTitleBar)
        Me.Name = "ctlTabFontInfo"
        Me.Size = New System.Drawing.Size(518, 384)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
