Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPrintPreview
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ppMain As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents lblPleaseSelect As System.Windows.Forms.Label
    Friend WithEvents ctlLicencePanel As ctlLicPanelSmall
    Friend WithEvents ctlNav As lorsarex.ctlPrintPreviewNav

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ctlLicencePanel = New lorsarex.ctlLicPanelSmall()
        Me.lblPleaseSelect = New System.Windows.Forms.Label()
        Me.ppMain = New System.Windows.Forms.PrintPreviewControl()
        Me.ctlNav = New lorsarex.ctlPrintPreviewNav()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblPleaseSelect)
        Me.Panel1.Controls.Add(Me.ctlLicencePanel)
        Me.Panel1.Controls.Add(Me.ppMain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(529, 449)
        Me.Panel1.TabIndex = 21
        '
        'ctlLicencePanel
        '
        Me.ctlLicencePanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlLicencePanel.BackColor = System.Drawing.Color.White
        Me.ctlLicencePanel.Location = New System.Drawing.Point(1, 407)
        Me.ctlLicencePanel.Name = "ctlLicencePanel"
        Me.ctlLicencePanel.Size = New System.Drawing.Size(508, 21)
        Me.ctlLicencePanel.TabIndex = 3
        '
        'lblPleaseSelect
        '
        Me.lblPleaseSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPleaseSelect.AutoSize = True
        Me.lblPleaseSelect.BackColor = System.Drawing.Color.White
        Me.lblPleaseSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPleaseSelect.Location = New System.Drawing.Point(105, 130)
        Me.lblPleaseSelect.Name = "lblPleaseSelect"
        Me.lblPleaseSelect.Padding = New System.Windows.Forms.Padding(8)
        Me.lblPleaseSelect.Size = New System.Drawing.Size(279, 31)
        Me.lblPleaseSelect.TabIndex = 0
        Me.lblPleaseSelect.Text = "Please select a Font Catalog or Sample Sheet to print."
        '
        'ppMain
        '
        Me.ppMain.BackColor = System.Drawing.Color.White
        Me.ppMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppMain.Location = New System.Drawing.Point(0, 0)
        Me.ppMain.Name = "ppMain"
        Me.ppMain.Size = New System.Drawing.Size(527, 447)
        Me.ppMain.TabIndex = 1
        Me.ppMain.UseAntiAlias = True
        Me.ppMain.Zoom = 0.19272727272727272R
        '
        'ctlNav
        '
        Me.ctlNav.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlNav.Location = New System.Drawing.Point(0, 454)
        Me.ctlNav.Name = "ctlNav"
        Me.ctlNav.pCurrentPage = 1
        Me.ctlNav.pFirstEnabled = False
        Me.ctlNav.pLastEnabled = False
        Me.ctlNav.pNextEnabled = False
        Me.ctlNav.pPageCount = 1
        Me.ctlNav.pPrevEnabled = False
        Me.ctlNav.pPreviewControl = Me.ppMain
        Me.ctlNav.pVisiblePages = 1
        Me.ctlNav.Size = New System.Drawing.Size(529, 34)
        Me.ctlNav.TabIndex = 22
        '
        'ctlPrintPreview
        '
        Me.Controls.Add(Me.ctlNav)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ctlPrintPreview"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 40)
        Me.Size = New System.Drawing.Size(529, 489)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
