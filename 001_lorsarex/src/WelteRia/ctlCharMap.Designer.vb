Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCharMap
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
        Me.pnlCharMap = New System.Windows.Forms.Panel
        Me.pnlChart = New System.Windows.Forms.Panel
        Me.pnlCharMap.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCharMap
        '
        Me.pnlCharMap.AutoScroll = True
        Me.pnlCharMap.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCharMap.Controls.Add(Me.pnlChart)
        Me.pnlCharMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCharMap.Location = New System.Drawing.Point(0, 0)
        Me.pnlCharMap.Name = "pnlCharMap"
        Me.pnlCharMap.Size = New System.Drawing.Size(278, 269)
        Me.pnlCharMap.TabIndex = 0
        '
        'pnlChart
        '
        Me.pnlChart.BackColor = System.Drawing.Color.White
        Me.pnlChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChart.Location = New System.Drawing.Point(0, 0)
        Me.pnlChart.Name = "pnlChart"
        Me.pnlChart.Size = New System.Drawing.Size(278, 269)
        Me.pnlChart.TabIndex = 0
        '
        'ctlCharMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.pnlCharMap)
        Me.Name = "ctlCharMap"
        Me.Size = New System.Drawing.Size(278, 269)
        Me.pnlCharMap.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCharMap As System.Windows.Forms.Panel
    Friend WithEvents pnlChart As System.Windows.Forms.Panel

End Class
End Namespace
