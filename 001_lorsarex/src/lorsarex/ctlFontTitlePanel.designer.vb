Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFontTitlePanel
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
        Me.imgIcon = New System.Windows.Forms.PictureBox()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.lblPath = New System.Windows.Forms.LinkLabel()
        Me.ctlTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lnkStatus = New System.Windows.Forms.LinkLabel()
        Me.imgInstalled = New System.Windows.Forms.PictureBox()
        Me.imgSystem = New System.Windows.Forms.PictureBox()
        Me.lblSystem = New System.Windows.Forms.Label()
        Me.lnkAction = New System.Windows.Forms.LinkLabel()
        CType(Me.imgIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgInstalled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgIcon
        '
        Me.imgIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgIcon.Location = New System.Drawing.Point(-1, 0)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(48, 48)
        Me.imgIcon.TabIndex = 0
        Me.imgIcon.TabStop = False
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFontName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFontName.Location = New System.Drawing.Point(52, 2)
        Me.lblFontName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblFontName.MaximumSize = New System.Drawing.Size(999999, 22)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(112, 22)
        Me.lblFontName.TabIndex = 1
        Me.lblFontName.Text = "lblFontName"
        '
        'lblPath
        '
        Me.lblPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPath.AutoSize = True
        Me.lblPath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPath.Location = New System.Drawing.Point(551, 26)
        Me.lblPath.MinimumSize = New System.Drawing.Size(0, 15)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(39, 15)
        Me.lblPath.TabIndex = 2
        Me.lblPath.TabStop = True
        Me.lblPath.Text = "lblPath"
        Me.lblPath.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lnkStatus
        '
        Me.lnkStatus.AutoSize = True
        Me.lnkStatus.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkStatus.Location = New System.Drawing.Point(70, 27)
        Me.lnkStatus.Name = "lnkStatus"
        Me.lnkStatus.Size = New System.Drawing.Size(102, 13)
        Me.lnkStatus.TabIndex = 4
        Me.lnkStatus.Text = "This font is installed."
        '
        'imgInstalled
        '
        Me.imgInstalled.Image = My.Resources.Resources.windows16
        Me.imgInstalled.Location = New System.Drawing.Point(52, 26)
        Me.imgInstalled.Name = "imgInstalled"
        Me.imgInstalled.Size = New System.Drawing.Size(16, 16)
        Me.imgInstalled.TabIndex = 5
        Me.imgInstalled.TabStop = False
        '
        'imgSystem
        '
        Me.imgSystem.Image = My.Resources.Resources.gear16_10
        Me.imgSystem.Location = New System.Drawing.Point(178, 26)
        Me.imgSystem.Name = "imgSystem"
        Me.imgSystem.Size = New System.Drawing.Size(16, 16)
        Me.imgSystem.TabIndex = 6
        Me.imgSystem.TabStop = False
        '
        'lblSystem
        '
        Me.lblSystem.AutoSize = True
        Me.lblSystem.Location = New System.Drawing.Point(199, 27)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(105, 13)
        Me.lblSystem.TabIndex = 7
        Me.lblSystem.Text = "This is a system font."
        '
        'lnkAction
        '
        Me.lnkAction.AutoSize = True
        Me.lnkAction.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkAction.Location = New System.Drawing.Point(319, 27)
        Me.lnkAction.MinimumSize = New System.Drawing.Size(0, 15)
        Me.lnkAction.Name = "lnkAction"
        Me.lnkAction.Size = New System.Drawing.Size(51, 15)
        Me.lnkAction.TabIndex = 8
        Me.lnkAction.TabStop = True
        Me.lnkAction.Text = "lnkAction"
        Me.lnkAction.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ctlFontTitlePanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Controls.Add(Me.lnkAction)
        Me.Controls.Add(Me.lblSystem)
        Me.Controls.Add(Me.imgSystem)
        Me.Controls.Add(Me.imgInstalled)
        Me.Controls.Add(Me.lnkStatus)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.lblFontName)
        Me.Controls.Add(Me.imgIcon)
        Me.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.MaximumSize = New System.Drawing.Size(999999, 54)
        Me.MinimumSize = New System.Drawing.Size(2, 54)
        Me.Name = "ctlFontTitlePanel"
        Me.Size = New System.Drawing.Size(595, 52)
        CType(Me.imgIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgInstalled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.LinkLabel
    Friend WithEvents ctlTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents lnkStatus As System.Windows.Forms.LinkLabel
    Friend WithEvents imgInstalled As System.Windows.Forms.PictureBox
    Friend WithEvents imgSystem As System.Windows.Forms.PictureBox
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents lnkAction As System.Windows.Forms.LinkLabel

End Class
End Namespace
