Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseColumns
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
        Me.lv = New BrightIdeasSoftware.ObjectListView()
        Me.colName = New BrightIdeasSoftware.OLVColumn()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.imgIcon = New System.Windows.Forms.PictureBox()
        Me.cmdResource = New System.Windows.Forms.Button()
        Me.cmdPanose = New System.Windows.Forms.Button()
        CType(Me.lv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(258, 6)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(155, 28)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(258, 40)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(155, 28)
        Me.cmdCancel.TabIndex = 19
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lv
        '
        Me.lv.AllColumns.Add(Me.colName)
        Me.lv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lv.CheckBoxes = True
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName})
        Me.lv.Location = New System.Drawing.Point(12, 28)
        Me.lv.Name = "lv"
        Me.lv.ShowGroups = False
        Me.lv.Size = New System.Drawing.Size(230, 382)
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
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(35, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(37, 13)
        Me.lblTitle.TabIndex = 22
        Me.lblTitle.Text = "lblTitle"
        '
        'imgIcon
        '
        Me.imgIcon.Location = New System.Drawing.Point(12, 7)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(16, 16)
        Me.imgIcon.TabIndex = 23
        Me.imgIcon.TabStop = False
        '
        'cmdResource
        '
        Me.cmdResource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdResource.Location = New System.Drawing.Point(258, 92)
        Me.cmdResource.Name = "cmdResource"
        Me.cmdResource.Size = New System.Drawing.Size(155, 28)
        Me.cmdResource.TabIndex = 24
        Me.cmdResource.Text = "Toggle Resource Columns"
        Me.cmdResource.UseVisualStyleBackColor = True
        '
        'cmdPanose
        '
        Me.cmdPanose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPanose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPanose.Location = New System.Drawing.Point(258, 126)
        Me.cmdPanose.Name = "cmdPanose"
        Me.cmdPanose.Size = New System.Drawing.Size(155, 28)
        Me.cmdPanose.TabIndex = 25
        Me.cmdPanose.Text = "Toggle Panose Columns"
        Me.cmdPanose.UseVisualStyleBackColor = True
        '
        'frmChooseColumns
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(425, 422)
        Me.Controls.Add(Me.cmdPanose)
        Me.Controls.Add(Me.cmdResource)
        Me.Controls.Add(Me.imgIcon)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChooseColumns"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Columns"
        CType(Me.lv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lv As BrightIdeasSoftware.ObjectListView
    Friend WithEvents colName As BrightIdeasSoftware.OLVColumn
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents imgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents cmdResource As System.Windows.Forms.Button
    Friend WithEvents cmdPanose As System.Windows.Forms.Button
End Class
End Namespace
