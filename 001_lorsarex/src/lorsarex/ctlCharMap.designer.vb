Namespace lorsarex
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
        Me.components = New System.ComponentModel.Container()
        Me.pnlCharMap = New System.Windows.Forms.Panel()
        Me.scrChar = New System.Windows.Forms.VScrollBar()
        Me.pnlChart = New lorsarex.ctlPanel()
        Me.oTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlCharMap.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCharMap
        '
        Me.pnlCharMap.AutoScroll = True
        Me.pnlCharMap.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCharMap.Controls.Add(Me.scrChar)
        Me.pnlCharMap.Controls.Add(Me.pnlChart)
        Me.pnlCharMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCharMap.Location = New System.Drawing.Point(0, 0)
        Me.pnlCharMap.Name = "pnlCharMap"
        Me.pnlCharMap.Size = New System.Drawing.Size(280, 271)
        Me.pnlCharMap.TabIndex = 0
        Me.pnlCharMap.TabStop = True
        '
        'scrChar
        '
        Me.scrChar.Dock = System.Windows.Forms.DockStyle.Right
        Me.scrChar.LargeChange = 1
        Me.scrChar.Location = New System.Drawing.Point(263, 0)
        Me.scrChar.Margin = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.scrChar.Name = "scrChar"
        Me.scrChar.Size = New System.Drawing.Size(17, 271)
        Me.scrChar.TabIndex = 1
        Me.scrChar.TabStop = True
        '
        'pnlChart
        '
        Me.pnlChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlChart.BackColor = System.Drawing.Color.White
        Me.pnlChart.Location = New System.Drawing.Point(0, 0)
        Me.pnlChart.Name = "pnlChart"
        Me.pnlChart.Size = New System.Drawing.Size(263, 271)
        Me.pnlChart.TabIndex = 0
        Me.pnlChart.TabStop = True
        '
        'ctlCharMap
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnlCharMap)
        Me.DoubleBuffered = True
        Me.Name = "ctlCharMap"
        Me.Size = New System.Drawing.Size(280, 271)
        Me.pnlCharMap.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCharMap As System.Windows.Forms.Panel
    Friend WithEvents pnlChart As lorsarex.ctlPanel
    Friend WithEvents oTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents scrChar As System.Windows.Forms.VScrollBar
End Class
End Namespace
