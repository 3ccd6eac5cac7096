Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstallFonts
    Inherits WelteRia.frmWizardTemplate

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tmrFade = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.tab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblInstallingFonts = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.picTargetIcon = New System.Windows.Forms.PictureBox()
        Me.lnkOptions = New System.Windows.Forms.LinkLabel()
        Me.lvFonts = New WelteRia.ListViewDoubleBuffered()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colFontfile = New System.Windows.Forms.ColumnHeader()
        Me.colFontFileSize = New System.Windows.Forms.ColumnHeader()
        Me.colRegistry = New System.Windows.Forms.ColumnHeader()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grpLog = New System.Windows.Forms.GroupBox()
        Me.chkShowLog = New System.Windows.Forms.CheckBox()
        Me.chkCreateLog = New System.Windows.Forms.CheckBox()
        Me.grpFontFiles = New System.Windows.Forms.GroupBox()
        Me.picLeave = New System.Windows.Forms.PictureBox()
        Me.picFolder = New System.Windows.Forms.PictureBox()
        Me.picFontsFolder = New System.Windows.Forms.PictureBox()
        Me.cmdPickFolder = New System.Windows.Forms.Button()
        Me.txtFontFolder = New System.Windows.Forms.TextBox()
        Me.txtWindowsFontFolder = New System.Windows.Forms.TextBox()
        Me.rdoLeave = New System.Windows.Forms.RadioButton()
        Me.rdoFolder = New System.Windows.Forms.RadioButton()
        Me.rdoFontFolder = New System.Windows.Forms.RadioButton()
        Me.pnlTop.SuspendLayout()
        Me.tab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.picTargetIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.grpLog.SuspendLayout()
        Me.grpFontFiles.SuspendLayout()
        CType(Me.picLeave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFontsFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmWizardTemplate
        '
        Me.lblText.Text = "The fonts listed below will be installed. Use the Options tab to change advanced " & _
            "settings."
        Me.lblTitle.Size = New System.Drawing.Size(76, 13)
        Me.lblTitle.Text = "Install Fonts"
        '
        'pnlTop
        '
        Me.pnlTop.Image = My.Resources.Resources.folder_lightbrown48
        '
        'tmrFade
        '
        Me.tmrFade.Enabled = True
        Me.tmrFade.Interval = 50
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(561, 345)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(474, 345)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 23)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "Install Fonts"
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
        Me.tab.Size = New System.Drawing.Size(635, 260)
        Me.tab.TabIndex = 17
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblInstallingFonts)
        Me.TabPage1.Controls.Add(Me.ProgressBar)
        Me.TabPage1.Controls.Add(Me.picTargetIcon)
        Me.TabPage1.Controls.Add(Me.lnkOptions)
        Me.TabPage1.Controls.Add(Me.lvFonts)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 46)
        Me.TabPage1.Size = New System.Drawing.Size(627, 234)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Fonts To Install"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblInstallingFonts
        '
        Me.lblInstallingFonts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInstallingFonts.AutoSize = True
        Me.lblInstallingFonts.Location = New System.Drawing.Point(44, 203)
        Me.lblInstallingFonts.Name = "lblInstallingFonts"
        Me.lblInstallingFonts.Size = New System.Drawing.Size(77, 13)
        Me.lblInstallingFonts.TabIndex = 24
        Me.lblInstallingFonts.Text = "Installing Fonts"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(127, 201)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(497, 19)
        Me.ProgressBar.TabIndex = 23
        '
        'picTargetIcon
        '
        Me.picTargetIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picTargetIcon.BackColor = System.Drawing.Color.Transparent
        Me.picTargetIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTargetIcon.Location = New System.Drawing.Point(6, 196)
        Me.picTargetIcon.Name = "picTargetIcon"
        Me.picTargetIcon.Size = New System.Drawing.Size(32, 32)
        Me.picTargetIcon.TabIndex = 22
        Me.picTargetIcon.TabStop = False
        '
        'lnkOptions
        '
        Me.lnkOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkOptions.Location = New System.Drawing.Point(40, 203)
        Me.lnkOptions.Name = "lnkOptions"
        Me.lnkOptions.Size = New System.Drawing.Size(568, 19)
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
        Me.lvFonts.Size = New System.Drawing.Size(621, 185)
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
        Me.TabPage2.Size = New System.Drawing.Size(627, 234)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Options"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpLog
        '
        Me.grpLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLog.Controls.Add(Me.chkShowLog)
        Me.grpLog.Controls.Add(Me.chkCreateLog)
        Me.grpLog.Location = New System.Drawing.Point(412, 6)
        Me.grpLog.Name = "grpLog"
        Me.grpLog.Size = New System.Drawing.Size(200, 72)
        Me.grpLog.TabIndex = 17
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
        Me.grpFontFiles.Controls.Add(Me.picLeave)
        Me.grpFontFiles.Controls.Add(Me.picFolder)
        Me.grpFontFiles.Controls.Add(Me.picFontsFolder)
        Me.grpFontFiles.Controls.Add(Me.cmdPickFolder)
        Me.grpFontFiles.Controls.Add(Me.txtFontFolder)
        Me.grpFontFiles.Controls.Add(Me.txtWindowsFontFolder)
        Me.grpFontFiles.Controls.Add(Me.rdoLeave)
        Me.grpFontFiles.Controls.Add(Me.rdoFolder)
        Me.grpFontFiles.Controls.Add(Me.rdoFontFolder)
        Me.grpFontFiles.Location = New System.Drawing.Point(6, 6)
        Me.grpFontFiles.Name = "grpFontFiles"
        Me.grpFontFiles.Size = New System.Drawing.Size(400, 181)
        Me.grpFontFiles.TabIndex = 15
        Me.grpFontFiles.TabStop = False
        Me.grpFontFiles.Text = "Font Files"
        '
        'picLeave
        '
        Me.picLeave.BackColor = System.Drawing.Color.Transparent
        Me.picLeave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLeave.Location = New System.Drawing.Point(6, 135)
        Me.picLeave.Name = "picLeave"
        Me.picLeave.Size = New System.Drawing.Size(32, 32)
        Me.picLeave.TabIndex = 25
        Me.picLeave.TabStop = False
        '
        'picFolder
        '
        Me.picFolder.BackColor = System.Drawing.Color.Transparent
        Me.picFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFolder.Location = New System.Drawing.Point(6, 75)
        Me.picFolder.Name = "picFolder"
        Me.picFolder.Size = New System.Drawing.Size(32, 32)
        Me.picFolder.TabIndex = 24
        Me.picFolder.TabStop = False
        '
        'picFontsFolder
        '
        Me.picFontsFolder.BackColor = System.Drawing.Color.Transparent
        Me.picFontsFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFontsFolder.Location = New System.Drawing.Point(6, 19)
        Me.picFontsFolder.Name = "picFontsFolder"
        Me.picFontsFolder.Size = New System.Drawing.Size(32, 32)
        Me.picFontsFolder.TabIndex = 23
        Me.picFontsFolder.TabStop = False
        '
        'cmdPickFolder
        '
        Me.cmdPickFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPickFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPickFolder.Location = New System.Drawing.Point(321, 100)
        Me.cmdPickFolder.Name = "cmdPickFolder"
        Me.cmdPickFolder.Size = New System.Drawing.Size(62, 20)
        Me.cmdPickFolder.TabIndex = 5
        Me.cmdPickFolder.Text = "Folder..."
        Me.cmdPickFolder.UseVisualStyleBackColor = True
        '
        'txtFontFolder
        '
        Me.txtFontFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFontFolder.Location = New System.Drawing.Point(63, 100)
        Me.txtFontFolder.Name = "txtFontFolder"
        Me.txtFontFolder.ReadOnly = True
        Me.txtFontFolder.Size = New System.Drawing.Size(252, 20)
        Me.txtFontFolder.TabIndex = 4
        '
        'txtWindowsFontFolder
        '
        Me.txtWindowsFontFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWindowsFontFolder.Location = New System.Drawing.Point(63, 44)
        Me.txtWindowsFontFolder.Name = "txtWindowsFontFolder"
        Me.txtWindowsFontFolder.ReadOnly = True
        Me.txtWindowsFontFolder.Size = New System.Drawing.Size(320, 20)
        Me.txtWindowsFontFolder.TabIndex = 3
        '
        'rdoLeave
        '
        Me.rdoLeave.AutoSize = True
        Me.rdoLeave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoLeave.Location = New System.Drawing.Point(49, 135)
        Me.rdoLeave.Name = "rdoLeave"
        Me.rdoLeave.Size = New System.Drawing.Size(160, 18)
        Me.rdoLeave.TabIndex = 2
        Me.rdoLeave.Text = "Leave fonts where they are"
        Me.rdoLeave.UseVisualStyleBackColor = True
        '
        'rdoFolder
        '
        Me.rdoFolder.AutoSize = True
        Me.rdoFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoFolder.Location = New System.Drawing.Point(49, 75)
        Me.rdoFolder.Name = "rdoFolder"
        Me.rdoFolder.Size = New System.Drawing.Size(188, 18)
        Me.rdoFolder.TabIndex = 1
        Me.rdoFolder.Text = "Copy font files to a different folder"
        Me.rdoFolder.UseVisualStyleBackColor = True
        '
        'rdoFontFolder
        '
        Me.rdoFontFolder.AutoSize = True
        Me.rdoFontFolder.Checked = True
        Me.rdoFontFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoFontFolder.Location = New System.Drawing.Point(49, 19)
        Me.rdoFontFolder.Name = "rdoFontFolder"
        Me.rdoFontFolder.Size = New System.Drawing.Size(290, 18)
        Me.rdoFontFolder.TabIndex = 0
        Me.rdoFontFolder.TabStop = True
        Me.rdoFontFolder.Text = "Copy font files to Windows Fonts folder (recommended)"
        Me.rdoFontFolder.UseVisualStyleBackColor = True
        '
        'frmInstallFonts
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(650, 376)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.DoubleBuffered = True
        Me.Name = "frmInstallFonts"
        Me.Opacity = 1.0R
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Install Fonts"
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
        CType(Me.picLeave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFontsFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrFade As System.Windows.Forms.Timer
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grpFontFiles As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPickFolder As System.Windows.Forms.Button
    Friend WithEvents txtFontFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtWindowsFontFolder As System.Windows.Forms.TextBox
    Friend WithEvents rdoLeave As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFontFolder As System.Windows.Forms.RadioButton
    Friend WithEvents lvFonts As WelteRia.ListViewDoubleBuffered
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontfile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents lnkOptions As System.Windows.Forms.LinkLabel
    Friend WithEvents picTargetIcon As System.Windows.Forms.PictureBox
    Friend WithEvents picFolder As System.Windows.Forms.PictureBox
    Friend WithEvents picFontsFolder As System.Windows.Forms.PictureBox
    Friend WithEvents picLeave As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstallingFonts As System.Windows.Forms.Label
    Friend WithEvents grpLog As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateLog As System.Windows.Forms.CheckBox
    Friend WithEvents colRegistry As System.Windows.Forms.ColumnHeader
End Class
End Namespace
