Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTabFontInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents rtfInfo As System.Windows.Forms.RichTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtfInfo = New System.Windows.Forms.RichTextBox()
        Me.ctlTitlePanel = New lorsarex.ctlFontTitlePanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtfInfo
        '
        Me.rtfInfo.BackColor = System.Drawing.SystemColors.Window
        Me.rtfInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfInfo.Location = New System.Drawing.Point(0, 0)
        Me.rtfInfo.Name = "rtfInfo"
        Me.rtfInfo.ReadOnly = True
        Me.rtfInfo.Size = New System.Drawing.Size(516, 330)
        Me.rtfInfo.TabIndex = 16
        Me.rtfInfo.Text = ""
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
        Me.ctlTitlePanel.Size = New System.Drawing.Size(518, 52)
        Me.ctlTitlePanel.TabIndex = 17
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rtfInfo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(518, 332)
        Me.Panel1.TabIndex = 18
        '
        'ctlTabFontInfo
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctlTitlePanel)
        Me.Name = "ctlTabFontInfo"
        Me.Size = New System.Drawing.Size(518, 384)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents ctlTitlePanel As ctlFontTitlePanel
End Class
End Namespace
