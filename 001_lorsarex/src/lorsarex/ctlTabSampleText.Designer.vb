Namespace lorsarex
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ctlTextPanel = New lorsarex.ctlTextSurface()
        Me.ctlSizeText = New lorsarex.ctlSizeText()
        Me.ctlTitlePanel = New lorsarex.ctlFontTitlePanel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ctlTextPanel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 365)
        Me.Panel1.TabIndex = 19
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
        Me.ctlTextPanel.pLetterCase = lorsarex.eLetterCase.Mixed
        Me.ctlTextPanel.pMargin = 10
        Me.ctlTextPanel.pSampleText = ""
        Me.ctlTextPanel.pForeColor = System.Drawing.Color.Black
        Me.ctlTextPanel.pUseWin32 = True
        Me.ctlTextPanel.Size = New System.Drawing.Size(404, 605)
        Me.ctlTextPanel.TabIndex = 18
        '
        'ctlSizeText
        '
        Me.ctlSizeText.BackColor = System.Drawing.Color.Transparent
        Me.ctlSizeText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlSizeText.Location = New System.Drawing.Point(0, 417)
        Me.ctlSizeText.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlSizeText.Name = "ctlSizeText"
        Me.ctlSizeText.pLetterCase = lorsarex.eLetterCase.Mixed
        Me.ctlSizeText.pPointSize = 0
        Me.ctlSizeText.pPointSizeAndRaise = 0
        Me.ctlSizeText.pSampleText = "Lorum Ipsum"
        Me.ctlSizeText.Size = New System.Drawing.Size(423, 108)
        Me.ctlSizeText.TabIndex = 17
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
        Me.ctlTitlePanel.Size = New System.Drawing.Size(423, 52)
        Me.ctlTitlePanel.TabIndex = 19
        '
        'ctlTabSampleText
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctlTitlePanel)
        Me.Controls.Add(Me.ctlSizeText)
        Me.Name = "ctlTabSampleText"
        Me.Size = New System.Drawing.Size(423, 525)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlSizeText As lorsarex.ctlSizeText
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctlTextPanel As lorsarex.ctlTextSurface
    Friend WithEvents ctlTitlePanel As lorsarex.ctlFontTitlePanel

End Class
End Namespace
