Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUninstallFonts
    Inherits WelteRia.frmWizardTemplate

    'Form overrides dispose to clean up the component list.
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
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.picTargetIcon = New System.Windows.Forms.PictureBox
        Me.lnkOptions = New System.Windows.Forms.LinkLabel
        Me.lvFonts = New WelteRia.ListViewDoubleBuffered
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colFontfile = New System.Windows.Forms.ColumnHeader
        Me.colFontFileSize = New System.Windows.Forms.ColumnHeader
        Me.colRegistry = New System.Windows.Forms.ColumnHeader
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.grpLog = New System.Windows.Forms.GroupBox
        Me.chkShowLog = New System.Windows.Forms.CheckBox
        Me.chkCreateLog = New System.Windows.Forms.CheckBox
        Me.grpFontFiles = New System.Windows.Forms.GroupBox
        Me.cmdPickCopyFolder = New System.Windows.Forms.Button
        Me.picDelete = New System.Windows.Forms.PictureBox
        Me.rdoDelete = New System.Windows.Forms.RadioButton
        Me.picLeave = New System.Windows.Forms.PictureBox
        Me.picMove = New System.Windows.Forms.PictureBox
        Me.picCopy = New System.Windows.Forms.PictureBox
        Me.cmdPickMoveFolder = New System.Windows.Forms.Button
        Me.txtMoveFolder = New System.Windows.Forms.TextBox
        Me.txtCopyFolder = New System.Windows.Forms.TextBox
        Me.rdoLeave = New System.Windows.Forms.RadioButton
        Me.rdoMove = New System.Windows.Forms.RadioButton
        Me.rdoCopy = New System.Windows.Forms.RadioButton
        Me.pnlTop.SuspendLayout()
        Me.tab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.picTargetIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.grpLog.SuspendLayout()
        Me.grpFontFiles.SuspendLayout()
        CType(Me.picDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLeave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(611, 24)
        Me.lblText.Text = "The fonts listed below will be uninstalled. Use the Options tab to change advanced" & _
            " settings."
        '
        'lblTitle
        '
        Me.lblTitle.Size = New System.Drawing.Size(91, 13)
        Me.lblTitle.Text = "Uninstall Fonts"
        '
        'pnlTop
        '
        Me.pnlTop.Image = My.Resources.Resources.trash48
        Me.pnlTop.Size = New System.Drawing.Size(650, 60)
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(476, 403)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 23)
        Me.cmdOK.TabIndex = 18
        Me.cmdOK.Text = "Uninstall Fonts"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(563, 403)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'tab
        '
        Me.tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tab.Controls.Add(Me.TabPage1)
        Me.tab.Controls.Add(Me.TabPage2)
        Me.tab.Location = New System.Drawing.Point(8, 68)
        Me.tab.Name = "tab"
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(637, 318)
        Me.tab.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblStatus)
        Me.TabPage1.Controls.Add(Me.ProgressBar)
        Me.TabPage1.Controls.Add(Me.picTargetIcon)
        Me.TabPage1.Controls.Add(Me.lnkOptions)
        Me.TabPage1.Controls.Add(Me.lvFonts)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 46)
        Me.TabPage1.Size = New System.Drawing.Size(629, 292)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Fonts To Uninstall"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(45, 261)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(90, 13)
        Me.lblStatus.TabIndex = 24
        Me.lblStatus.Text = "Uninstalling Fonts"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(140, 259)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(486, 19)
        Me.ProgressBar.TabIndex = 23
        '
        'picTargetIcon
        '
        Me.picTargetIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picTargetIcon.BackColor = System.Drawing.Color.Transparent
        Me.picTargetIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTargetIcon.Location = New System.Drawing.Point(6, 254)
        Me.picTargetIcon.Name = "picTargetIcon"
        Me.picTargetIcon.Size = New System.Drawing.Size(32, 32)
        Me.picTargetIcon.TabIndex = 22
        Me.picTargetIcon.TabStop = False
        '
        'lnkOptions
        '
        Me.lnkOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkOptions.Location = New System.Drawing.Point(40, 261)
        Me.lnkOptions.Name = "lnkOptions"
        Me.lnkOptions.Size = New System.Drawing.Size(570, 19)
        Me.lnkOptions.TabIndex = 21
        Me.lnkOptions.TabStop = True
        Me.lnkOptions.Text = "LinkLabel1"
        '
        'lvFonts
        '
        Me.lvFonts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colFontfile, Me.colFontFileSize, Me.colRegistry})
        Me.lvFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFonts.HideSelection = False
        Me.lvFonts.Location = New System.Drawing.Point(3, 3)
        Me.lvFonts.MultiSelect = False
        Me.lvFonts.Name = "lvFonts"
        Me.lvFonts.Size = New System.Drawing.Size(623, 243)
        Me.lvFonts.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFonts.TabIndex = 20
        Me.lvFonts.UseCompatibleStateImageBehavior = False
        Me.lvFonts.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 205
        '
        'colFontfile
        '
        Me.colFontfile.Text = "Font File"
        Me.colFontfile.Width = 170
        '
        'colFontFileSize
        '
        Me.colFontFileSize.Text = "Size"
        Me.colFontFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colRegistry
        '
        Me.colRegistry.Text = "Registry Entry"
        Me.colRegistry.Width = 300
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grpLog)
        Me.TabPage2.Controls.Add(Me.grpFontFiles)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(629, 292)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Options"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpLog
        '
        Me.grpLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLog.Controls.Add(Me.chkShowLog)
        Me.grpLog.Controls.Add(Me.chkCreateLog)
        Me.grpLog.Location = New System.Drawing.Point(414, 6)
        Me.grpLog.Name = "grpLog"
        Me.grpLog.Size = New System.Drawing.Size(200, 72)
        Me.grpLog.TabIndex = 16
        Me.grpLog.TabStop = False
        Me.grpLog.Text = "Log File"
        '
        'chkShowLog
        '
        Me.chkShowLog.AutoSize = True
        Me.chkShowLog.Location = New System.Drawing.Point(13, 42)
        Me.chkShowLog.Name = "chkShowLog"
        Me.chkShowLog.Size = New System.Drawing.Size(154, 17)
        Me.chkShowLog.TabIndex = 1
        Me.chkShowLog.Text = "Show log file when finished"
        Me.chkShowLog.UseVisualStyleBackColor = True
        '
        'chkCreateLog
        '
        Me.chkCreateLog.AutoSize = True
        Me.chkCreateLog.Location = New System.Drawing.Point(13, 19)
        Me.chkCreateLog.Name = "chkCreateLog"
        Me.chkCreateLog.Size = New System.Drawing.Size(90, 17)
        Me.chkCreateLog.TabIndex = 0
        Me.chkCreateLog.Text = "Create log file"
        Me.chkCreateLog.UseVisualStyleBackColor = True
        '
        'grpFontFiles
        '
        Me.grpFontFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFontFiles.Controls.Add(Me.cmdPickCopyFolder)
        Me.grpFontFiles.Controls.Add(Me.picDelete)
        Me.grpFontFiles.Controls.Add(Me.rdoDelete)
        Me.grpFontFiles.Controls.Add(Me.picLeave)
        Me.grpFontFiles.Controls.Add(Me.picMove)
        Me.grpFontFiles.Controls.Add(Me.picCopy)
        Me.grpFontFiles.Controls.Add(Me.cmdPickMoveFolder)
        Me.grpFontFiles.Controls.Add(Me.txtMoveFolder)
        Me.grpFontFiles.Controls.Add(Me.txtCopyFolder)
        Me.grpFontFiles.Controls.Add(Me.rdoLeave)
        Me.grpFontFiles.Controls.Add(Me.rdoMove)
        Me.grpFontFiles.Controls.Add(Me.rdoCopy)
        Me.grpFontFiles.Location = New System.Drawing.Point(6, 6)
        Me.grpFontFiles.Name = "grpFontFiles"
        Me.grpFontFiles.Size = New System.Drawing.Size(402, 222)
        Me.grpFontFiles.TabIndex = 15
        Me.grpFontFiles.TabStop = False
        Me.grpFontFiles.Text = "Font Files"
        '
        'cmdPickCopyFolder
        '
        Me.cmdPickCopyFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPickCopyFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPickCopyFolder.Location = New System.Drawing.Point(323, 146)
        Me.cmdPickCopyFolder.Name = "cmdPickCopyFolder"
        Me.cmdPickCopyFolder.Size = New System.Drawing.Size(62, 20)
        Me.cmdPickCopyFolder.TabIndex = 27
        Me.cmdPickCopyFolder.Text = "Folder..."
        Me.cmdPickCopyFolder.UseVisualStyleBackColor = True
        '
        'picDelete
        '
        Me.picDelete.BackColor = System.Drawing.Color.Transparent
        Me.picDelete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picDelete.Location = New System.Drawing.Point(6, 19)
        Me.picDelete.Name = "picDelete"
        Me.picDelete.Size = New System.Drawing.Size(32, 32)
        Me.picDelete.TabIndex = 24
        Me.picDelete.TabStop = False
        '
        'rdoDelete
        '
        Me.rdoDelete.AutoSize = True
        Me.rdoDelete.Checked = True
        Me.rdoDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDelete.Location = New System.Drawing.Point(49, 19)
        Me.rdoDelete.Name = "rdoDelete"
        Me.rdoDelete.Size = New System.Drawing.Size(104, 18)
        Me.rdoDelete.TabIndex = 26
        Me.rdoDelete.TabStop = True
        Me.rdoDelete.Text = "Delete font files"
        Me.rdoDelete.UseVisualStyleBackColor = True
        '
        'picLeave
        '
        Me.picLeave.BackColor = System.Drawing.Color.Transparent
        Me.picLeave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLeave.Location = New System.Drawing.Point(6, 179)
        Me.picLeave.Name = "picLeave"
        Me.picLeave.Size = New System.Drawing.Size(32, 32)
        Me.picLeave.TabIndex = 25
        Me.picLeave.TabStop = False
        '
        'picMove
        '
        Me.picMove.BackColor = System.Drawing.Color.Transparent
        Me.picMove.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMove.Location = New System.Drawing.Point(6, 67)
        Me.picMove.Name = "picMove"
        Me.picMove.Size = New System.Drawing.Size(32, 32)
        Me.picMove.TabIndex = 24
        Me.picMove.TabStop = False
        '
        'picCopy
        '
        Me.picCopy.BackColor = System.Drawing.Color.Transparent
        Me.picCopy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCopy.Location = New System.Drawing.Point(6, 122)
        Me.picCopy.Name = "picCopy"
        Me.picCopy.Size = New System.Drawing.Size(32, 32)
        Me.picCopy.TabIndex = 23
        Me.picCopy.TabStop = False
        '
        'cmdPickMoveFolder
        '
        Me.cmdPickMoveFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPickMoveFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPickMoveFolder.Location = New System.Drawing.Point(323, 92)
        Me.cmdPickMoveFolder.Name = "cmdPickMoveFolder"
        Me.cmdPickMoveFolder.Size = New System.Drawing.Size(62, 20)
        Me.cmdPickMoveFolder.TabIndex = 5
        Me.cmdPickMoveFolder.Text = "Folder..."
        Me.cmdPickMoveFolder.UseVisualStyleBackColor = True
        '
        'txtMoveFolder
        '
        Me.txtMoveFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMoveFolder.Location = New System.Drawing.Point(63, 92)
        Me.txtMoveFolder.Name = "txtMoveFolder"
        Me.txtMoveFolder.ReadOnly = True
        Me.txtMoveFolder.Size = New System.Drawing.Size(254, 20)
        Me.txtMoveFolder.TabIndex = 4
        '
        'txtCopyFolder
        '
        Me.txtCopyFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCopyFolder.Location = New System.Drawing.Point(63, 147)
        Me.txtCopyFolder.Name = "txtCopyFolder"
        Me.txtCopyFolder.ReadOnly = True
        Me.txtCopyFolder.Size = New System.Drawing.Size(254, 20)
        Me.txtCopyFolder.TabIndex = 3
        '
        'rdoLeave
        '
        Me.rdoLeave.AutoSize = True
        Me.rdoLeave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoLeave.Location = New System.Drawing.Point(49, 179)
        Me.rdoLeave.Name = "rdoLeave"
        Me.rdoLeave.Size = New System.Drawing.Size(160, 18)
        Me.rdoLeave.TabIndex = 2
        Me.rdoLeave.Text = "Leave fonts where they are"
        Me.rdoLeave.UseVisualStyleBackColor = True
        '
        'rdoMove
        '
        Me.rdoMove.AutoSize = True
        Me.rdoMove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoMove.Location = New System.Drawing.Point(49, 67)
        Me.rdoMove.Name = "rdoMove"
        Me.rdoMove.Size = New System.Drawing.Size(150, 18)
        Me.rdoMove.TabIndex = 1
        Me.rdoMove.Text = "Move font files to a folder"
        Me.rdoMove.UseVisualStyleBackColor = True
        '
        'rdoCopy
        '
        Me.rdoCopy.AutoSize = True
        Me.rdoCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoCopy.Location = New System.Drawing.Point(49, 122)
        Me.rdoCopy.Name = "rdoCopy"
        Me.rdoCopy.Size = New System.Drawing.Size(147, 18)
        Me.rdoCopy.TabIndex = 0
        Me.rdoCopy.Text = "Copy font files to a folder"
        Me.rdoCopy.UseVisualStyleBackColor = True
        '
        'frmUninstallFonts
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(652, 434)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmUninstallFonts"
        Me.Opacity = 1
        Me.ShowInTaskbar = False
        Me.Text = "Uninstall Fonts"
        Me.Controls.SetChildIndex(Me.pnlTop, 0)
        Me.Controls.SetChildIndex(Me.cmdCancel, 0)
        Me.Controls.SetChildIndex(Me.cmdOK, 0)
        Me.Controls.SetChildIndex(Me.tab, 0)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.tab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.picTargetIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.grpLog.ResumeLayout(False)
        Me.grpLog.PerformLayout()
        Me.grpFontFiles.ResumeLayout(False)
        Me.grpFontFiles.PerformLayout()
        CType(Me.picDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLeave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCopy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents picTargetIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lnkOptions As System.Windows.Forms.LinkLabel
    Friend WithEvents lvFonts As WelteRia.ListViewDoubleBuffered
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontfile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grpFontFiles As System.Windows.Forms.GroupBox
    Friend WithEvents picLeave As System.Windows.Forms.PictureBox
    Friend WithEvents picMove As System.Windows.Forms.PictureBox
    Friend WithEvents picCopy As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPickMoveFolder As System.Windows.Forms.Button
    Friend WithEvents txtMoveFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtCopyFolder As System.Windows.Forms.TextBox
    Friend WithEvents rdoLeave As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMove As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCopy As System.Windows.Forms.RadioButton
    Friend WithEvents picDelete As System.Windows.Forms.PictureBox
    Friend WithEvents rdoDelete As System.Windows.Forms.RadioButton
    Friend WithEvents cmdPickCopyFolder As System.Windows.Forms.Button
    Friend WithEvents colRegistry As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpLog As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateLog As System.Windows.Forms.CheckBox
End Class
End Namespace
