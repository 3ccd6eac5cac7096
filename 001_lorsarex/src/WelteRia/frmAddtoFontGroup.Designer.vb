Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddtoFontGroup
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvFonts = New WelteRia.ListViewDoubleBuffered
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colFontfile = New System.Windows.Forms.ColumnHeader
        Me.lblFolder = New System.Windows.Forms.Label
        Me.lvFolder = New ExpTreeLib.ExpTree
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.picTargetIcon = New System.Windows.Forms.PictureBox
        Me.lnkOptions = New System.Windows.Forms.LinkLabel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.grpLog = New System.Windows.Forms.GroupBox
        Me.chkShowLog = New System.Windows.Forms.CheckBox
        Me.chkCreateLog = New System.Windows.Forms.CheckBox
        Me.pnlTop.SuspendLayout()
        Me.tab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.picTargetIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.grpLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(1264, 24)
        Me.lblText.Text = "The fonts listed below will be copied to the selected font group."
        '
        'lblTitle
        '
        Me.lblTitle.Size = New System.Drawing.Size(121, 13)
        Me.lblTitle.Text = "Copy To Font Group"
        '
        'pnlTop
        '
        Me.pnlTop.Image = My.Resources.Resources.filecopy48
        Me.pnlTop.Size = New System.Drawing.Size(699, 60)
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(525, 497)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 23)
        Me.cmdOK.TabIndex = 18
        Me.cmdOK.Text = "Copy Fonts"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(612, 497)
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
        Me.tab.Size = New System.Drawing.Size(686, 412)
        Me.tab.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Controls.Add(Me.lblStatus)
        Me.TabPage1.Controls.Add(Me.ProgressBar)
        Me.TabPage1.Controls.Add(Me.picTargetIcon)
        Me.TabPage1.Controls.Add(Me.lnkOptions)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 46)
        Me.TabPage1.Size = New System.Drawing.Size(678, 386)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Fonts To Uninstall"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvFonts)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblFolder)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvFolder)
        Me.SplitContainer1.Size = New System.Drawing.Size(672, 337)
        Me.SplitContainer1.SplitterDistance = 336
        Me.SplitContainer1.SplitterWidth = 10
        Me.SplitContainer1.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Selected Fonts"
        '
        'lvFonts
        '
        Me.lvFonts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFonts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colFontfile})
        Me.lvFonts.HideSelection = False
        Me.lvFonts.Location = New System.Drawing.Point(5, 25)
        Me.lvFonts.MultiSelect = False
        Me.lvFonts.Name = "lvFonts"
        Me.lvFonts.Size = New System.Drawing.Size(325, 301)
        Me.lvFonts.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFonts.TabIndex = 20
        Me.lvFonts.UseCompatibleStateImageBehavior = False
        Me.lvFonts.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 160
        '
        'colFontfile
        '
        Me.colFontfile.Text = "Font File"
        Me.colFontfile.Width = 160
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(3, 8)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(60, 13)
        Me.lblFolder.TabIndex = 26
        Me.lblFolder.Text = "Font Group"
        '
        'lvFolder
        '
        Me.lvFolder.AllowDrop = True
        Me.lvFolder.AllowFolderRename = False
        Me.lvFolder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lvFolder.Location = New System.Drawing.Point(5, 25)
        Me.lvFolder.Name = "lvFolder"
        Me.lvFolder.ShowRootLines = False
        Me.lvFolder.Size = New System.Drawing.Size(317, 301)
        Me.lvFolder.StartUpDirectory = ExpTreeLib.ExpTree.StartDir.MyComputer
        Me.lvFolder.TabIndex = 25
        Me.lvFolder.UseWindowsContextMenu = False
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(44, 355)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(90, 13)
        Me.lblStatus.TabIndex = 24
        Me.lblStatus.Text = "Uninstalling Fonts"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(140, 353)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(535, 19)
        Me.ProgressBar.TabIndex = 23
        '
        'picTargetIcon
        '
        Me.picTargetIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picTargetIcon.BackColor = System.Drawing.Color.Transparent
        Me.picTargetIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTargetIcon.Location = New System.Drawing.Point(6, 348)
        Me.picTargetIcon.Name = "picTargetIcon"
        Me.picTargetIcon.Size = New System.Drawing.Size(32, 32)
        Me.picTargetIcon.TabIndex = 22
        Me.picTargetIcon.TabStop = False
        '
        'lnkOptions
        '
        Me.lnkOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkOptions.Location = New System.Drawing.Point(40, 355)
        Me.lnkOptions.Name = "lnkOptions"
        Me.lnkOptions.Size = New System.Drawing.Size(619, 19)
        Me.lnkOptions.TabIndex = 21
        Me.lnkOptions.TabStop = True
        Me.lnkOptions.Text = "LinkLabel1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grpLog)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(678, 386)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Options"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpLog
        '
        Me.grpLog.Controls.Add(Me.chkShowLog)
        Me.grpLog.Controls.Add(Me.chkCreateLog)
        Me.grpLog.Location = New System.Drawing.Point(6, 6)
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
        'frmAddtoFontGroup
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(701, 528)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmAddtoFontGroup"
        Me.Opacity = 1
        Me.ShowInTaskbar = False
        Me.Text = "Copy To Font Group"
        Me.Controls.SetChildIndex(Me.pnlTop, 0)
        Me.Controls.SetChildIndex(Me.cmdCancel, 0)
        Me.Controls.SetChildIndex(Me.cmdOK, 0)
        Me.Controls.SetChildIndex(Me.tab, 0)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.tab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.picTargetIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.grpLog.ResumeLayout(False)
        Me.grpLog.PerformLayout()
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
    Friend WithEvents lvFonts As ListViewDoubleBuffered
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontfile As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grpLog As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateLog As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lvFolder As ExpTreeLib.ExpTree
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label

End Class
End Namespace
