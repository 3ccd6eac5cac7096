<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFontSearchUI
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.lblMatch2 = New System.Windows.Forms.Label()
        Me.lblMatch1 = New System.Windows.Forms.Label()
        Me.cboMatch = New System.Windows.Forms.ComboBox()
        Me.lblIndexStatus = New System.Windows.Forms.Label()
        Me.lnkRemove = New System.Windows.Forms.LinkLabel()
        Me.lnkStatus = New System.Windows.Forms.LinkLabel()
        Me.lnkAdd = New System.Windows.Forms.LinkLabel()
        Me.pnlControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.Location = New System.Drawing.Point(336, -1)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(94, 26)
        Me.cmdSearch.TabIndex = 13
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.lblMatch2)
        Me.pnlControls.Controls.Add(Me.lblMatch1)
        Me.pnlControls.Controls.Add(Me.cboMatch)
        Me.pnlControls.Controls.Add(Me.lblIndexStatus)
        Me.pnlControls.Controls.Add(Me.lnkRemove)
        Me.pnlControls.Controls.Add(Me.lnkStatus)
        Me.pnlControls.Controls.Add(Me.lnkAdd)
        Me.pnlControls.Location = New System.Drawing.Point(0, 33)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(324, 49)
        Me.pnlControls.TabIndex = 23
        '
        'lblMatch2
        '
        Me.lblMatch2.AutoSize = True
        Me.lblMatch2.Location = New System.Drawing.Point(265, 3)
        Me.lblMatch2.Name = "lblMatch2"
        Me.lblMatch2.Size = New System.Drawing.Size(38, 13)
        Me.lblMatch2.TabIndex = 24
        Me.lblMatch2.Text = "criteria"
        '
        'lblMatch1
        '
        Me.lblMatch1.AutoSize = True
        Me.lblMatch1.Location = New System.Drawing.Point(152, 3)
        Me.lblMatch1.Name = "lblMatch1"
        Me.lblMatch1.Size = New System.Drawing.Size(37, 13)
        Me.lblMatch1.TabIndex = 23
        Me.lblMatch1.Text = "Match"
        '
        'cboMatch
        '
        Me.cboMatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMatch.FormattingEnabled = True
        Me.cboMatch.Location = New System.Drawing.Point(201, 0)
        Me.cboMatch.Name = "cboMatch"
        Me.cboMatch.Size = New System.Drawing.Size(59, 21)
        Me.cboMatch.TabIndex = 1
        '
        'lblIndexStatus
        '
        Me.lblIndexStatus.AutoSize = True
        Me.lblIndexStatus.Location = New System.Drawing.Point(0, 31)
        Me.lblIndexStatus.Name = "lblIndexStatus"
        Me.lblIndexStatus.Size = New System.Drawing.Size(67, 13)
        Me.lblIndexStatus.TabIndex = 20
        Me.lblIndexStatus.Text = "Index status:"
        '
        'lnkRemove
        '
        Me.lnkRemove.ActiveLinkColor = System.Drawing.Color.Blue
        Me.lnkRemove.AutoSize = True
        Me.lnkRemove.Image = My.Resources.Resources.delete16_7
        Me.lnkRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lnkRemove.Location = New System.Drawing.Point(57, 0)
        Me.lnkRemove.Name = "lnkRemove"
        Me.lnkRemove.Padding = New System.Windows.Forms.Padding(0, 2, 20, 2)
        Me.lnkRemove.Size = New System.Drawing.Size(67, 17)
        Me.lnkRemove.TabIndex = 22
        Me.lnkRemove.TabStop = True
        Me.lnkRemove.Text = "Remove"
        Me.lnkRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkStatus
        '
        Me.lnkStatus.ActiveLinkColor = System.Drawing.Color.Blue
        Me.lnkStatus.AutoSize = True
        Me.lnkStatus.Location = New System.Drawing.Point(91, 31)
        Me.lnkStatus.Name = "lnkStatus"
        Me.lnkStatus.Size = New System.Drawing.Size(73, 13)
        Me.lnkStatus.TabIndex = 19
        Me.lnkStatus.TabStop = True
        Me.lnkStatus.Text = "Building Index"
        '
        'lnkAdd
        '
        Me.lnkAdd.ActiveLinkColor = System.Drawing.Color.Blue
        Me.lnkAdd.AutoSize = True
        Me.lnkAdd.Image = My.Resources.Resources.add16_7
        Me.lnkAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lnkAdd.LinkArea = New System.Windows.Forms.LinkArea(0, 3)
        Me.lnkAdd.Location = New System.Drawing.Point(0, 0)
        Me.lnkAdd.Name = "lnkAdd"
        Me.lnkAdd.Padding = New System.Windows.Forms.Padding(0, 2, 20, 2)
        Me.lnkAdd.Size = New System.Drawing.Size(46, 17)
        Me.lnkAdd.TabIndex = 21
        Me.lnkAdd.TabStop = True
        Me.lnkAdd.Text = "Add"
        Me.lnkAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlFontSearchUI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.Controls.Add(Me.pnlControls)
        Me.Controls.Add(Me.cmdSearch)
        Me.Name = "ctlFontSearchUI"
        Me.Size = New System.Drawing.Size(437, 166)
        Me.pnlControls.ResumeLayout(False)
        Me.pnlControls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents cboMatch As System.Windows.Forms.ComboBox
    Friend WithEvents lnkStatus As System.Windows.Forms.LinkLabel
    Friend WithEvents lblIndexStatus As System.Windows.Forms.Label
    Friend WithEvents lnkRemove As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAdd As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents lblMatch2 As System.Windows.Forms.Label
    Friend WithEvents lblMatch1 As System.Windows.Forms.Label

End Class
