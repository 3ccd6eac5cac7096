Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabFontfiles
    Inherits lorsarex.ctlOptionsTabBase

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
        Me.grpSampleText = New System.Windows.Forms.GroupBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdFolder = New System.Windows.Forms.Button()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grpFontIndex = New System.Windows.Forms.GroupBox()
        Me.cmdFontIndexOptions = New System.Windows.Forms.Button()
        Me.lblFontCacheText = New System.Windows.Forms.Label()
        Me.txtFontIndex = New System.Windows.Forms.TextBox()
        Me.cmdViewCache = New System.Windows.Forms.Button()
        Me.lblFontCache = New System.Windows.Forms.Label()
        Me.grpSampleText.SuspendLayout()
        Me.grpFontIndex.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSampleText
        '
        Me.grpSampleText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSampleText.Controls.Add(Me.lblMessage)
        Me.grpSampleText.Controls.Add(Me.cmdFolder)
        Me.grpSampleText.Controls.Add(Me.txtFolder)
        Me.grpSampleText.Controls.Add(Me.lblPath)
        Me.grpSampleText.Location = New System.Drawing.Point(3, 30)
        Me.grpSampleText.Name = "grpSampleText"
        Me.grpSampleText.Size = New System.Drawing.Size(369, 85)
        Me.grpSampleText.TabIndex = 7
        Me.grpSampleText.TabStop = False
        Me.grpSampleText.Text = "Font Groups"
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(7, 55)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(162, 13)
        Me.lblMessage.TabIndex = 3
        Me.lblMessage.Text = "Folder is invalid or does not exist!"
        Me.lblMessage.Visible = False
        '
        'cmdFolder
        '
        Me.cmdFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFolder.Location = New System.Drawing.Point(265, 50)
        Me.cmdFolder.Name = "cmdFolder"
        Me.cmdFolder.Size = New System.Drawing.Size(93, 23)
        Me.cmdFolder.TabIndex = 2
        Me.cmdFolder.Text = "Select Folder..."
        Me.cmdFolder.UseVisualStyleBackColor = True
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.Location = New System.Drawing.Point(124, 24)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(234, 20)
        Me.txtFolder.TabIndex = 1
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(7, 27)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(90, 13)
        Me.lblPath.TabIndex = 0
        Me.lblPath.Text = "Font group folder:"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(79, 17)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Text = "Font Files"
        '
        'grpFontIndex
        '
        Me.grpFontIndex.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFontIndex.Controls.Add(Me.cmdFontIndexOptions)
        Me.grpFontIndex.Controls.Add(Me.lblFontCacheText)
        Me.grpFontIndex.Controls.Add(Me.txtFontIndex)
        Me.grpFontIndex.Controls.Add(Me.cmdViewCache)
        Me.grpFontIndex.Controls.Add(Me.lblFontCache)
        Me.grpFontIndex.Location = New System.Drawing.Point(3, 125)
        Me.grpFontIndex.Name = "grpFontIndex"
        Me.grpFontIndex.Size = New System.Drawing.Size(369, 207)
        Me.grpFontIndex.TabIndex = 8
        Me.grpFontIndex.TabStop = False
        Me.grpFontIndex.Text = "Font Index"
        '
        'cmdFontIndexOptions
        '
        Me.cmdFontIndexOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFontIndexOptions.Location = New System.Drawing.Point(60, 128)
        Me.cmdFontIndexOptions.Name = "cmdFontIndexOptions"
        Me.cmdFontIndexOptions.Size = New System.Drawing.Size(146, 25)
        Me.cmdFontIndexOptions.TabIndex = 3
        Me.cmdFontIndexOptions.Text = "Font Index Options..."
        Me.cmdFontIndexOptions.UseVisualStyleBackColor = True
        '
        'lblFontCacheText
        '
        Me.lblFontCacheText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontCacheText.Location = New System.Drawing.Point(7, 21)
        Me.lblFontCacheText.Name = "lblFontCacheText"
        Me.lblFontCacheText.Size = New System.Drawing.Size(351, 65)
        Me.lblFontCacheText.TabIndex = 3
        Me.lblFontCacheText.Text = "To enhance performance, Printer's Apprentice keeps font file data in a small data" & _
            "base. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click ""Font Index Options"" f" & _
            "or more information." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtFontIndex
        '
        Me.txtFontIndex.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFontIndex.Location = New System.Drawing.Point(124, 102)
        Me.txtFontIndex.Name = "txtFontIndex"
        Me.txtFontIndex.ReadOnly = True
        Me.txtFontIndex.Size = New System.Drawing.Size(234, 20)
        Me.txtFontIndex.TabIndex = 1
        '
        'cmdViewCache
        '
        Me.cmdViewCache.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdViewCache.Location = New System.Drawing.Point(212, 128)
        Me.cmdViewCache.Name = "cmdViewCache"
        Me.cmdViewCache.Size = New System.Drawing.Size(146, 25)
        Me.cmdViewCache.TabIndex = 2
        Me.cmdViewCache.Text = "Open File Location"
        Me.cmdViewCache.UseVisualStyleBackColor = True
        '
        'lblFontCache
        '
        Me.lblFontCache.AutoSize = True
        Me.lblFontCache.Location = New System.Drawing.Point(7, 105)
        Me.lblFontCache.Name = "lblFontCache"
        Me.lblFontCache.Size = New System.Drawing.Size(79, 13)
        Me.lblFontCache.TabIndex = 0
        Me.lblFontCache.Text = "Font Index File:"
        '
        'ctlOptionsTabFontfiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.grpFontIndex)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.grpSampleText)
        Me.MinimumSize = New System.Drawing.Size(375, 460)
        Me.Name = "ctlOptionsTabFontfiles"
        Me.Size = New System.Drawing.Size(375, 460)
        Me.grpSampleText.ResumeLayout(False)
        Me.grpSampleText.PerformLayout()
        Me.grpFontIndex.ResumeLayout(False)
        Me.grpFontIndex.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpSampleText As System.Windows.Forms.GroupBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents cmdFolder As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents grpFontIndex As System.Windows.Forms.GroupBox
    Friend WithEvents cmdViewCache As System.Windows.Forms.Button
    Friend WithEvents txtFontIndex As System.Windows.Forms.TextBox
    Friend WithEvents lblFontCache As System.Windows.Forms.Label
    Friend WithEvents cmdFontIndexOptions As System.Windows.Forms.Button
    Private WithEvents lblFontCacheText As System.Windows.Forms.Label

End Class
End Namespace
