Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopyFontListNew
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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblSelectColumns = New System.Windows.Forms.Label()
        Me.rdoComma = New System.Windows.Forms.RadioButton()
        Me.txtDelim = New System.Windows.Forms.TextBox()
        Me.rdoOther = New System.Windows.Forms.RadioButton()
        Me.rdoTab = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkFullPath = New System.Windows.Forms.CheckBox()
        Me.chkHeader = New System.Windows.Forms.CheckBox()
        Me.rdoSelected = New System.Windows.Forms.RadioButton()
        Me.rdoAll = New System.Windows.Forms.RadioButton()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tp1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grpFormat = New System.Windows.Forms.GroupBox()
        Me.lv = New BrightIdeasSoftware.ObjectListView()
        Me.colName = CType(New BrightIdeasSoftware.OLVColumn(), BrightIdeasSoftware.OLVColumn)
        Me.tp2 = New System.Windows.Forms.TabPage()
        Me.ctlDialogHeader = New lorsarex.ctlDialogHeader()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tp1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        CType(Me.lv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(259, 403)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 26)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(345, 403)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 26)
        Me.cmdCancel.TabIndex = 19
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblSelectColumns
        '
        Me.lblSelectColumns.AutoSize = True
        Me.lblSelectColumns.Location = New System.Drawing.Point(10, 15)
        Me.lblSelectColumns.Name = "lblSelectColumns"
        Me.lblSelectColumns.Size = New System.Drawing.Size(99, 13)
        Me.lblSelectColumns.TabIndex = 23
        Me.lblSelectColumns.Text = "Columns to include:"
        '
        'rdoComma
        '
        Me.rdoComma.AutoSize = True
        Me.rdoComma.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoComma.Location = New System.Drawing.Point(119, 51)
        Me.rdoComma.Name = "rdoComma"
        Me.rdoComma.Size = New System.Drawing.Size(65, 18)
        Me.rdoComma.TabIndex = 11
        Me.rdoComma.Text = "comma"
        Me.rdoComma.UseVisualStyleBackColor = True
        '
        'txtDelim
        '
        Me.txtDelim.Enabled = False
        Me.txtDelim.Location = New System.Drawing.Point(302, 26)
        Me.txtDelim.MaxLength = 1
        Me.txtDelim.Name = "txtDelim"
        Me.txtDelim.Size = New System.Drawing.Size(26, 20)
        Me.txtDelim.TabIndex = 3
        Me.txtDelim.Text = ","
        '
        'rdoOther
        '
        Me.rdoOther.AutoSize = True
        Me.rdoOther.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoOther.Location = New System.Drawing.Point(193, 27)
        Me.rdoOther.Name = "rdoOther"
        Me.rdoOther.Size = New System.Drawing.Size(103, 18)
        Me.rdoOther.TabIndex = 2
        Me.rdoOther.Text = "other character"
        Me.rdoOther.UseVisualStyleBackColor = True
        '
        'rdoTab
        '
        Me.rdoTab.AutoSize = True
        Me.rdoTab.Checked = True
        Me.rdoTab.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoTab.Location = New System.Drawing.Point(119, 27)
        Me.rdoTab.Name = "rdoTab"
        Me.rdoTab.Size = New System.Drawing.Size(46, 18)
        Me.rdoTab.TabIndex = 1
        Me.rdoTab.TabStop = True
        Me.rdoTab.Text = "tab"
        Me.rdoTab.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Separate fields with"
        '
        'chkFullPath
        '
        Me.chkFullPath.AutoSize = True
        Me.chkFullPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFullPath.Location = New System.Drawing.Point(142, 48)
        Me.chkFullPath.Name = "chkFullPath"
        Me.chkFullPath.Size = New System.Drawing.Size(194, 18)
        Me.chkFullPath.TabIndex = 10
        Me.chkFullPath.Text = "Include full paths in font file names"
        Me.chkFullPath.UseVisualStyleBackColor = True
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkHeader.Location = New System.Drawing.Point(142, 29)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(123, 18)
        Me.chkHeader.TabIndex = 14
        Me.chkHeader.Text = "Include header row"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'rdoSelected
        '
        Me.rdoSelected.AutoSize = True
        Me.rdoSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoSelected.Location = New System.Drawing.Point(8, 48)
        Me.rdoSelected.Name = "rdoSelected"
        Me.rdoSelected.Size = New System.Drawing.Size(95, 18)
        Me.rdoSelected.TabIndex = 13
        Me.rdoSelected.Text = "Only selected"
        Me.rdoSelected.UseVisualStyleBackColor = True
        '
        'rdoAll
        '
        Me.rdoAll.AutoSize = True
        Me.rdoAll.Checked = True
        Me.rdoAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoAll.Location = New System.Drawing.Point(9, 27)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(94, 18)
        Me.rdoAll.TabIndex = 12
        Me.rdoAll.TabStop = True
        Me.rdoAll.Text = "All fonts in list"
        Me.rdoAll.UseVisualStyleBackColor = True
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToResizeRows = False
        Me.dg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Location = New System.Drawing.Point(8, 8)
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        Me.dg.RowHeadersVisible = False
        Me.dg.Size = New System.Drawing.Size(645, 278)
        Me.dg.TabIndex = 26
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tp1)
        Me.TabControl1.Controls.Add(Me.tp2)
        Me.TabControl1.Location = New System.Drawing.Point(8, 68)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(669, 320)
        Me.TabControl1.TabIndex = 28
        '
        'tp1
        '
        Me.tp1.Controls.Add(Me.GroupBox2)
        Me.tp1.Controls.Add(Me.grpFormat)
        Me.tp1.Controls.Add(Me.lblSelectColumns)
        Me.tp1.Controls.Add(Me.lv)
        Me.tp1.Location = New System.Drawing.Point(4, 22)
        Me.tp1.Name = "tp1"
        Me.tp1.Padding = New System.Windows.Forms.Padding(3)
        Me.tp1.Size = New System.Drawing.Size(661, 294)
        Me.tp1.TabIndex = 0
        Me.tp1.Text = "Options"
        Me.tp1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkHeader)
        Me.GroupBox2.Controls.Add(Me.rdoSelected)
        Me.GroupBox2.Controls.Add(Me.chkFullPath)
        Me.GroupBox2.Controls.Add(Me.rdoAll)
        Me.GroupBox2.Location = New System.Drawing.Point(263, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 84)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Include"
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.rdoComma)
        Me.grpFormat.Controls.Add(Me.rdoOther)
        Me.grpFormat.Controls.Add(Me.txtDelim)
        Me.grpFormat.Controls.Add(Me.Label1)
        Me.grpFormat.Controls.Add(Me.rdoTab)
        Me.grpFormat.Location = New System.Drawing.Point(263, 15)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(381, 84)
        Me.grpFormat.TabIndex = 25
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "Text Format"
        '
        'lv
        '
        Me.lv.AllColumns.Add(Me.colName)
        Me.lv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lv.CheckBoxes = True
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName})
        Me.lv.Location = New System.Drawing.Point(10, 34)
        Me.lv.Name = "lv"
        Me.lv.ShowGroups = False
        Me.lv.Size = New System.Drawing.Size(233, 250)
        Me.lv.TabIndex = 21
        Me.lv.UseCellFormatEvents = True
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.CellPadding = Nothing
        Me.colName.Text = "Column"
        Me.colName.Width = 225
        '
        'tp2
        '
        Me.tp2.Controls.Add(Me.dg)
        Me.tp2.Location = New System.Drawing.Point(4, 22)
        Me.tp2.Name = "tp2"
        Me.tp2.Padding = New System.Windows.Forms.Padding(3)
        Me.tp2.Size = New System.Drawing.Size(661, 294)
        Me.tp2.TabIndex = 1
        Me.tp2.Text = "Preview"
        Me.tp2.UseVisualStyleBackColor = True
        '
        'ctlDialogHeader
        '
        Me.ctlDialogHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDialogHeader.BackColor = System.Drawing.Color.White
        Me.ctlDialogHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlDialogHeader.Name = "ctlDialogHeader"
        Me.ctlDialogHeader.Size = New System.Drawing.Size(684, 60)
        Me.ctlDialogHeader.TabIndex = 29
        '
        'frmCopyFontListNew
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(685, 437)
        Me.Controls.Add(Me.ctlDialogHeader)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCopyFontListNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Columns"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tp1.ResumeLayout(False)
        Me.tp1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        CType(Me.lv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lv As BrightIdeasSoftware.ObjectListView
    Friend WithEvents colName As BrightIdeasSoftware.OLVColumn
    Friend WithEvents lblSelectColumns As System.Windows.Forms.Label
    Friend WithEvents rdoComma As System.Windows.Forms.RadioButton
    Friend WithEvents chkFullPath As System.Windows.Forms.CheckBox
    Friend WithEvents txtDelim As System.Windows.Forms.TextBox
    Friend WithEvents rdoOther As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTab As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAll As System.Windows.Forms.RadioButton
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tp1 As System.Windows.Forms.TabPage
    Friend WithEvents tp2 As System.Windows.Forms.TabPage
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ctlDialogHeader As lorsarex.ctlDialogHeader
End Class
End Namespace
