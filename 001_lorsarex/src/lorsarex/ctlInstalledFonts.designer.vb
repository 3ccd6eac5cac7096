Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlInstalledFonts
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.SplitContainer = New lorsarex.cSplitContainer()
        Me.ctlFLV = New lorsarex.ctlFontListview()
        Me.pcProperties = New lorsarex.PaneCaption()
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFontName = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFontVendor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectStyleRegular = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectStyleBold = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectStyleItalic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectStyleBoldItalic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFormatTrueType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFormatOpenType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFormatType1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamily = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamilyDecorative = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamilyMonospaced = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamilySansSerif = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamilySerif = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamilyScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFamilySymbol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUninstall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyToFontGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveToFontGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowInWindowsExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.pcTitleBar = New lorsarex.PaneCaption()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer.Location = New System.Drawing.Point(0, 18)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.ctlFLV)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.pcProperties)
        Me.SplitContainer.Panel2.Controls.Add(Me.PropertyGrid)
        Me.SplitContainer.Panel2.Padding = New System.Windows.Forms.Padding(0, 14, 0, 0)
        Me.SplitContainer.Size = New System.Drawing.Size(230, 324)
        Me.SplitContainer.SplitterDistance = 171
        Me.SplitContainer.SplitterWidth = 8
        Me.SplitContainer.TabIndex = 19
        '
        'ctlFLV
        '
        Me.ctlFLV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFLV.Location = New System.Drawing.Point(0, 0)
        Me.ctlFLV.Name = "ctlFLV"
        Me.ctlFLV.pAddMode = lorsarex.ctlFontListview.eAddMode.Batch
        Me.ctlFLV.pColFamilyVisible = True
        Me.ctlFLV.pColResourceVisible = True
        Me.ctlFLV.pColVendorVisible = True
        Me.ctlFLV.pFontListSelection = lorsarex.eFontListSelection.None
        Me.ctlFLV.pShowFullpath = True
        Me.ctlFLV.pUseCheckboxes = False
        Me.ctlFLV.Size = New System.Drawing.Size(230, 171)
        Me.ctlFLV.TabIndex = 0
        '
        'pcProperties
        '
        Me.pcProperties.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcProperties.AntiAlias = False
        Me.pcProperties.Location = New System.Drawing.Point(0, 0)
        Me.pcProperties.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.pcProperties.Name = "pcProperties"
        Me.pcProperties.ShowCloseLink = True
        Me.pcProperties.ShowHyperLink = False
        Me.pcProperties.Size = New System.Drawing.Size(230, 15)
        Me.pcProperties.TabIndex = 18
        Me.pcProperties.Text = "Font Properties"
        '
        'PropertyGrid
        '
        Me.PropertyGrid.CommandsDisabledLinkColor = System.Drawing.Color.Black
        Me.PropertyGrid.CommandsVisibleIfAvailable = False
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.HelpVisible = False
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 14)
        Me.PropertyGrid.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid.Size = New System.Drawing.Size(230, 131)
        Me.PropertyGrid.TabIndex = 4
        Me.PropertyGrid.ToolbarVisible = False
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripSeparator2, Me.mnuSelectAll, Me.mnuSelectFontName, Me.mnuSelectFontVendor, Me.mnuSelectStyle, Me.mnuSelectFormat, Me.mnuSelectFamily, Me.mnuSelectNone, Me.ToolStripSeparator3, Me.mnuSelectColumns, Me.ToolStripSeparator6, Me.mnuPrint, Me.mnuUninstall, Me.ToolStripSeparator1, Me.mnuCopy, Me.mnuMove, Me.ToolStripSeparator4, Me.mnuCopyToFontGroup, Me.mnuMoveToFontGroup, Me.ToolStripSeparator5, Me.mnuShowInWindowsExplorer, Me.mnuProperties})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(265, 414)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(264, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(261, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectFontName
        '
        Me.mnuSelectFontName.Name = "mnuSelectFontName"
        Me.mnuSelectFontName.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectFontName.Text = "Select FontName"
        '
        'mnuSelectFontVendor
        '
        Me.mnuSelectFontVendor.Name = "mnuSelectFontVendor"
        Me.mnuSelectFontVendor.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectFontVendor.Text = "Select FontVendor"
        '
        'mnuSelectStyle
        '
        Me.mnuSelectStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectStyleRegular, Me.mnuSelectStyleBold, Me.mnuSelectStyleItalic, Me.mnuSelectStyleBoldItalic})
        Me.mnuSelectStyle.Name = "mnuSelectStyle"
        Me.mnuSelectStyle.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectStyle.Text = "Select By Style"
        '
        'mnuSelectStyleRegular
        '
        Me.mnuSelectStyleRegular.Name = "mnuSelectStyleRegular"
        Me.mnuSelectStyleRegular.Size = New System.Drawing.Size(126, 22)
        Me.mnuSelectStyleRegular.Text = "Regular"
        '
        'mnuSelectStyleBold
        '
        Me.mnuSelectStyleBold.Name = "mnuSelectStyleBold"
        Me.mnuSelectStyleBold.Size = New System.Drawing.Size(126, 22)
        Me.mnuSelectStyleBold.Text = "Bold"
        '
        'mnuSelectStyleItalic
        '
        Me.mnuSelectStyleItalic.Name = "mnuSelectStyleItalic"
        Me.mnuSelectStyleItalic.Size = New System.Drawing.Size(126, 22)
        Me.mnuSelectStyleItalic.Text = "Italic"
        '
        'mnuSelectStyleBoldItalic
        '
        Me.mnuSelectStyleBoldItalic.Name = "mnuSelectStyleBoldItalic"
        Me.mnuSelectStyleBoldItalic.Size = New System.Drawing.Size(126, 22)
        Me.mnuSelectStyleBoldItalic.Text = "Bold Italic"
        '
        'mnuSelectFormat
        '
        Me.mnuSelectFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectFormatTrueType, Me.mnuSelectFormatOpenType, Me.mnuSelectFormatType1})
        Me.mnuSelectFormat.Name = "mnuSelectFormat"
        Me.mnuSelectFormat.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectFormat.Text = "Select By Format"
        '
        'mnuSelectFormatTrueType
        '
        Me.mnuSelectFormatTrueType.Name = "mnuSelectFormatTrueType"
        Me.mnuSelectFormatTrueType.Size = New System.Drawing.Size(128, 22)
        Me.mnuSelectFormatTrueType.Text = "TrueType"
        '
        'mnuSelectFormatOpenType
        '
        Me.mnuSelectFormatOpenType.Name = "mnuSelectFormatOpenType"
        Me.mnuSelectFormatOpenType.Size = New System.Drawing.Size(128, 22)
        Me.mnuSelectFormatOpenType.Text = "OpenType"
        '
        'mnuSelectFormatType1
        '
        Me.mnuSelectFormatType1.Name = "mnuSelectFormatType1"
        Me.mnuSelectFormatType1.Size = New System.Drawing.Size(128, 22)
        Me.mnuSelectFormatType1.Text = "Type 1"
        '
        'mnuSelectFamily
        '
        Me.mnuSelectFamily.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectFamilyDecorative, Me.mnuSelectFamilyMonospaced, Me.mnuSelectFamilySansSerif, Me.mnuSelectFamilySerif, Me.mnuSelectFamilyScript, Me.mnuSelectFamilySymbol})
        Me.mnuSelectFamily.Name = "mnuSelectFamily"
        Me.mnuSelectFamily.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectFamily.Text = "Select by Family"
        '
        'mnuSelectFamilyDecorative
        '
        Me.mnuSelectFamilyDecorative.Name = "mnuSelectFamilyDecorative"
        Me.mnuSelectFamilyDecorative.Size = New System.Drawing.Size(143, 22)
        Me.mnuSelectFamilyDecorative.Text = "Decorative"
        '
        'mnuSelectFamilyMonospaced
        '
        Me.mnuSelectFamilyMonospaced.Name = "mnuSelectFamilyMonospaced"
        Me.mnuSelectFamilyMonospaced.Size = New System.Drawing.Size(143, 22)
        Me.mnuSelectFamilyMonospaced.Text = "Monospaced"
        '
        'mnuSelectFamilySansSerif
        '
        Me.mnuSelectFamilySansSerif.Name = "mnuSelectFamilySansSerif"
        Me.mnuSelectFamilySansSerif.Size = New System.Drawing.Size(143, 22)
        Me.mnuSelectFamilySansSerif.Text = "Sans Serif"
        '
        'mnuSelectFamilySerif
        '
        Me.mnuSelectFamilySerif.Name = "mnuSelectFamilySerif"
        Me.mnuSelectFamilySerif.Size = New System.Drawing.Size(143, 22)
        Me.mnuSelectFamilySerif.Text = "Serif"
        '
        'mnuSelectFamilyScript
        '
        Me.mnuSelectFamilyScript.Name = "mnuSelectFamilyScript"
        Me.mnuSelectFamilyScript.Size = New System.Drawing.Size(143, 22)
        Me.mnuSelectFamilyScript.Text = "Script"
        '
        'mnuSelectFamilySymbol
        '
        Me.mnuSelectFamilySymbol.Name = "mnuSelectFamilySymbol"
        Me.mnuSelectFamilySymbol.Size = New System.Drawing.Size(143, 22)
        Me.mnuSelectFamilySymbol.Text = "Symbol"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuSelectNone.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectNone.Text = "Deselect All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(261, 6)
        '
        'mnuSelectColumns
        '
        Me.mnuSelectColumns.Name = "mnuSelectColumns"
        Me.mnuSelectColumns.Size = New System.Drawing.Size(264, 22)
        Me.mnuSelectColumns.Text = "Select Columns..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(261, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(264, 22)
        Me.mnuPrint.Text = "Print..."
        '
        'mnuUninstall
        '
        Me.mnuUninstall.Name = "mnuUninstall"
        Me.mnuUninstall.Size = New System.Drawing.Size(264, 22)
        Me.mnuUninstall.Text = "Uninstall Fonts..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(261, 6)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(264, 22)
        Me.mnuCopy.Text = "Copy to Folder..."
        '
        'mnuMove
        '
        Me.mnuMove.Name = "mnuMove"
        Me.mnuMove.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuMove.Size = New System.Drawing.Size(264, 22)
        Me.mnuMove.Text = "Move to Folder..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(261, 6)
        '
        'mnuCopyToFontGroup
        '
        Me.mnuCopyToFontGroup.Name = "mnuCopyToFontGroup"
        Me.mnuCopyToFontGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuCopyToFontGroup.Size = New System.Drawing.Size(264, 22)
        Me.mnuCopyToFontGroup.Text = "Copy to Font Group..."
        '
        'mnuMoveToFontGroup
        '
        Me.mnuMoveToFontGroup.Name = "mnuMoveToFontGroup"
        Me.mnuMoveToFontGroup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuMoveToFontGroup.Size = New System.Drawing.Size(264, 22)
        Me.mnuMoveToFontGroup.Text = "Move to Font Group..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(261, 6)
        '
        'mnuShowInWindowsExplorer
        '
        Me.mnuShowInWindowsExplorer.Name = "mnuShowInWindowsExplorer"
        Me.mnuShowInWindowsExplorer.Size = New System.Drawing.Size(264, 22)
        Me.mnuShowInWindowsExplorer.Text = "Show in Windows Explorer"
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(264, 22)
        Me.mnuProperties.Text = "Properties"
        '
        'pcTitleBar
        '
        Me.pcTitleBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcTitleBar.AntiAlias = False
        Me.pcTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcTitleBar.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.pcTitleBar.Name = "pcTitleBar"
        Me.pcTitleBar.ShowCloseLink = False
        Me.pcTitleBar.ShowHyperLink = False
        Me.pcTitleBar.Size = New System.Drawing.Size(230, 15)
        Me.pcTitleBar.TabIndex = 17
        Me.pcTitleBar.Text = "Installed Fonts"
        '
        'ctlInstalledFonts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.pcTitleBar)
        Me.Name = "ctlInstalledFonts"
        Me.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.Size = New System.Drawing.Size(230, 342)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcTitleBar As PaneCaption
    Friend WithEvents SplitContainer As cSplitContainer
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents pcProperties As PaneCaption
    Friend WithEvents mnuContext As ContextMenuStrip
    Friend WithEvents mnuPrint As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuProperties As ToolStripMenuItem
    Friend WithEvents mnuUninstall As ToolStripMenuItem
    Friend WithEvents mnuSelectAll As ToolStripMenuItem
    Friend WithEvents mnuSelectNone As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuSelectFontName As ToolStripMenuItem
    Friend WithEvents mnuSelectStyle As ToolStripMenuItem
    Friend WithEvents mnuSelectStyleRegular As ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBold As ToolStripMenuItem
    Friend WithEvents mnuSelectStyleItalic As ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBoldItalic As ToolStripMenuItem
    Friend WithEvents mnuSelectFormat As ToolStripMenuItem
    Friend WithEvents mnuSelectFormatTrueType As ToolStripMenuItem
    Friend WithEvents mnuSelectFormatOpenType As ToolStripMenuItem
    Friend WithEvents mnuSelectFormatType1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuRefresh As ToolStripMenuItem
    Friend WithEvents mnuShowInWindowsExplorer As ToolStripMenuItem
    Friend WithEvents mnuCopy As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuCopyToFontGroup As ToolStripMenuItem
    Friend WithEvents mnuMoveToFontGroup As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents mnuMove As ToolStripMenuItem
    Friend WithEvents mnuSelectFamily As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySerif As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As ToolStripMenuItem
    Friend WithEvents mnuSelectFontVendor As ToolStripMenuItem
    Public WithEvents ctlFLV As lorsarex.ctlFontListview
    Friend WithEvents mnuSelectColumns As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
End Class
End Namespace
