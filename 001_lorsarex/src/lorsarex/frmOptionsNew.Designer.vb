Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionsNew
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstOptions = New System.Windows.Forms.ListBox
        Me.pnlOptions = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.ctlTabFontViewing = New lorsarex.ctlOptionsTabFontViewing
        Me.ctlFontCatalog = New lorsarex.ctlOptionsTabInventory
        Me.ctlTabUI = New lorsarex.ctlOptionsTabUI
        Me.ctlSampleText = New lorsarex.ctlOptionsTabSampleText
        Me.CtlSampleParagraphs = New lorsarex.ctlOptionsTabSampleParagraphs
        Me.ctlFontFiles = New lorsarex.ctlOptionsTabFontfiles
        Me.ctlSampleSheets = New lorsarex.ctlOptionsTabSampleSheets
        Me.ctlTabColors = New lorsarex.ctlOptionsTabColors
        Me.pnlOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstOptions
        '
        Me.lstOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstOptions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstOptions.FormattingEnabled = True
        Me.lstOptions.IntegralHeight = False
        Me.lstOptions.ItemHeight = 28
        Me.lstOptions.Location = New System.Drawing.Point(7, 7)
        Me.lstOptions.Name = "lstOptions"
        Me.lstOptions.Size = New System.Drawing.Size(148, 463)
        Me.lstOptions.TabIndex = 0
        '
        'pnlOptions
        '
        Me.pnlOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOptions.AutoScroll = True
        Me.pnlOptions.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOptions.Controls.Add(Me.ctlTabFontViewing)
        Me.pnlOptions.Controls.Add(Me.ctlFontCatalog)
        Me.pnlOptions.Controls.Add(Me.ctlTabUI)
        Me.pnlOptions.Controls.Add(Me.ctlSampleText)
        Me.pnlOptions.Controls.Add(Me.CtlSampleParagraphs)
        Me.pnlOptions.Controls.Add(Me.ctlFontFiles)
        Me.pnlOptions.Controls.Add(Me.ctlSampleSheets)
        Me.pnlOptions.Controls.Add(Me.ctlTabColors)
        Me.pnlOptions.Location = New System.Drawing.Point(161, 7)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(377, 463)
        Me.pnlOptions.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(449, 476)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 26)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(355, 476)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 26)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'ctlTabFontViewing
        '
        Me.ctlTabFontViewing.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabFontViewing.Location = New System.Drawing.Point(0, 0)
        Me.ctlTabFontViewing.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlTabFontViewing.Name = "ctlTabFontViewing"
        Me.ctlTabFontViewing.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlTabFontViewing.Size = New System.Drawing.Size(375, 460)
        Me.ctlTabFontViewing.TabIndex = 5
        '
        'ctlFontCatalog
        '
        Me.ctlFontCatalog.BackColor = System.Drawing.Color.Transparent
        Me.ctlFontCatalog.Location = New System.Drawing.Point(0, 0)
        Me.ctlFontCatalog.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlFontCatalog.Name = "ctlFontCatalog"
        Me.ctlFontCatalog.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlFontCatalog.Size = New System.Drawing.Size(375, 460)
        Me.ctlFontCatalog.TabIndex = 3
        '
        'ctlTabUI
        '
        Me.ctlTabUI.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabUI.Location = New System.Drawing.Point(0, 0)
        Me.ctlTabUI.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlTabUI.Name = "ctlTabUI"
        Me.ctlTabUI.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlTabUI.Size = New System.Drawing.Size(375, 460)
        Me.ctlTabUI.TabIndex = 0
        '
        'ctlSampleText
        '
        Me.ctlSampleText.BackColor = System.Drawing.Color.Transparent
        Me.ctlSampleText.Location = New System.Drawing.Point(0, 0)
        Me.ctlSampleText.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlSampleText.Name = "ctlSampleText"
        Me.ctlSampleText.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlSampleText.Size = New System.Drawing.Size(375, 460)
        Me.ctlSampleText.TabIndex = 6
        '
        'CtlSampleParagraphs
        '
        Me.CtlSampleParagraphs.BackColor = System.Drawing.Color.Transparent
        Me.CtlSampleParagraphs.Location = New System.Drawing.Point(0, 0)
        Me.CtlSampleParagraphs.MinimumSize = New System.Drawing.Size(375, 460)
        Me.CtlSampleParagraphs.Name = "CtlSampleParagraphs"
        Me.CtlSampleParagraphs.Padding = New System.Windows.Forms.Padding(3)
        Me.CtlSampleParagraphs.Size = New System.Drawing.Size(375, 460)
        Me.CtlSampleParagraphs.TabIndex = 5
        '
        'ctlFontFiles
        '
        Me.ctlFontFiles.BackColor = System.Drawing.Color.Transparent
        Me.ctlFontFiles.Location = New System.Drawing.Point(0, 0)
        Me.ctlFontFiles.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlFontFiles.Name = "ctlFontFiles"
        Me.ctlFontFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlFontFiles.Size = New System.Drawing.Size(375, 460)
        Me.ctlFontFiles.TabIndex = 2
        '
        'ctlSampleSheets
        '
        Me.ctlSampleSheets.BackColor = System.Drawing.Color.Transparent
        Me.ctlSampleSheets.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlSampleSheets.Location = New System.Drawing.Point(0, 0)
        Me.ctlSampleSheets.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlSampleSheets.Name = "ctlSampleSheets"
        Me.ctlSampleSheets.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlSampleSheets.Size = New System.Drawing.Size(375, 460)
        Me.ctlSampleSheets.TabIndex = 4
        '
        'ctlTabColors
        '
        Me.ctlTabColors.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabColors.Location = New System.Drawing.Point(0, 0)
        Me.ctlTabColors.MinimumSize = New System.Drawing.Size(375, 460)
        Me.ctlTabColors.Name = "ctlTabColors"
        Me.ctlTabColors.Padding = New System.Windows.Forms.Padding(3)
        Me.ctlTabColors.Size = New System.Drawing.Size(375, 460)
        Me.ctlTabColors.TabIndex = 1
        '
        'frmOptionsNew
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(551, 512)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.lstOptions)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(559, 546)
        Me.Name = "frmOptionsNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.pnlOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstOptions As System.Windows.Forms.ListBox
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents ctlTabUI As lorsarex.ctlOptionsTabUI
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents ctlTabColors As lorsarex.ctlOptionsTabColors
    Friend WithEvents ctlFontFiles As lorsarex.ctlOptionsTabFontfiles
    Friend WithEvents ctlFontCatalog As lorsarex.ctlOptionsTabInventory
    Friend WithEvents ctlSampleSheets As lorsarex.ctlOptionsTabSampleSheets
    Friend WithEvents CtlSampleParagraphs As lorsarex.ctlOptionsTabSampleParagraphs
    Friend WithEvents ctlSampleText As lorsarex.ctlOptionsTabSampleText
    Friend WithEvents ctlTabFontViewing As lorsarex.ctlOptionsTabFontViewing
#End Region
End Class
End Namespace
