Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptionsTabSampleParagraphs
    Inherits ctlOptionsTabBase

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtParagraph2 = New System.Windows.Forms.TextBox()
        Me.lblParagraph1 = New System.Windows.Forms.Label()
        Me.txtParagraph1 = New System.Windows.Forms.TextBox()
        Me.lblParagraph2 = New System.Windows.Forms.Label()
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(442, 52)
        '
        'lblText
        '
        Me.lblText.Size = New System.Drawing.Size(434, 44)
        Me.lblText.Text = "Some printed catalogs and sample sheets display text in a paragraph format. You c" & _
            "an customize what is printed by entering your own text below."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtParagraph2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblParagraph1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtParagraph1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblParagraph2, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 61)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(442, 397)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'txtParagraph2
        '
        Me.txtParagraph2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParagraph2.Location = New System.Drawing.Point(3, 219)
        Me.txtParagraph2.Multiline = True
        Me.txtParagraph2.Name = "txtParagraph2"
        Me.txtParagraph2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtParagraph2.Size = New System.Drawing.Size(436, 175)
        Me.txtParagraph2.TabIndex = 3
        '
        'lblParagraph1
        '
        Me.lblParagraph1.AutoSize = True
        Me.lblParagraph1.Location = New System.Drawing.Point(0, 5)
        Me.lblParagraph1.Margin = New System.Windows.Forms.Padding(0, 5, 3, 0)
        Me.lblParagraph1.Name = "lblParagraph1"
        Me.lblParagraph1.Size = New System.Drawing.Size(65, 13)
        Me.lblParagraph1.TabIndex = 0
        Me.lblParagraph1.Text = "Paragraph &1"
        '
        'txtParagraph1
        '
        Me.txtParagraph1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParagraph1.Location = New System.Drawing.Point(3, 21)
        Me.txtParagraph1.Multiline = True
        Me.txtParagraph1.Name = "txtParagraph1"
        Me.txtParagraph1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtParagraph1.Size = New System.Drawing.Size(436, 174)
        Me.txtParagraph1.TabIndex = 1
        '
        'lblParagraph2
        '
        Me.lblParagraph2.AutoSize = True
        Me.lblParagraph2.Location = New System.Drawing.Point(0, 203)
        Me.lblParagraph2.Margin = New System.Windows.Forms.Padding(0, 5, 3, 0)
        Me.lblParagraph2.Name = "lblParagraph2"
        Me.lblParagraph2.Size = New System.Drawing.Size(65, 13)
        Me.lblParagraph2.TabIndex = 2
        Me.lblParagraph2.Text = "Paragraph &2"
        '
        'ctlOptionsTabSampleParagraphs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctlOptionsTabSampleParagraphs"
        Me.Size = New System.Drawing.Size(448, 460)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.AlphaGradientPanel1, 0)
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblParagraph2 As System.Windows.Forms.Label
    Friend WithEvents txtParagraph2 As System.Windows.Forms.TextBox
    Friend WithEvents lblParagraph1 As System.Windows.Forms.Label
    Friend WithEvents txtParagraph1 As System.Windows.Forms.TextBox

End Class
End Namespace
