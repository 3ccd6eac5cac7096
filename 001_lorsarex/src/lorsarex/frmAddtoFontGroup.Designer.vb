Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddtoFontGroup
    Inherits System.Windows.Forms.Form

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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdNewFolder = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.picTargetIcon = New System.Windows.Forms.PictureBox()
        Me.lnkOptions = New System.Windows.Forms.LinkLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grpLog = New System.Windows.Forms.GroupBox()
        Me.chkShowLog = New System.Windows.Forms.CheckBox()
        Me.chkCreateLog = New System.Windows.Forms.CheckBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvFolder = New LogicNP.FolderViewControl.FolderView()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.ctlDialogHeader = New lorsarex.ctlDialogHeader()
        Me.lvFonts = New lorsarex.ListViewDoubleBuffered()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFontfile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tab.SuspendLayout
        Me.TabPage1.SuspendLayout
        CType(Me.picTargetIcon,System.ComponentModel.ISupportInitialize).BeginInit
        Me.TabPage2.SuspendLayout
        Me.grpLog.SuspendLayout
        Me.pnlBottom.SuspendLayout
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(486, 491)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 18
        Me.cmdOK.Text = "Copy Fonts"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(592, 491)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = true
        '
        'tab
        '
        Me.tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.tab.Controls.Add(Me.TabPage1)
        Me.tab.Controls.Add(Me.TabPage2)
        Me.tab.Location = New System.Drawing.Point(8, 68)
        Me.tab.Name = "tab"
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(687, 404)
        Me.tab.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlBottom)
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(679, 378)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Fonts To Uninstall"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'cmdNewFolder
        '
        Me.cmdNewFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdNewFolder.Image = My.Resources.Resources.folder16
        Me.cmdNewFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNewFolder.Location = New System.Drawing.Point(518, 4)
        Me.cmdNewFolder.Name = "cmdNewFolder"
        Me.cmdNewFolder.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdNewFolder.Size = New System.Drawing.Size(150, 28)
        Me.cmdNewFolder.TabIndex = 20
        Me.cmdNewFolder.Text = "Make New Folder"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = true
        Me.lblStatus.Location = New System.Drawing.Point(47, 16)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(90, 13)
        Me.lblStatus.TabIndex = 24
        Me.lblStatus.Text = "Uninstalling Fonts"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(143, 13)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(519, 19)
        Me.ProgressBar.TabIndex = 23
        '
        'picTargetIcon
        '
        Me.picTargetIcon.BackColor = System.Drawing.Color.Transparent
        Me.picTargetIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTargetIcon.Location = New System.Drawing.Point(8, 8)
        Me.picTargetIcon.Name = "picTargetIcon"
        Me.picTargetIcon.Size = New System.Drawing.Size(32, 32)
        Me.picTargetIcon.TabIndex = 22
        Me.picTargetIcon.TabStop = false
        '
        'lnkOptions
        '
        Me.lnkOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lnkOptions.Location = New System.Drawing.Point(43, 15)
        Me.lnkOptions.Name = "lnkOptions"
        Me.lnkOptions.Size = New System.Drawing.Size(606, 19)
        Me.lnkOptions.TabIndex = 21
        Me.lnkOptions.TabStop = true
        Me.lnkOptions.Text = "LinkLabel1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grpLog)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(679, 378)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Options"
        Me.TabPage2.UseVisualStyleBackColor = true
        '
        'grpLog
        '
        Me.grpLog.Controls.Add(Me.chkShowLog)
        Me.grpLog.Controls.Add(Me.chkCreateLog)
        Me.grpLog.Location = New System.Drawing.Point(6, 6)
        Me.grpLog.Name = "grpLog"
        Me.grpLog.Size = New System.Drawing.Size(200, 72)
        Me.grpLog.TabIndex = 16
        Me.grpLog.TabStop = false
        Me.grpLog.Text = "Log File"
        '
        'chkShowLog
        '
        Me.chkShowLog.AutoSize = true
        Me.chkShowLog.Location = New System.Drawing.Point(13, 42)
        Me.chkShowLog.Name = "chkShowLog"
        Me.chkShowLog.Size = New System.Drawing.Size(154, 17)
        Me.chkShowLog.TabIndex = 1
        Me.chkShowLog.Text = "Show log file when finished"
        Me.chkShowLog.UseVisualStyleBackColor = true
        '
        'chkCreateLog
        '
        Me.chkCreateLog.AutoSize = true
        Me.chkCreateLog.Location = New System.Drawing.Point(13, 19)
        Me.chkCreateLog.Name = "chkCreateLog"
        Me.chkCreateLog.Size = New System.Drawing.Size(90, 17)
        Me.chkCreateLog.TabIndex = 0
        Me.chkCreateLog.Text = "Create log file"
        Me.chkCreateLog.UseVisualStyleBackColor = true
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.picTargetIcon)
        Me.pnlBottom.Controls.Add(Me.cmdNewFolder)
        Me.pnlBottom.Controls.Add(Me.ProgressBar)
        Me.pnlBottom.Controls.Add(Me.lblStatus)
        Me.pnlBottom.Controls.Add(Me.lnkOptions)
        Me.pnlBottom.Location = New System.Drawing.Point(3, 234)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(672, 50)
        Me.pnlBottom.TabIndex = 27
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(672, 177)
        Me.SplitContainer1.SplitterDistance = 336
        Me.SplitContainer1.SplitterWidth = 10
        Me.SplitContainer1.TabIndex = 26
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lvFonts, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(336, 177)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(0, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Selected Fonts"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Controls.Add(Me.lvFolder, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblFolder, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(326, 177)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'lvFolder
        '
        Me.lvFolder.AllowDragDrop = false
        Me.lvFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFolder.HasLines = false
        Me.lvFolder.Location = New System.Drawing.Point(0, 22)
        Me.lvFolder.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lvFolder.Name = "lvFolder"
        Me.lvFolder.ShowContextMenus = false
        Me.lvFolder.ShowHiddenObjects = false
        Me.lvFolder.ShowSpecialFolders = false
        Me.lvFolder.Size = New System.Drawing.Size(323, 152)
        Me.lvFolder.TabIndex = 27
        Me.lvFolder.Text = "FolderView1"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = true
        Me.lblFolder.Location = New System.Drawing.Point(0, 3)
        Me.lblFolder.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(60, 13)
        Me.lblFolder.TabIndex = 26
        Me.lblFolder.Text = "Font Group"
        '
        'ctlDialogHeader
        '
        Me.ctlDialogHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ctlDialogHeader.BackColor = System.Drawing.Color.White
        Me.ctlDialogHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlDialogHeader.Name = "ctlDialogHeader"
        Me.ctlDialogHeader.Size = New System.Drawing.Size(700, 60)
        Me.ctlDialogHeader.TabIndex = 20
        '
        'lvFonts
        '
        Me.lvFonts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colFontfile})
        Me.lvFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFonts.FullRowSelect = true
        Me.lvFonts.HideSelection = false
        Me.lvFonts.Location = New System.Drawing.Point(0, 22)
        Me.lvFonts.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lvFonts.MultiSelect = false
        Me.lvFonts.Name = "lvFonts"
        Me.lvFonts.Size = New System.Drawing.Size(333, 152)
        Me.lvFonts.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFonts.TabIndex = 20
        Me.lvFonts.UseCompatibleStateImageBehavior = false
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
        'frmAddtoFontGroup
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(701, 528)
        Me.Controls.Add(Me.ctlDialogHeader)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.DoubleBuffered = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmAddtoFontGroup"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Copy To Font Group"
        Me.tab.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        CType(Me.picTargetIcon,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPage2.ResumeLayout(false)
        Me.grpLog.ResumeLayout(false)
        Me.grpLog.PerformLayout
        Me.pnlBottom.ResumeLayout(false)
        Me.pnlBottom.PerformLayout
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents picTargetIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lnkOptions As System.Windows.Forms.LinkLabel
    Friend WithEvents lvFonts As lorsarex.ListViewDoubleBuffered
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontfile As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grpLog As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateLog As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lvFolder As LogicNP.FolderViewControl.FolderView
    Friend WithEvents cmdNewFolder As System.Windows.Forms.Button
    Friend WithEvents ctlDialogHeader As lorsarex.ctlDialogHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlBottom As Panel
End Class
End Namespace
