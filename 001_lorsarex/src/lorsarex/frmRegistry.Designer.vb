Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistry))
        Me.lvRegistry = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.grpEntry = New System.Windows.Forms.GroupBox()
        Me.lblEntryRecommended = New System.Windows.Forms.Label()
        Me.lblEntryStatus = New System.Windows.Forms.Label()
        Me.lblEntryRepair = New System.Windows.Forms.LinkLabel()
        Me.imgEntry16 = New System.Windows.Forms.PictureBox()
        Me.lblEntry = New System.Windows.Forms.Label()
        Me.imgEntryIcon = New System.Windows.Forms.PictureBox()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExportTXT = New System.Windows.Forms.Button()
        Me.cmdNuke = New System.Windows.Forms.Button()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.imgSummaryIcon = New System.Windows.Forms.PictureBox()
        Me.cmdRegEdit = New System.Windows.Forms.Button()
        Me.cmdExportREG = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.lblEntriesTitle = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.grpEntry.SuspendLayout()
        CType(Me.imgEntry16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEntryIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummary.SuspendLayout()
        CType(Me.imgSummaryIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvRegistry
        '
        Me.lvRegistry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvRegistry.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colValue, Me.colPath, Me.colStatus})
        Me.lvRegistry.FullRowSelect = True
        Me.lvRegistry.HideSelection = False
        Me.lvRegistry.Location = New System.Drawing.Point(12, 32)
        Me.lvRegistry.MultiSelect = False
        Me.lvRegistry.Name = "lvRegistry"
        Me.lvRegistry.OwnerDraw = True
        Me.lvRegistry.Size = New System.Drawing.Size(779, 210)
        Me.lvRegistry.TabIndex = 1
        Me.lvRegistry.UseCompatibleStateImageBehavior = False
        Me.lvRegistry.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Font Name"
        Me.colName.Width = 269
        '
        'colValue
        '
        Me.colValue.Text = "Font File"
        Me.colValue.Width = 100
        '
        'colPath
        '
        Me.colPath.Text = "Font File Full Path"
        Me.colPath.Width = 200
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 181
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(797, 12)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(114, 50)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "Close"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRefresh.Location = New System.Drawing.Point(797, 82)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(114, 25)
        Me.cmdRefresh.TabIndex = 5
        Me.cmdRefresh.Text = "&Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(682, 13)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(90, 25)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "&Delete Entry..."
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.Location = New System.Drawing.Point(682, 45)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(90, 25)
        Me.cmdEdit.TabIndex = 5
        Me.cmdEdit.Text = "&Edit Entry..."
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'grpEntry
        '
        Me.grpEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEntry.Controls.Add(Me.lblEntryRecommended)
        Me.grpEntry.Controls.Add(Me.lblEntryStatus)
        Me.grpEntry.Controls.Add(Me.lblEntryRepair)
        Me.grpEntry.Controls.Add(Me.imgEntry16)
        Me.grpEntry.Controls.Add(Me.lblEntry)
        Me.grpEntry.Controls.Add(Me.imgEntryIcon)
        Me.grpEntry.Controls.Add(Me.cmdEdit)
        Me.grpEntry.Controls.Add(Me.cmdDelete)
        Me.grpEntry.Location = New System.Drawing.Point(12, 352)
        Me.grpEntry.Name = "grpEntry"
        Me.grpEntry.Size = New System.Drawing.Size(779, 115)
        Me.grpEntry.TabIndex = 3
        Me.grpEntry.TabStop = False
        Me.grpEntry.Text = "Registry Entry Details"
        '
        'lblEntryRecommended
        '
        Me.lblEntryRecommended.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntryRecommended.AutoSize = True
        Me.lblEntryRecommended.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntryRecommended.Location = New System.Drawing.Point(64, 65)
        Me.lblEntryRecommended.Name = "lblEntryRecommended"
        Me.lblEntryRecommended.Size = New System.Drawing.Size(134, 13)
        Me.lblEntryRecommended.TabIndex = 2
        Me.lblEntryRecommended.Text = "Recommended Action:"
        Me.lblEntryRecommended.UseMnemonic = False
        '
        'lblEntryStatus
        '
        Me.lblEntryStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntryStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntryStatus.Location = New System.Drawing.Point(86, 42)
        Me.lblEntryStatus.Name = "lblEntryStatus"
        Me.lblEntryStatus.Size = New System.Drawing.Size(571, 20)
        Me.lblEntryStatus.TabIndex = 1
        Me.lblEntryStatus.Text = "lblEntryStatus"
        Me.lblEntryStatus.UseMnemonic = False
        '
        'lblEntryRepair
        '
        Me.lblEntryRepair.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntryRepair.AutoSize = True
        Me.lblEntryRepair.Location = New System.Drawing.Point(64, 88)
        Me.lblEntryRepair.Name = "lblEntryRepair"
        Me.lblEntryRepair.Size = New System.Drawing.Size(72, 13)
        Me.lblEntryRepair.TabIndex = 3
        Me.lblEntryRepair.TabStop = True
        Me.lblEntryRepair.Text = "lblEntryRepair"
        '
        'imgEntry16
        '
        Me.imgEntry16.Location = New System.Drawing.Point(64, 41)
        Me.imgEntry16.Name = "imgEntry16"
        Me.imgEntry16.Size = New System.Drawing.Size(16, 16)
        Me.imgEntry16.TabIndex = 8
        Me.imgEntry16.TabStop = False
        '
        'lblEntry
        '
        Me.lblEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntry.Location = New System.Drawing.Point(64, 20)
        Me.lblEntry.Name = "lblEntry"
        Me.lblEntry.Size = New System.Drawing.Size(571, 18)
        Me.lblEntry.TabIndex = 0
        Me.lblEntry.Text = "lblEntry"
        Me.lblEntry.UseMnemonic = False
        '
        'imgEntryIcon
        '
        Me.imgEntryIcon.Location = New System.Drawing.Point(10, 20)
        Me.imgEntryIcon.Name = "imgEntryIcon"
        Me.imgEntryIcon.Size = New System.Drawing.Size(48, 48)
        Me.imgEntryIcon.TabIndex = 6
        Me.imgEntryIcon.TabStop = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.Location = New System.Drawing.Point(797, 113)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(114, 25)
        Me.cmdPrint.TabIndex = 6
        Me.cmdPrint.Text = "&Print..."
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdExportTXT
        '
        Me.cmdExportTXT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExportTXT.Location = New System.Drawing.Point(797, 158)
        Me.cmdExportTXT.Name = "cmdExportTXT"
        Me.cmdExportTXT.Size = New System.Drawing.Size(114, 25)
        Me.cmdExportTXT.TabIndex = 7
        Me.cmdExportTXT.Text = "E&xport to text file..."
        Me.cmdExportTXT.UseVisualStyleBackColor = True
        '
        'cmdNuke
        '
        Me.cmdNuke.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuke.Location = New System.Drawing.Point(797, 264)
        Me.cmdNuke.Name = "cmdNuke"
        Me.cmdNuke.Size = New System.Drawing.Size(114, 25)
        Me.cmdNuke.TabIndex = 10
        Me.cmdNuke.Text = "&Clean All..."
        Me.cmdNuke.UseVisualStyleBackColor = True
        '
        'grpSummary
        '
        Me.grpSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSummary.Controls.Add(Me.lblSummary)
        Me.grpSummary.Controls.Add(Me.imgSummaryIcon)
        Me.grpSummary.Location = New System.Drawing.Point(12, 258)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(779, 77)
        Me.grpSummary.TabIndex = 2
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Registry Summary"
        '
        'lblSummary
        '
        Me.lblSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummary.Location = New System.Drawing.Point(64, 20)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(708, 48)
        Me.lblSummary.TabIndex = 0
        Me.lblSummary.Text = "lblSummary"
        Me.lblSummary.UseMnemonic = False
        '
        'imgSummaryIcon
        '
        Me.imgSummaryIcon.Location = New System.Drawing.Point(10, 20)
        Me.imgSummaryIcon.Name = "imgSummaryIcon"
        Me.imgSummaryIcon.Size = New System.Drawing.Size(48, 48)
        Me.imgSummaryIcon.TabIndex = 8
        Me.imgSummaryIcon.TabStop = False
        '
        'cmdRegEdit
        '
        Me.cmdRegEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegEdit.Location = New System.Drawing.Point(797, 233)
        Me.cmdRegEdit.Name = "cmdRegEdit"
        Me.cmdRegEdit.Size = New System.Drawing.Size(114, 25)
        Me.cmdRegEdit.TabIndex = 9
        Me.cmdRegEdit.Text = "Start &regedit.exe"
        Me.cmdRegEdit.UseVisualStyleBackColor = True
        '
        'cmdExportREG
        '
        Me.cmdExportREG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExportREG.Location = New System.Drawing.Point(797, 188)
        Me.cmdExportREG.Name = "cmdExportREG"
        Me.cmdExportREG.Size = New System.Drawing.Size(114, 25)
        Me.cmdExportREG.TabIndex = 8
        Me.cmdExportREG.Text = "Export to .RE&G file..."
        Me.cmdExportREG.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(797, 309)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(114, 25)
        Me.cmdHelp.TabIndex = 11
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'lblEntriesTitle
        '
        Me.lblEntriesTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntriesTitle.AutoSize = True
        Me.lblEntriesTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntriesTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblEntriesTitle.Name = "lblEntriesTitle"
        Me.lblEntriesTitle.Size = New System.Drawing.Size(104, 13)
        Me.lblEntriesTitle.TabIndex = 0
        Me.lblEntriesTitle.Text = "Font Registry Entries"
        Me.lblEntriesTitle.UseMnemonic = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsProgress})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 481)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(919, 22)
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsProgress
        '
        Me.tsProgress.Name = "tsProgress"
        Me.tsProgress.Size = New System.Drawing.Size(200, 16)
        '
        'frmRegistry
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(919, 503)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblEntriesTitle)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdExportREG)
        Me.Controls.Add(Me.cmdRegEdit)
        Me.Controls.Add(Me.cmdNuke)
        Me.Controls.Add(Me.grpSummary)
        Me.Controls.Add(Me.cmdExportTXT)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.grpEntry)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lvRegistry)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistry"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Font Registry Editor"
        Me.grpEntry.ResumeLayout(False)
        Me.grpEntry.PerformLayout()
        CType(Me.imgEntry16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEntryIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummary.ResumeLayout(False)
        CType(Me.imgSummaryIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvRegistry As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents grpEntry As System.Windows.Forms.GroupBox
    Friend WithEvents imgEntryIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblEntry As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdExportTXT As System.Windows.Forms.Button
    Friend WithEvents cmdNuke As System.Windows.Forms.Button
    Friend WithEvents grpSummary As System.Windows.Forms.GroupBox
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents imgSummaryIcon As System.Windows.Forms.PictureBox
    Friend WithEvents imgEntry16 As System.Windows.Forms.PictureBox
    Friend WithEvents lblEntryRepair As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEntryStatus As System.Windows.Forms.Label
    Friend WithEvents lblEntryRecommended As System.Windows.Forms.Label
    Friend WithEvents cmdRegEdit As System.Windows.Forms.Button
    Friend WithEvents cmdExportREG As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents lblEntriesTitle As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsProgress As System.Windows.Forms.ToolStripProgressBar
End Class
End Namespace
