Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpired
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
        Me.components = New System.ComponentModel.Container()
        Me.lblUsageCount = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblPara2 = New System.Windows.Forms.Label()
        Me.tmrOKbutton = New System.Windows.Forms.Timer(Me.components)
        Me.lnkWeb = New System.Windows.Forms.LinkLabel()
        Me.ctlDialogHeader = New lorsarex.ctlDialogHeader()
        Me.SuspendLayout()
        '
        'lblUsageCount
        '
        Me.lblUsageCount.AutoSize = True
        Me.lblUsageCount.Location = New System.Drawing.Point(51, 526)
        Me.lblUsageCount.Name = "lblUsageCount"
        Me.lblUsageCount.Size = New System.Drawing.Size(76, 13)
        Me.lblUsageCount.TabIndex = 1
        Me.lblUsageCount.Text = "lblUsageCount"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(199, 179)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblPara2
        '
        Me.lblPara2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPara2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPara2.Location = New System.Drawing.Point(31, 72)
        Me.lblPara2.Name = "lblPara2"
        Me.lblPara2.Size = New System.Drawing.Size(412, 46)
        Me.lblPara2.TabIndex = 8
        Me.lblPara2.Text = "This beta version of Printer's Apprentice has expired. Please visit our website t" & _
            "o obtain an updated version."
        '
        'tmrOKbutton
        '
        Me.tmrOKbutton.Interval = 3000
        '
        'lnkWeb
        '
        Me.lnkWeb.AutoSize = True
        Me.lnkWeb.Location = New System.Drawing.Point(28, 129)
        Me.lnkWeb.Name = "lnkWeb"
        Me.lnkWeb.Size = New System.Drawing.Size(149, 13)
        Me.lnkWeb.TabIndex = 28
        Me.lnkWeb.TabStop = True
        Me.lnkWeb.Text = "http://www.vendor.example"
        '
        'ctlDialogHeader
        '
        Me.ctlDialogHeader.BackColor = System.Drawing.Color.White
        Me.ctlDialogHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlDialogHeader.Name = "ctlDialogHeader"
        Me.ctlDialogHeader.Size = New System.Drawing.Size(479, 60)
        Me.ctlDialogHeader.TabIndex = 29
        '
        'frmExpired
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(479, 213)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.ctlDialogHeader)
        Me.Controls.Add(Me.lnkWeb)
        Me.Controls.Add(Me.lblPara2)
        Me.Controls.Add(Me.lblUsageCount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmExpired"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUsageCount As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblPara2 As System.Windows.Forms.Label
    Friend WithEvents tmrOKbutton As System.Windows.Forms.Timer
    Friend WithEvents lnkWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents ctlDialogHeader As lorsarex.ctlDialogHeader
End Class
End Namespace
