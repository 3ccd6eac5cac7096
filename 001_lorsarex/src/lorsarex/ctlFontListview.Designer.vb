Imports BrightIdeasSoftware
Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFontListview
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
        Me.lv = New BrightIdeasSoftware.ObjectListView()
        Me.colName = New BrightIdeasSoftware.OLVColumn()
        Me.colInstalled = New BrightIdeasSoftware.OLVColumn()
        Me.colSystem = New BrightIdeasSoftware.OLVColumn()
        Me.colFamily = New BrightIdeasSoftware.OLVColumn()
        Me.colFontFile = New BrightIdeasSoftware.OLVColumn()
        Me.colFontFileSize = New BrightIdeasSoftware.OLVColumn()
        Me.colResourceFile = New BrightIdeasSoftware.OLVColumn()
        Me.colResourceFileSize = New BrightIdeasSoftware.OLVColumn()
        Me.colVendor = New BrightIdeasSoftware.OLVColumn()
        Me.colAuthor = New BrightIdeasSoftware.OLVColumn()
        Me.colVersion = New BrightIdeasSoftware.OLVColumn()
        Me.colWeight = New BrightIdeasSoftware.OLVColumn()
        Me.colRegular = New BrightIdeasSoftware.OLVColumn()
        Me.colBold = New BrightIdeasSoftware.OLVColumn()
        Me.colItalic = New BrightIdeasSoftware.OLVColumn()
        Me.colStrike = New BrightIdeasSoftware.OLVColumn()
        Me.colUnderline = New BrightIdeasSoftware.OLVColumn()
        Me.colEmbedding = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseFamily = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseSerif = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseWeight = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseProportion = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseContrast = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseStroke = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseArmStyle = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseLetterForm = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseMidline = New BrightIdeasSoftware.OLVColumn()
        Me.colPanoseXHeight = New BrightIdeasSoftware.OLVColumn()
        Me.colHidden = New BrightIdeasSoftware.OLVColumn()
        CType(Me.lv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lv
        '
        Me.lv.AllColumns.Add(Me.colName)
        Me.lv.AllColumns.Add(Me.colInstalled)
        Me.lv.AllColumns.Add(Me.colSystem)
        Me.lv.AllColumns.Add(Me.colHidden)
        Me.lv.AllColumns.Add(Me.colFamily)
        Me.lv.AllColumns.Add(Me.colFontFile)
        Me.lv.AllColumns.Add(Me.colFontFileSize)
        Me.lv.AllColumns.Add(Me.colResourceFile)
        Me.lv.AllColumns.Add(Me.colResourceFileSize)
        Me.lv.AllColumns.Add(Me.colVendor)
        Me.lv.AllColumns.Add(Me.colAuthor)
        Me.lv.AllColumns.Add(Me.colVersion)
        Me.lv.AllColumns.Add(Me.colWeight)
        Me.lv.AllColumns.Add(Me.colRegular)
        Me.lv.AllColumns.Add(Me.colBold)
        Me.lv.AllColumns.Add(Me.colItalic)
        Me.lv.AllColumns.Add(Me.colStrike)
        Me.lv.AllColumns.Add(Me.colUnderline)
        Me.lv.AllColumns.Add(Me.colEmbedding)
        Me.lv.AllColumns.Add(Me.colPanoseFamily)
        Me.lv.AllColumns.Add(Me.colPanoseSerif)
        Me.lv.AllColumns.Add(Me.colPanoseWeight)
        Me.lv.AllColumns.Add(Me.colPanoseProportion)
        Me.lv.AllColumns.Add(Me.colPanoseContrast)
        Me.lv.AllColumns.Add(Me.colPanoseStroke)
        Me.lv.AllColumns.Add(Me.colPanoseArmStyle)
        Me.lv.AllColumns.Add(Me.colPanoseLetterForm)
        Me.lv.AllColumns.Add(Me.colPanoseMidline)
        Me.lv.AllColumns.Add(Me.colPanoseXHeight)
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colInstalled, Me.colSystem, Me.colHidden, Me.colFamily, Me.colFontFile, Me.colFontFileSize, Me.colResourceFile, Me.colResourceFileSize, Me.colVendor, Me.colAuthor, Me.colVersion, Me.colWeight, Me.colRegular, Me.colBold, Me.colItalic, Me.colStrike, Me.colUnderline, Me.colEmbedding, Me.colPanoseFamily, Me.colPanoseSerif, Me.colPanoseWeight, Me.colPanoseProportion, Me.colPanoseContrast, Me.colPanoseStroke, Me.colPanoseArmStyle, Me.colPanoseLetterForm, Me.colPanoseMidline, Me.colPanoseXHeight})
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.Location = New System.Drawing.Point(0, 0)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(762, 198)
        Me.lv.TabIndex = 0
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.CellPadding = Nothing
        Me.colName.Text = "Name"
        '
        'colInstalled
        '
        Me.colInstalled.CellPadding = Nothing
        Me.colInstalled.ShowTextInHeader = False
        Me.colInstalled.Text = "I"
        '
        'colSystem
        '
        Me.colSystem.CellPadding = Nothing
        Me.colSystem.Text = "S"
        '
        'colFamily
        '
        Me.colFamily.CellPadding = Nothing
        Me.colFamily.Text = "Family"
        '
        'colFontFile
        '
        Me.colFontFile.CellPadding = Nothing
        Me.colFontFile.Text = "Font File"
        '
        'colFontFileSize
        '
        Me.colFontFileSize.CellPadding = Nothing
        Me.colFontFileSize.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colFontFileSize.Text = "Size"
        Me.colFontFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colResourceFile
        '
        Me.colResourceFile.CellPadding = Nothing
        Me.colResourceFile.Text = "Resource File"
        '
        'colResourceFileSize
        '
        Me.colResourceFileSize.CellPadding = Nothing
        Me.colResourceFileSize.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colResourceFileSize.Text = "Size"
        Me.colResourceFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colVendor
        '
        Me.colVendor.CellPadding = Nothing
        Me.colVendor.Text = "Vendor"
        '
        'colAuthor
        '
        Me.colAuthor.CellPadding = Nothing
        Me.colAuthor.Text = "Author"
        '
        'colVersion
        '
        Me.colVersion.CellPadding = Nothing
        Me.colVersion.Text = "Version"
        '
        'colWeight
        '
        Me.colWeight.CellPadding = Nothing
        Me.colWeight.Text = "Weight"
        '
        'colRegular
        '
        Me.colRegular.CellPadding = Nothing
        Me.colRegular.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colRegular.MaximumWidth = 25
        Me.colRegular.MinimumWidth = 25
        Me.colRegular.Text = "R"
        Me.colRegular.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colRegular.ToolTipText = "Regular"
        Me.colRegular.Width = 25
        '
        'colBold
        '
        Me.colBold.CellPadding = Nothing
        Me.colBold.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colBold.MaximumWidth = 25
        Me.colBold.MinimumWidth = 25
        Me.colBold.Text = "B"
        Me.colBold.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colBold.ToolTipText = "Bold"
        Me.colBold.Width = 25
        '
        'colItalic
        '
        Me.colItalic.CellPadding = Nothing
        Me.colItalic.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colItalic.MaximumWidth = 25
        Me.colItalic.MinimumWidth = 25
        Me.colItalic.Text = "I"
        Me.colItalic.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colItalic.ToolTipText = "Italic"
        Me.colItalic.Width = 25
        '
        'colStrike
        '
        Me.colStrike.CellPadding = Nothing
        Me.colStrike.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colStrike.MaximumWidth = 25
        Me.colStrike.MinimumWidth = 25
        Me.colStrike.Text = "S"
        Me.colStrike.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colStrike.ToolTipText = "Strike-through"
        Me.colStrike.Width = 25
        '
        'colUnderline
        '
        Me.colUnderline.CellPadding = Nothing
        Me.colUnderline.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colUnderline.MaximumWidth = 25
        Me.colUnderline.MinimumWidth = 25
        Me.colUnderline.Text = "U"
        Me.colUnderline.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colUnderline.ToolTipText = "Underline"
        Me.colUnderline.Width = 25
        '
        'colEmbedding
        '
        Me.colEmbedding.CellPadding = Nothing
        Me.colEmbedding.Text = "Embedding"
        '
        'colPanoseFamily
        '
        Me.colPanoseFamily.CellPadding = Nothing
        Me.colPanoseFamily.Text = "Panose Family"
        '
        'colPanoseSerif
        '
        Me.colPanoseSerif.CellPadding = Nothing
        Me.colPanoseSerif.Text = "Serif"
        Me.colPanoseSerif.ToolTipText = "Panose Serif "
        '
        'colPanoseWeight
        '
        Me.colPanoseWeight.CellPadding = Nothing
        Me.colPanoseWeight.Text = "Weight"
        Me.colPanoseWeight.ToolTipText = "Panose weight"
        '
        'colPanoseProportion
        '
        Me.colPanoseProportion.CellPadding = Nothing
        Me.colPanoseProportion.Text = "Proportion"
        '
        'colPanoseContrast
        '
        Me.colPanoseContrast.CellPadding = Nothing
        Me.colPanoseContrast.Text = "Contrast"
        '
        'colPanoseStroke
        '
        Me.colPanoseStroke.CellPadding = Nothing
        Me.colPanoseStroke.Text = "Stroke"
        '
        'colPanoseArmStyle
        '
        Me.colPanoseArmStyle.CellPadding = Nothing
        Me.colPanoseArmStyle.Text = "Arm Style"
        '
        'colPanoseLetterForm
        '
        Me.colPanoseLetterForm.CellPadding = Nothing
        Me.colPanoseLetterForm.Text = "Letter Form"
        '
        'colPanoseMidline
        '
        Me.colPanoseMidline.CellPadding = Nothing
        Me.colPanoseMidline.Text = "Midline"
        '
        'colPanoseXHeight
        '
        Me.colPanoseXHeight.CellPadding = Nothing
        Me.colPanoseXHeight.Text = "X Height"
        '
        'colHidden
        '
        Me.colHidden.CellPadding = Nothing
        Me.colHidden.Text = "H"
        '
        'ctlFontListview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lv)
        Me.Name = "ctlFontListview"
        Me.Size = New System.Drawing.Size(762, 198)
        CType(Me.lv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lv As BrightIdeasSoftware.ObjectListView
    Friend WithEvents colName As OLVColumn
    Friend WithEvents colInstalled As OLVColumn
    Friend WithEvents colFamily As OLVColumn
    Friend WithEvents colFontFile As OLVColumn
    Friend WithEvents colFontFileSize As OLVColumn
    Friend WithEvents colResourceFile As OLVColumn
    Friend WithEvents colResourceFileSize As OLVColumn
    Friend WithEvents colVendor As OLVColumn
    Friend WithEvents colVersion As OLVColumn
    Friend WithEvents colWeight As OLVColumn
    Friend WithEvents colBold As OLVColumn
    Friend WithEvents colItalic As OLVColumn
    Friend WithEvents colStrike As OLVColumn
    Friend WithEvents colUnderline As OLVColumn
    Friend WithEvents colRegular As OLVColumn
    Friend WithEvents colEmbedding As OLVColumn
    Friend WithEvents colPanoseFamily As OLVColumn
    Friend WithEvents colPanoseSerif As OLVColumn
    Friend WithEvents colPanoseWeight As OLVColumn
    Friend WithEvents colPanoseProportion As OLVColumn
    Friend WithEvents colPanoseContrast As OLVColumn
    Friend WithEvents colPanoseStroke As OLVColumn
    Friend WithEvents colPanoseArmStyle As OLVColumn
    Friend WithEvents colPanoseLetterForm As OLVColumn
    Friend WithEvents colPanoseMidline As OLVColumn
    Friend WithEvents colPanoseXHeight As OLVColumn
    Friend WithEvents colAuthor As OLVColumn
    Friend WithEvents colSystem As OLVColumn
    Friend WithEvents colHidden As OLVColumn
End Class
End Namespace
