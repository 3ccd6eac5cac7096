Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFontSearch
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
        Me.spcMain = New lorsarex.cSplitContainer()
        Me.ctlSearchUI = New lorsarex.fontindex.ctlFontSearchUI()
        Me.spcBottom = New lorsarex.cSplitContainer()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.ctlFLV = New lorsarex.ctlFontListview()
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.pcProperties = New lorsarex.PaneCaption()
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
        Me.mnuInstall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUninstall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyToFontGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveToFontGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowInWindowsExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.pcTitleBar = New lorsarex.PaneCaption()
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        CType(Me.spcBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcBottom.Panel1.SuspendLayout()
        Me.spcBottom.Panel2.SuspendLayout()
        Me.spcBottom.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'spcMain
        '
        Me.spcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcMain.Location = New System.Drawing.Point(0, 18)
        Me.spcMain.Name = "spcMain"
        Me.spcMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcMain.Panel1
        '
        Me.spcMain.Panel1.Controls.Add(Me.ctlSearchUI)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Me.spcBottom)
        Me.spcMain.Size = New System.Drawing.Size(382, 447)
        Me.spcMain.SplitterDistance = 178
        Me.spcMain.SplitterWidth = 8
        Me.spcMain.TabIndex = 18
        '
        'ctlSearchUI
        '
        Me.ctlSearchUI.AutoScroll = True
        Me.ctlSearchUI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlSearchUI.Location = New System.Drawing.Point(0, 0)
        Me.ctlSearchUI.Name = "ctlSearchUI"
        Me.ctlSearchUI.pMaxSearch = 4
        Me.ctlSearchUI.Size = New System.Drawing.Size(382, 178)
        Me.ctlSearchUI.TabIndex = 0
        '
        'spcBottom
        '
        Me.spcBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcBottom.Location = New System.Drawing.Point(0, 0)
        Me.spcBottom.Name = "spcBottom"
        Me.spcBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcBottom.Panel1
        '
        Me.spcBottom.Panel1.Controls.Add(Me.lblResults)
        Me.spcBottom.Panel1.Controls.Add(Me.ctlFLV)
        Me.spcBottom.Panel1.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
        '
        'spcBottom.Panel2
        '
        Me.spcBottom.Panel2.Controls.Add(Me.PropertyGrid)
        Me.spcBottom.Panel2.Controls.Add(Me.pcProperties)
        Me.spcBottom.Size = New System.Drawing.Size(382, 261)
        Me.spcBottom.SplitterDistance = 99
        Me.spcBottom.SplitterWidth = 8
        Me.spcBottom.TabIndex = 0
        '
        'lblResults
        '
        Me.lblResults.AutoSize = True
        Me.lblResults.Location = New System.Drawing.Point(0, 0)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(79, 13)
        Me.lblResults.TabIndex = 2
        Me.lblResults.Text = "Search Results"
        '
        'ctlFLV
        '
        Me.ctlFLV.Location = New System.Drawing.Point(0, 26)
        Me.ctlFLV.Margin = New System.Windows.Forms.Padding(4)
        Me.ctlFLV.Name = "ctlFLV"
        Me.ctlFLV.pAddMode = lorsarex.ctlFontListview.eAddMode.Batch
        Me.ctlFLV.pColFamilyVisible = True
        Me.ctlFLV.pColResourceVisible = True
        Me.ctlFLV.pColVendorVisible = True
        Me.ctlFLV.pFontListSelection = lorsarex.eFontListSelection.FontSearch
        Me.ctlFLV.pShowFullpath = True
        Me.ctlFLV.pUseCheckboxes = False
        Me.ctlFLV.Size = New System.Drawing.Size(347, 61)
        Me.ctlFLV.TabIndex = 1
        '
        'PropertyGrid
        '
        Me.PropertyGrid.CommandsDisabledLinkColor = System.Drawing.SystemColors.ControlText
        Me.PropertyGrid.CommandsVisibleIfAvailable = False
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.HelpVisible = False
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 15)
        Me.PropertyGrid.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid.Size = New System.Drawing.Size(382, 139)
        Me.PropertyGrid.TabIndex = 22
        Me.PropertyGrid.ToolbarVisible = False
        Me.PropertyGrid.ViewForeColor = System.Drawing.SystemColors.ControlText
        '
        'pcProperties
        '
        Me.pcProperties.AntiAlias = False
        Me.pcProperties.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcProperties.Location = New System.Drawing.Point(0, 0)
        Me.pcProperties.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.pcProperties.Name = "pcProperties"
        Me.pcProperties.ShowCloseLink = True
        Me.pcProperties.ShowHyperLink = False
        Me.pcProperties.Size = New System.Drawing.Size(382, 15)
        Me.pcProperties.TabIndex = 21
        Me.pcProperties.Text = "Font Properties"
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripSeparator2, Me.mnuSelectAll, Me.mnuSelectFontName, Me.mnuSelectFontVendor, Me.mnuSelectStyle, Me.mnuSelectFormat, Me.mnuSelectFamily, Me.mnuSelectNone, Me.ToolStripSeparator3, Me.mnuSelectColumns, Me.ToolStripSeparator6, Me.mnuPrint, Me.mnuInstall, Me.mnuUninstall, Me.ToolStripSeparator7, Me.mnuCopy, Me.mnuMove, Me.mnuDelete, Me.mnuRename, Me.ToolStripSeparator1, Me.mnuCopyToFontGroup, Me.mnuMoveToFontGroup, Me.ToolStripSeparator5, Me.mnuShowInWindowsExplorer, Me.mnuProperties})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(267, 480)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(266, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(263, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(266, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectFontName
        '
        Me.mnuSelectFontName.Name = "mnuSelectFontName"
        Me.mnuSelectFontName.Size = New System.Drawing.Size(266, 22)
        Me.mnuSelectFontName.Text = "Select FontName"
        '
        'mnuSelectFontVendor
        '
        Me.mnuSelectFontVendor.Name = "mnuSelectFontVendor"
        Me.mnuSelectFontVendor.Size = New System.Drawing.Size(266, 22)
        Me.mnuSelectFontVendor.Text = "Select FontVendor"
        '
        'mnuSelectStyle
        '
        Me.mnuSelectStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectStyleRegular, Me.mnuSelectStyleBold, Me.mnuSelectStyleItalic, Me.mnuSelectStyleBoldItalic})
        Me.mnuSelectStyle.Name = "mnuSelectStyle"
        Me.mnuSelectStyle.Size = New System.Drawing.Size(266, 22)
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
        Me.mnuSelectFormat.Size = New System.Drawing.Size(266, 22)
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
        Me.mnuSelectFamily.Size = New System.Drawing.Size(266, 22)
        Me.mnuSelectFamily.Text = "Select By Family"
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
        Me.mnuSelectNone.Size = New System.Drawing.Size(266, 22)
        Me.mnuSelectNone.Text = "Deslect All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(263, 6)
        '
        'mnuSelectColumns
        '
        Me.mnuSelectColumns.Name = "mnuSelectColumns"
        Me.mnuSelectColumns.Size = New System.Drawing.Size(266, 22)
        Me.mnuSelectColumns.Text = "Select Columns..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(263, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(266, 22)
        Me.mnuPrint.Text = "Print..."
        '
        'mnuInstall
        '
        Me.mnuInstall.Name = "mnuInstall"
        Me.mnuInstall.Size = New System.Drawing.Size(266, 22)
        Me.mnuInstall.Text = "Install Fonts..."
        '
        'mnuUninstall
        '
        Me.mnuUninstall.Name = "mnuUninstall"
        Me.mnuUninstall.Size = New System.Drawing.Size(266, 22)
        Me.mnuUninstall.Text = "Uninstall Fonts..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(263, 6)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(266, 22)
        Me.mnuCopy.Text = "Copy to Folder..."
        '
        'mnuMove
        '
        Me.mnuMove.Name = "mnuMove"
        Me.mnuMove.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuMove.Size = New System.Drawing.Size(266, 22)
        Me.mnuMove.Text = "Move to Folder..."
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(266, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'mnuRename
        '
        Me.mnuRename.Name = "mnuRename"
        Me.mnuRename.Size = New System.Drawing.Size(266, 22)
        Me.mnuRename.Text = "Rename Font File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(263, 6)
        '
        'mnuCopyToFontGroup
        '
        Me.mnuCopyToFontGroup.Name = "mnuCopyToFontGroup"
        Me.mnuCopyToFontGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuCopyToFontGroup.Size = New System.Drawing.Size(266, 22)
        Me.mnuCopyToFontGroup.Text = "Copy to Font Group..."
        '
        'mnuMoveToFontGroup
        '
        Me.mnuMoveToFontGroup.Name = "mnuMoveToFontGroup"
        Me.mnuMoveToFontGroup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuMoveToFontGroup.Size = New System.Drawing.Size(266, 22)
        Me.mnuMoveToFontGroup.Text = "Move To Font Group..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(263, 6)
        '
        'mnuShowInWindowsExplorer
        '
        Me.mnuShowInWindowsExplorer.Name = "mnuShowInWindowsExplorer"
        Me.mnuShowInWindowsExplorer.Size = New System.Drawing.Size(266, 22)
        Me.mnuShowInWindowsExplorer.Text = "Show in Windows Explorer"
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(266, 22)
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
        Me.pcTitleBar.Size = New System.Drawing.Size(382, 15)
        Me.pcTitleBar.TabIndex = 17
        Me.pcTitleBar.Text = "Search"
        '
        'ctlFontSearch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.spcMain)
        Me.Controls.Add(Me.pcTitleBar)
        Me.DoubleBuffered = True
        Me.Name = "ctlFontSearch"
        Me.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.Size = New System.Drawing.Size(382, 465)
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel2.ResumeLayout(False)
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcMain.ResumeLayout(False)
        Me.spcBottom.Panel1.ResumeLayout(False)
        Me.spcBottom.Panel1.PerformLayout()
        Me.spcBottom.Panel2.ResumeLayout(False)
        CType(Me.spcBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcBottom.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcTitleBar As lorsarex.PaneCaption
    Friend WithEvents spcMain As lorsarex.cSplitContainer
    Friend WithEvents spcBottom As lorsarex.cSplitContainer
    Friend WithEvents ctlFLV As lorsarex.ctlFontListview
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents pcProperties As PaneCaption
    Friend WithEvents ctlSearchUI As lorsarex.fontindex.ctlFontSearchUI
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFontName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFontVendor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleRegular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBoldItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormatTrueType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormatOpenType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormatType1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamily As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUninstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopyToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowInWindowsExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblResults As System.Windows.Forms.Label

End Class
End Namespace
