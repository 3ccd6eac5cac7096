Namespace WelteRia
Partial Class ctlSizeText
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents tbFontSize As System.Windows.Forms.TrackBar
    Friend WithEvents lblFontSizeValue As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtSampleText As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.lblText = New System.Windows.Forms.Label
        Me.tbFontSize = New System.Windows.Forms.TrackBar
        Me.lblFontSizeValue = New System.Windows.Forms.Label
        Me.txtSampleText = New System.Windows.Forms.TextBox
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(0, 7)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(55, 13)
        Me.lblFontSize.TabIndex = 0
        Me.lblFontSize.Text = "Point size:"
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Location = New System.Drawing.Point(0, 36)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(65, 13)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Sample text:"
        '
        'tbFontSize
        '
        Me.tbFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFontSize.AutoSize = False
        Me.tbFontSize.Location = New System.Drawing.Point(75, 3)
        Me.tbFontSize.Maximum = 800
        Me.tbFontSize.Minimum = 8
        Me.tbFontSize.Name = "tbFontSize"
        Me.tbFontSize.Size = New System.Drawing.Size(365, 25)
        Me.tbFontSize.TabIndex = 2
        Me.tbFontSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbFontSize.Value = 8
        '
        'lblFontSizeValue
        '
        Me.lblFontSizeValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSizeValue.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontSizeValue.Location = New System.Drawing.Point(420, 7)
        Me.lblFontSizeValue.Name = "lblFontSizeValue"
        Me.lblFontSizeValue.Size = New System.Drawing.Size(32, 13)
        Me.lblFontSizeValue.TabIndex = 4
        Me.lblFontSizeValue.Text = "8"
        Me.lblFontSizeValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSampleText
        '
        Me.txtSampleText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSampleText.Location = New System.Drawing.Point(80, 34)
        Me.txtSampleText.Multiline = True
        Me.txtSampleText.Name = "txtSampleText"
        Me.txtSampleText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSampleText.Size = New System.Drawing.Size(372, 45)
        Me.txtSampleText.TabIndex = 5
        Me.txtSampleText.Text = "Lorum Ipsum"
        '
        'ctlSizeText
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.txtSampleText)
        Me.Controls.Add(Me.lblFontSizeValue)
        Me.Controls.Add(Me.tbFontSize)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblFontSize)
        Me.DoubleBuffered = True
        Me.Name = "ctlSizeText"
        Me.Size = New System.Drawing.Size(452, 86)
        CType(Me.tbFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
