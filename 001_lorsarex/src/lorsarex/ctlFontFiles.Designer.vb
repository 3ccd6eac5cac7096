Namespace lorsarex
Partial Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.spcMain = New lorsarex.cSplitContainer()
        Me.TableLayoutPanelTop = New System.Windows.Forms.TableLayoutPanel()
        Me.ctlPath = New lorsarex.ctlPathControl()
        Me.chkIncludeSub = New System.Windows.Forms.CheckBox()
        Me.lvTree = New LogicNP.FolderViewControl.FolderView()
        Me.mnuFolderContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFolderRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFolderNewFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFolderContextExplore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.spcBottom = New lorsarex.cSplitContainer()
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
        Me.mnuInstallAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUninstallAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.pnlBadPath = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lnkBadpath = New System.Windows.Forms.LinkLabel()
        Me.pcFontFiles = New lorsarex.PaneCaption()
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        Me.TableLayoutPanelTop.SuspendLayout()
        Me.mnuFolderContext.SuspendLayout()
        CType(Me.spcBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcBottom.Panel1.SuspendLayout()
        Me.spcBottom.Panel2.SuspendLayout()
        Me.spcBottom.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.pnlBadPath.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.spcMain.Panel1.Controls.Add(Me.TableLayoutPanelTop)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Me.spcBottom)
        Me.spcMain.Size = New System.Drawing.Size(200, 435)
        Me.spcMain.SplitterDistance = 140
        Me.spcMain.SplitterWidth = 8
        Me.spcMain.TabIndex = 17
        '
        'TableLayoutPanelTop
        '
        Me.TableLayoutPanelTop.ColumnCount = 1
        Me.TableLayoutPanelTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelTop.Controls.Add(Me.ctlPath, 0, 1)
        Me.TableLayoutPanelTop.Controls.Add(Me.chkIncludeSub, 0, 2)
        Me.TableLayoutPanelTop.Controls.Add(Me.lvTree, 0, 0)
        Me.TableLayoutPanelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelTop.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelTop.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelTop.Name = "TableLayoutPanelTop"
        Me.TableLayoutPanelTop.RowCount = 3
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelTop.Size = New System.Drawing.Size(200, 140)
        Me.TableLayoutPanelTop.TabIndex = 4
        '
        'ctlPath
        '
        Me.ctlPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlPath.BackColor = System.Drawing.Color.White
        Me.ctlPath.Location = New System.Drawing.Point(0, 93)
        Me.ctlPath.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ctlPath.Name = "ctlPath"
        Me.ctlPath.pFullPath = ""
        Me.ctlPath.pRootPath = ""
        Me.ctlPath.Size = New System.Drawing.Size(200, 24)
        Me.ctlPath.TabIndex = 4
        '
        'chkIncludeSub
        '
        Me.chkIncludeSub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeSub.AutoSize = True
        Me.chkIncludeSub.Location = New System.Drawing.Point(3, 121)
        Me.chkIncludeSub.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkIncludeSub.Name = "chkIncludeSub"
        Me.chkIncludeSub.Size = New System.Drawing.Size(115, 16)
        Me.chkIncludeSub.TabIndex = 2
        Me.chkIncludeSub.Text = "Include sub folders"
        Me.chkIncludeSub.UseVisualStyleBackColor = True
        '
        'lvTree
        '
        Me.lvTree.AllowDragDrop = False
        Me.lvTree.ContextMenuStrip = Me.mnuFolderContext
        Me.lvTree.DefaultKeyHandling = False
        Me.lvTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvTree.HasLines = False
        Me.lvTree.Location = New System.Drawing.Point(0, 0)
        Me.lvTree.Margin = New System.Windows.Forms.Padding(0)
        Me.lvTree.Name = "lvTree"
        Me.lvTree.ShowHiddenObjects = False
        Me.lvTree.ShowSpecialFolders = False
        Me.lvTree.Size = New System.Drawing.Size(200, 92)
        Me.lvTree.TabIndex = 5
        Me.lvTree.Text = "FolderView1"
        '
        'mnuFolderContext
        '
        Me.mnuFolderContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFolderRefresh, Me.mnuFolderSep1, Me.mnuFolderNewFolder, Me.mnuFolderRename, Me.mnuFolderDeleteFolder, Me.mnuFolderSep2, Me.mnuFolderContextExplore, Me.mnuFolderProperties})
        Me.mnuFolderContext.Name = "mnuContext"
        Me.mnuFolderContext.Size = New System.Drawing.Size(214, 148)
        '
        'mnuFolderRefresh
        '
        Me.mnuFolderRefresh.Name = "mnuFolderRefresh"
        Me.mnuFolderRefresh.Size = New System.Drawing.Size(213, 22)
        Me.mnuFolderRefresh.Text = "Refresh"
        '
        'mnuFolderSep1
        '
        Me.mnuFolderSep1.Name = "mnuFolderSep1"
        Me.mnuFolderSep1.Size = New System.Drawing.Size(210, 6)
        '
        'mnuFolderNewFolder
        '
        Me.mnuFolderNewFolder.Name = "mnuFolderNewFolder"
        Me.mnuFolderNewFolder.Size = New System.Drawing.Size(213, 22)
        Me.mnuFolderNewFolder.Text = "New Folder"
        '
        'mnuFolderRename
        '
        Me.mnuFolderRename.Name = "mnuFolderRename"
        Me.mnuFolderRename.Size = New System.Drawing.Size(213, 22)
        Me.mnuFolderRename.Text = "Rename Folder"
        '
        'mnuFolderDeleteFolder
        '
        Me.mnuFolderDeleteFolder.Name = "mnuFolderDeleteFolder"
        Me.mnuFolderDeleteFolder.Size = New System.Drawing.Size(213, 22)
        Me.mnuFolderDeleteFolder.Text = "Delete Folder..."
        '
        'mnuFolderSep2
        '
        Me.mnuFolderSep2.Name = "mnuFolderSep2"
        Me.mnuFolderSep2.Size = New System.Drawing.Size(210, 6)
        '
        'mnuFolderContextExplore
        '
        Me.mnuFolderContextExplore.Name = "mnuFolderContextExplore"
        Me.mnuFolderContextExplore.Size = New System.Drawing.Size(213, 22)
        Me.mnuFolderContextExplore.Text = "Show in Windows Explorer"
        '
        'mnuFolderProperties
        '
        Me.mnuFolderProperties.Name = "mnuFolderProperties"
        Me.mnuFolderProperties.Size = New System.Drawing.Size(213, 22)
        Me.mnuFolderProperties.Text = "Properties"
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
        Me.spcBottom.Panel1.Controls.Add(Me.ctlFLV)
        '
        'spcBottom.Panel2
        '
        Me.spcBottom.Panel2.Controls.Add(Me.PropertyGrid)
        Me.spcBottom.Panel2.Controls.Add(Me.pcProperties)
        Me.spcBottom.Size = New System.Drawing.Size(200, 287)
        Me.spcBottom.SplitterDistance = 148
        Me.spcBottom.SplitterWidth = 8
        Me.spcBottom.TabIndex = 15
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
        Me.ctlFLV.Size = New System.Drawing.Size(200, 148)
        Me.ctlFLV.TabIndex = 0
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
        Me.PropertyGrid.Size = New System.Drawing.Size(200, 116)
        Me.PropertyGrid.TabIndex = 20
        Me.PropertyGrid.ToolbarVisible = False
        Me.PropertyGrid.ViewForeColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer), CType(CType(1, Byte), Integer))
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
        Me.pcProperties.Size = New System.Drawing.Size(200, 15)
        Me.pcProperties.TabIndex = 19
        Me.pcProperties.Text = "Font Properties"
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripSeparator2, Me.mnuSelectAll, Me.mnuSelectFontName, Me.mnuSelectFontVendor, Me.mnuSelectStyle, Me.mnuSelectFormat, Me.mnuSelectFamily, Me.mnuSelectNone, Me.ToolStripSeparator3, Me.mnuSelectColumns, Me.ToolStripSeparator6, Me.mnuPrint, Me.mnuInstall, Me.mnuUninstall, Me.ToolStripSeparator7, Me.mnuInstallAll, Me.mnuUninstallAll, Me.ToolStripSeparator4, Me.mnuCopy, Me.mnuMove, Me.mnuDelete, Me.mnuRename, Me.ToolStripSeparator1, Me.mnuCopyToFontGroup, Me.mnuMoveToFontGroup, Me.ToolStripSeparator5, Me.mnuShowInWindowsExplorer, Me.mnuProperties})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(267, 530)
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
        'mnuInstallAll
        '
        Me.mnuInstallAll.Name = "mnuInstallAll"
        Me.mnuInstallAll.Size = New System.Drawing.Size(266, 22)
        Me.mnuInstallAll.Text = "Install All Fonts In Folder..."
        '
        'mnuUninstallAll
        '
        Me.mnuUninstallAll.Name = "mnuUninstallAll"
        Me.mnuUninstallAll.Size = New System.Drawing.Size(266, 22)
        Me.mnuUninstallAll.Text = "Uninstall All Fonts In Folder..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(263, 6)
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
        'pnlBadPath
        '
        Me.pnlBadPath.Controls.Add(Me.PictureBox1)
        Me.pnlBadPath.Controls.Add(Me.lnkBadpath)
        Me.pnlBadPath.Location = New System.Drawing.Point(3, 40)
        Me.pnlBadPath.Name = "pnlBadPath"
        Me.pnlBadPath.Size = New System.Drawing.Size(194, 89)
        Me.pnlBadPath.TabIndex = 4
        Me.pnlBadPath.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.yellowalert16
        Me.PictureBox1.Location = New System.Drawing.Point(20, 38)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lnkBadpath
        '
        Me.lnkBadpath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkBadpath.Location = New System.Drawing.Point(40, 40)
        Me.lnkBadpath.Name = "lnkBadpath"
        Me.lnkBadpath.Size = New System.Drawing.Size(133, 63)
        Me.lnkBadpath.TabIndex = 0
        Me.lnkBadpath.TabStop = True
        Me.lnkBadpath.Text = "LinkLabel1"
        '
        'pcFontFiles
        '
        Me.pcFontFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcFontFiles.AntiAlias = False
        Me.pcFontFiles.Location = New System.Drawing.Point(0, 0)
        Me.pcFontFiles.Name = "pcFontFiles"
        Me.pcFontFiles.ShowCloseLink = False
        Me.pcFontFiles.ShowHyperLink = False
        Me.pcFontFiles.Size = New System.Drawing.Size(200, 15)
        Me.pcFontFiles.TabIndex = 16
        Me.pcFontFiles.Text = "Font Files"
        '
        'ctlFontFiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.Controls.Add(Me.pcFontFiles)
        Me.Controls.Add(Me.spcMain)
        Me.Controls.Add(Me.pnlBadPath)
        Me.DoubleBuffered = True
        Me.Name = "ctlFontFiles"
        Me.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.Size = New System.Drawing.Size(200, 453)
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel2.ResumeLayout(False)
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcMain.ResumeLayout(False)
        Me.TableLayoutPanelTop.ResumeLayout(False)
        Me.TableLayoutPanelTop.PerformLayout()
        Me.mnuFolderContext.ResumeLayout(False)
        Me.spcBottom.Panel1.ResumeLayout(False)
        Me.spcBottom.Panel2.ResumeLayout(False)
        CType(Me.spcBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcBottom.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.pnlBadPath.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcFontFiles As lorsarex.PaneCaption
    Friend WithEvents spcMain As lorsarex.cSplitContainer
    Friend WithEvents spcBottom As lorsarex.cSplitContainer
    Friend WithEvents pcProperties As lorsarex.PaneCaption
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid

End Class
End Namespace
