Namespace WelteRia
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabUI As System.Windows.Forms.TabPage
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tabCatalog As System.Windows.Forms.TabPage
    Friend WithEvents tabSampleSheet As System.Windows.Forms.TabPage
    Friend WithEvents tabSampleText As System.Windows.Forms.TabPage


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me.tabUI = New System.Windows.Forms.TabPage
        Me.ctlTabUI = New WelteRia.ctlOptionsTabUI
        Me.tabFiles = New System.Windows.Forms.TabPage
        Me.ctlFontFiles = New WelteRia.ctlOptionsTabFontfiles
        Me.tabCatalog = New System.Windows.Forms.TabPage
        Me.ctlFontCatalog = New WelteRia.ctlOptionsTabInventory
        Me.tabSampleSheet = New System.Windows.Forms.TabPage
        Me.ctlSampleSheets = New WelteRia.ctlOptionsTabSampleSheets
        Me.tabSamplePara = New System.Windows.Forms.TabPage
        Me.CtlSampleParagraphs = New WelteRia.ctlOptionsTabSampleParagraphs
        Me.tabSampleText = New System.Windows.Forms.TabPage
        Me.ctlSampleText = New WelteRia.ctlOptionsTabSampleText
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tabOptions.SuspendLayout()
        Me.tabUI.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        Me.tabCatalog.SuspendLayout()
        Me.tabSampleSheet.SuspendLayout()
        Me.tabSamplePara.SuspendLayout()
        Me.tabSampleText.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOptions
        '
        Me.tabOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.tabOptions.Controls.Add(Me.tabUI)
        Me.tabOptions.Controls.Add(Me.tabFiles)
        Me.tabOptions.Controls.Add(Me.tabCatalog)
        Me.tabOptions.Controls.Add(Me.tabSampleSheet)
        Me.tabOptions.Controls.Add(Me.tabSamplePara)
        Me.tabOptions.Controls.Add(Me.tabSampleText)
        Me.tabOptions.Location = New System.Drawing.Point(8, 4)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(510, 480)
        Me.tabOptions.TabIndex = 0
        '
        'tabUI
        '
        Me.tabUI.Controls.Add(Me.ctlTabUI)
        Me.tabUI.Location = New System.Drawing.Point(4, 22)
        Me.tabUI.Name = "tabUI"
        Me.tabUI.Size = New System.Drawing.Size(502, 454)
        Me.tabUI.TabIndex = 1
        Me.tabUI.Text = "User Interface"
        Me.tabUI.UseVisualStyleBackColor = True
        '
        'ctlTabUI
        '
        Me.ctlTabUI.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabUI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTabUI.Location = New System.Drawing.Point(0, 0)
        Me.ctlTabUI.Name = "ctlTabUI"
        Me.ctlTabUI.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlTabUI.Size = New System.Drawing.Size(502, 454)
        Me.ctlTabUI.TabIndex = 0
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.ctlFontFiles)
        Me.tabFiles.Location = New System.Drawing.Point(4, 22)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFiles.Size = New System.Drawing.Size(192, 74)
        Me.tabFiles.TabIndex = 6
        Me.tabFiles.Text = "Font Files"
        Me.tabFiles.UseVisualStyleBackColor = True
        '
        'ctlFontFiles
        '
        Me.ctlFontFiles.BackColor = System.Drawing.Color.Transparent
        Me.ctlFontFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFontFiles.Location = New System.Drawing.Point(3, 3)
        Me.ctlFontFiles.Name = "ctlFontFiles"
        Me.ctlFontFiles.Size = New System.Drawing.Size(186, 68)
        Me.ctlFontFiles.TabIndex = 0
        '
        'tabCatalog
        '
        Me.tabCatalog.Controls.Add(Me.ctlFontCatalog)
        Me.tabCatalog.Location = New System.Drawing.Point(4, 22)
        Me.tabCatalog.Name = "tabCatalog"
        Me.tabCatalog.Size = New System.Drawing.Size(192, 74)
        Me.tabCatalog.TabIndex = 2
        Me.tabCatalog.Text = "Font Catalogs"
        Me.tabCatalog.UseVisualStyleBackColor = True
        '
        'ctlFontCatalog
        '
        Me.ctlFontCatalog.BackColor = System.Drawing.Color.Transparent
        Me.ctlFontCatalog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFontCatalog.Location = New System.Drawing.Point(0, 0)
        Me.ctlFontCatalog.Name = "ctlFontCatalog"
        Me.ctlFontCatalog.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlFontCatalog.Size = New System.Drawing.Size(192, 74)
        Me.ctlFontCatalog.TabIndex = 0
        '
        'tabSampleSheet
        '
        Me.tabSampleSheet.Controls.Add(Me.ctlSampleSheets)
        Me.tabSampleSheet.Location = New System.Drawing.Point(4, 22)
        Me.tabSampleSheet.Name = "tabSampleSheet"
        Me.tabSampleSheet.Size = New System.Drawing.Size(192, 74)
        Me.tabSampleSheet.TabIndex = 3
        Me.tabSampleSheet.Text = "Sample Sheets"
        Me.tabSampleSheet.UseVisualStyleBackColor = True
        '
        'ctlSampleSheets
        '
        Me.ctlSampleSheets.BackColor = System.Drawing.Color.Transparent
        Me.ctlSampleSheets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlSampleSheets.Location = New System.Drawing.Point(0, 0)
        Me.ctlSampleSheets.Name = "ctlSampleSheets"
        Me.ctlSampleSheets.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlSampleSheets.Size = New System.Drawing.Size(192, 74)
        Me.ctlSampleSheets.TabIndex = 1
        '
        'tabSamplePara
        '
        Me.tabSamplePara.Controls.Add(Me.CtlSampleParagraphs)
        Me.tabSamplePara.Location = New System.Drawing.Point(4, 22)
        Me.tabSamplePara.Name = "tabSamplePara"
        Me.tabSamplePara.Size = New System.Drawing.Size(192, 74)
        Me.tabSamplePara.TabIndex = 5
        Me.tabSamplePara.Text = "Sample Paragraphs"
        Me.tabSamplePara.UseVisualStyleBackColor = True
        '
        'CtlSampleParagraphs
        '
        Me.CtlSampleParagraphs.BackColor = System.Drawing.Color.Transparent
        Me.CtlSampleParagraphs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlSampleParagraphs.Location = New System.Drawing.Point(0, 0)
        Me.CtlSampleParagraphs.Name = "CtlSampleParagraphs"
        Me.CtlSampleParagraphs.Padding = New System.Windows.Forms.Padding(3)
        Me.CtlSampleParagraphs.Size = New System.Drawing.Size(192, 74)
        Me.CtlSampleParagraphs.TabIndex = 0
        '
        'tabSampleText
        '
        Me.tabSampleText.Controls.Add(Me.ctlSampleText)
        Me.tabSampleText.Location = New System.Drawing.Point(4, 22)
        Me.tabSampleText.Name = "tabSampleText"
        Me.tabSampleText.Size = New System.Drawing.Size(192, 74)
        Me.tabSampleText.TabIndex = 4
        Me.tabSampleText.Text = "Sample Text"
        Me.tabSampleText.UseVisualStyleBackColor = True
        '
        'ctlSampleText
        '
        Me.ctlSampleText.BackColor = System.Drawing.Color.Transparent
        Me.ctlSampleText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlSampleText.Location = New System.Drawing.Point(0, 0)
        Me.ctlSampleText.Name = "ctlSampleText"
        Me.ctlSampleText.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlSampleText.Size = New System.Drawing.Size(192, 74)
        Me.ctlSampleText.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(358, 492)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(442, 492)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(526, 522)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabOptions)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.tabOptions.ResumeLayout(False)
        Me.tabUI.ResumeLayout(False)
        Me.tabFiles.ResumeLayout(False)
        Me.tabCatalog.ResumeLayout(False)
        Me.tabSampleSheet.ResumeLayout(False)
        Me.tabSamplePara.ResumeLayout(False)
        Me.tabSampleText.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlSampleSheets As ctlOptionsTabSampleSheets
    Friend WithEvents ctlFontCatalog As ctlOptionsTabInventory
    Friend WithEvents tabSamplePara As System.Windows.Forms.TabPage
    Friend WithEvents CtlSampleParagraphs As ctlOptionsTabSampleParagraphs
    Friend WithEvents ctlSampleText As ctlOptionsTabSampleText
    Friend WithEvents tabFiles As System.Windows.Forms.TabPage
    Friend WithEvents ctlFontFiles As WelteRia.ctlOptionsTabFontfiles
    Friend WithEvents ctlTabUI As WelteRia.ctlOptionsTabUI

End Class
End Namespace
