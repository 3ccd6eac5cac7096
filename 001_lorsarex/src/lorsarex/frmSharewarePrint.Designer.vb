Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSharewarePrint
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSharewarePrint))
    Me.lblPara1 = New System.Windows.Forms.Label
    Me.cmdOK = New System.Windows.Forms.Button
    Me.cmdRegsoft = New System.Windows.Forms.Button
    Me.cmdPaypal = New System.Windows.Forms.Button
    Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
    Me.ctlDialogHeader = New lorsarex.ctlDialogHeader
    Me.SuspendLayout()
    '
    'lblPara1
    '
    Me.lblPara1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblPara1.Location = New System.Drawing.Point(207, 76)
    Me.lblPara1.Name = "lblPara1"
    Me.lblPara1.Size = New System.Drawing.Size(343, 113)
    Me.lblPara1.TabIndex = 21
    Me.lblPara1.Text = resources.GetString("lblPara1.Text")
    '
    'cmdOK
    '
    Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdOK.Location = New System.Drawing.Point(381, 266)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(184, 28)
    Me.cmdOK.TabIndex = 0
    Me.cmdOK.TabStop = False
    Me.cmdOK.Text = "Continue Trial"
    Me.cmdOK.UseVisualStyleBackColor = True
    '
    'cmdRegsoft
    '
    Me.cmdRegsoft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
    Me.cmdRegsoft.Image = Global.My.Resources.Resources.credit32
    Me.cmdRegsoft.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.cmdRegsoft.Location = New System.Drawing.Point(11, 76)
    Me.cmdRegsoft.Name = "cmdRegsoft"
    Me.cmdRegsoft.Padding = New System.Windows.Forms.Padding(3, 3, 3, 10)
    Me.cmdRegsoft.Size = New System.Drawing.Size(180, 80)
    Me.cmdRegsoft.TabIndex = 31
    Me.cmdRegsoft.TabStop = False
    Me.cmdRegsoft.Text = "Buy Now "
    Me.cmdRegsoft.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.cmdRegsoft.UseVisualStyleBackColor = True
    '
    'cmdPaypal
    '
    Me.cmdPaypal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdPaypal.Image = Global.My.Resources.Resources.paypal32
    Me.cmdPaypal.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.cmdPaypal.Location = New System.Drawing.Point(12, 162)
    Me.cmdPaypal.Name = "cmdPaypal"
    Me.cmdPaypal.Padding = New System.Windows.Forms.Padding(3, 3, 3, 10)
    Me.cmdPaypal.Size = New System.Drawing.Size(180, 80)
    Me.cmdPaypal.TabIndex = 30
    Me.cmdPaypal.TabStop = False
    Me.cmdPaypal.Text = "Buy Now with PayPal"
    Me.cmdPaypal.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.cmdPaypal.UseVisualStyleBackColor = True
    '
    'LinkLabel1
    '
    Me.LinkLabel1.AutoSize = True
    Me.LinkLabel1.Location = New System.Drawing.Point(207, 210)
    Me.LinkLabel1.Name = "LinkLabel1"
    Me.LinkLabel1.Size = New System.Drawing.Size(126, 13)
    Me.LinkLabel1.TabIndex = 33
    Me.LinkLabel1.TabStop = True
    Me.LinkLabel1.Text = "More Product Information"
    '
    'ctlDialogHeader
    '
    Me.ctlDialogHeader.BackColor = System.Drawing.Color.White
    Me.ctlDialogHeader.Location = New System.Drawing.Point(0, 0)
    Me.ctlDialogHeader.Name = "ctlDialogHeader"
    Me.ctlDialogHeader.Size = New System.Drawing.Size(575, 60)
    Me.ctlDialogHeader.TabIndex = 32
    '
    'frmSharewarePrint
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(573, 302)
    Me.ControlBox = False
    Me.Controls.Add(Me.LinkLabel1)
    Me.Controls.Add(Me.ctlDialogHeader)
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.cmdRegsoft)
    Me.Controls.Add(Me.cmdPaypal)
    Me.Controls.Add(Me.lblPara1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Name = "frmSharewarePrint"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Printer’s Apprentice License Information"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblPara1 As System.Windows.Forms.Label
  Friend WithEvents cmdOK As System.Windows.Forms.Button
  Friend WithEvents cmdRegsoft As System.Windows.Forms.Button
  Friend WithEvents cmdPaypal As System.Windows.Forms.Button
  Friend WithEvents ctlDialogHeader As lorsarex.ctlDialogHeader
  Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
End Namespace
