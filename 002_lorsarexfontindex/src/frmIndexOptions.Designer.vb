<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndexOptions
    Inherits System.Windows.Forms.Form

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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.tpIndexOptions = New System.Windows.Forms.TabControl()
        Me.tpStatus = New System.Windows.Forms.TabPage()
        Me.grpRebuild = New System.Windows.Forms.GroupBox()
        Me.cmdRebuild = New System.Windows.Forms.Button()
        Me.lblRebuild2 = New System.Windows.Forms.Label()
        Me.grpStatus = New System.Windows.Forms.GroupBox()
        Me.imgIndexIcon = New System.Windows.Forms.PictureBox()
        Me.lnkOpen = New System.Windows.Forms.LinkLabel()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.tpOptions = New System.Windows.Forms.TabPage()
        Me.grpFolders = New System.Windows.Forms.GroupBox()
        Me.lvFolders = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgFolder = New System.Windows.Forms.PictureBox()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkRefresh = New System.Windows.Forms.CheckBox()
        Me.lblRefresh = New System.Windows.Forms.Label()
        Me.tpIndexOptions.SuspendLayout()
        Me.tpStatus.SuspendLayout()
        Me.grpRebuild.SuspendLayout()
        Me.grpStatus.SuspendLayout()
        CType(Me.imgIndexIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOptions.SuspendLayout()
        Me.grpFolders.SuspendLayout()
        CType(Me.imgFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(338, 389)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(98, 28)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(234, 389)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(98, 28)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'tpIndexOptions
        '
        Me.tpIndexOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tpIndexOptions.Controls.Add(Me.tpStatus)
        Me.tpIndexOptions.Controls.Add(Me.tpOptions)
        Me.tpIndexOptions.Location = New System.Drawing.Point(8, 8)
        Me.tpIndexOptions.Name = "tpIndexOptions"
        Me.tpIndexOptions.SelectedIndex = 0
        Me.tpIndexOptions.Size = New System.Drawing.Size(428, 371)
        Me.tpIndexOptions.TabIndex = 10
        '
        'tpStatus
        '
        Me.tpStatus.Controls.Add(Me.grpRebuild)
        Me.tpStatus.Controls.Add(Me.grpStatus)
        Me.tpStatus.Location = New System.Drawing.Point(4, 22)
        Me.tpStatus.Name = "tpStatus"
        Me.tpStatus.Padding = New System.Windows.Forms.Padding(3)
        Me.tpStatus.Size = New System.Drawing.Size(420, 345)
        Me.tpStatus.TabIndex = 0
        Me.tpStatus.Text = "Index Status"
        Me.tpStatus.UseVisualStyleBackColor = True
        '
        'grpRebuild
        '
        Me.grpRebuild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRebuild.Controls.Add(Me.cmdRebuild)
        Me.grpRebuild.Controls.Add(Me.lblRebuild2)
        Me.grpRebuild.Location = New System.Drawing.Point(14, 175)
        Me.grpRebuild.Name = "grpRebuild"
        Me.grpRebuild.Size = New System.Drawing.Size(391, 146)
        Me.grpRebuild.TabIndex = 1
        Me.grpRebuild.TabStop = False
        Me.grpRebuild.Text = "Troubleshooting"
        '
        'cmdRebuild
        '
        Me.cmdRebuild.Location = New System.Drawing.Point(106, 23)
        Me.cmdRebuild.Name = "cmdRebuild"
        Me.cmdRebuild.Size = New System.Drawing.Size(179, 28)
        Me.cmdRebuild.TabIndex = 19
        Me.cmdRebuild.Text = "Delete && Rebuild Font Index"
        Me.cmdRebuild.UseVisualStyleBackColor = True
        '
        'lblRebuild2
        '
        Me.lblRebuild2.Location = New System.Drawing.Point(6, 62)
        Me.lblRebuild2.Name = "lblRebuild2"
        Me.lblRebuild2.Size = New System.Drawing.Size(358, 81)
        Me.lblRebuild2.TabIndex = 18
        Me.lblRebuild2.Text = "Do this if you want to delete all the existing data from from the Font Index and " & _
            "rescan all the fonts on your PC." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No font fil" & _
            "es will be deleted from your PC." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'grpStatus
        '
        Me.grpStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStatus.Controls.Add(Me.imgIndexIcon)
        Me.grpStatus.Controls.Add(Me.lnkOpen)
        Me.grpStatus.Controls.Add(Me.txtLocation)
        Me.grpStatus.Controls.Add(Me.lblLocation)
        Me.grpStatus.Controls.Add(Me.lblCount)
        Me.grpStatus.Location = New System.Drawing.Point(14, 14)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(391, 145)
        Me.grpStatus.TabIndex = 0
        Me.grpStatus.TabStop = False
        Me.grpStatus.Text = "Index Status"
        '
        'imgIndexIcon
        '
        Me.imgIndexIcon.Image = My.Resources.Resources.icon32_7
        Me.imgIndexIcon.Location = New System.Drawing.Point(10, 19)
        Me.imgIndexIcon.Name = "imgIndexIcon"
        Me.imgIndexIcon.Size = New System.Drawing.Size(32, 32)
        Me.imgIndexIcon.TabIndex = 18
        Me.imgIndexIcon.TabStop = False
        '
        'lnkOpen
        '
        Me.lnkOpen.AutoSize = True
        Me.lnkOpen.Location = New System.Drawing.Point(9, 112)
        Me.lnkOpen.Name = "lnkOpen"
        Me.lnkOpen.Size = New System.Drawing.Size(165, 13)
        Me.lnkOpen.TabIndex = 17
        Me.lnkOpen.TabStop = True
        Me.lnkOpen.Text = "Open data file location in Explorer"
        '
        'txtLocation
        '
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(9, 80)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(376, 20)
        Me.txtLocation.TabIndex = 16
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(6, 63)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(89, 13)
        Me.lblLocation.TabIndex = 15
        Me.lblLocation.Text = "Data file location:"
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(48, 29)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(179, 13)
        Me.lblCount.TabIndex = 14
        Me.lblCount.Text = "The index currently has {0} font files."
        '
        'tpOptions
        '
        Me.tpOptions.Controls.Add(Me.grpFolders)
        Me.tpOptions.Controls.Add(Me.GroupBox1)
        Me.tpOptions.Location = New System.Drawing.Point(4, 22)
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOptions.Size = New System.Drawing.Size(420, 345)
        Me.tpOptions.TabIndex = 1
        Me.tpOptions.Text = "Index Options"
        Me.tpOptions.UseVisualStyleBackColor = True
        '
        'grpFolders
        '
        Me.grpFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFolders.Controls.Add(Me.lvFolders)
        Me.grpFolders.Controls.Add(Me.imgFolder)
        Me.grpFolders.Controls.Add(Me.cmdRemove)
        Me.grpFolders.Controls.Add(Me.cmdAdd)
        Me.grpFolders.Controls.Add(Me.Label1)
        Me.grpFolders.Location = New System.Drawing.Point(14, 149)
        Me.grpFolders.Name = "grpFolders"
        Me.grpFolders.Size = New System.Drawing.Size(391, 186)
        Me.grpFolders.TabIndex = 16
        Me.grpFolders.TabStop = False
        Me.grpFolders.Text = "Folders"
        '
        'lvFolders
        '
        Me.lvFolders.BackColor = System.Drawing.Color.White
        Me.lvFolders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvFolders.FullRowSelect = True
        Me.lvFolders.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvFolders.Location = New System.Drawing.Point(19, 76)
        Me.lvFolders.Name = "lvFolders"
        Me.lvFolders.Size = New System.Drawing.Size(266, 86)
        Me.lvFolders.TabIndex = 23
        Me.lvFolders.UseCompatibleStateImageBehavior = False
        Me.lvFolders.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        '
        'imgFolder
        '
        Me.imgFolder.Image = My.Resources.Resources.folder32_7
        Me.imgFolder.Location = New System.Drawing.Point(19, 25)
        Me.imgFolder.Name = "imgFolder"
        Me.imgFolder.Size = New System.Drawing.Size(32, 32)
        Me.imgFolder.TabIndex = 22
        Me.imgFolder.TabStop = False
        '
        'cmdRemove
        '
        Me.cmdRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemove.Location = New System.Drawing.Point(300, 110)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(75, 28)
        Me.cmdRemove.TabIndex = 21
        Me.cmdRemove.Text = "Remove..."
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.Location = New System.Drawing.Point(300, 76)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 28)
        Me.cmdAdd.TabIndex = 20
        Me.cmdAdd.Text = "Add..."
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(57, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 46)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Printer's Apprentice indexes and tracks font files in the selected folders. Subfo" & _
            "lders will also be indexed."
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkRefresh)
        Me.GroupBox1.Controls.Add(Me.lblRefresh)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 119)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Refresh Index"
        '
        'chkRefresh
        '
        Me.chkRefresh.AutoSize = True
        Me.chkRefresh.Location = New System.Drawing.Point(9, 81)
        Me.chkRefresh.Name = "chkRefresh"
        Me.chkRefresh.Size = New System.Drawing.Size(336, 17)
        Me.chkRefresh.TabIndex = 15
        Me.chkRefresh.Text = "Refresh the index when Printer's Apprentice starts (recommended)"
        Me.chkRefresh.UseVisualStyleBackColor = True
        '
        'lblRefresh
        '
        Me.lblRefresh.Location = New System.Drawing.Point(6, 25)
        Me.lblRefresh.Name = "lblRefresh"
        Me.lblRefresh.Size = New System.Drawing.Size(369, 53)
        Me.lblRefresh.TabIndex = 14
        Me.lblRefresh.Text = "When selected, this option will rescan the font files in the selected folders whe" & _
            "n Printer's Apprentice starts. This results in more accurate searches."
        '
        'frmIndexOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(444, 429)
        Me.Controls.Add(Me.tpIndexOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIndexOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Font Search Index Options"
        Me.tpIndexOptions.ResumeLayout(False)
        Me.tpStatus.ResumeLayout(False)
        Me.grpRebuild.ResumeLayout(False)
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        CType(Me.imgIndexIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOptions.ResumeLayout(False)
        Me.grpFolders.ResumeLayout(False)
        CType(Me.imgFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents tpIndexOptions As System.Windows.Forms.TabControl
    Friend WithEvents tpStatus As System.Windows.Forms.TabPage
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents tpOptions As System.Windows.Forms.TabPage
    Friend WithEvents grpRebuild As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRebuild As System.Windows.Forms.Button
    Friend WithEvents lblRebuild2 As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents grpFolders As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkOpen As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents imgIndexIcon As System.Windows.Forms.PictureBox
    Friend WithEvents imgFolder As System.Windows.Forms.PictureBox
    Friend WithEvents lvFolders As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
