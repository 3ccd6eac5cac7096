Namespace WelteRia
Partial Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.spcMain = New System.Windows.Forms.SplitContainer()
        Me.lvTree = New ExpTreeLib.ExpTree()
        Me.chkIncludeSub = New System.Windows.Forms.CheckBox()
        Me.spcBottom = New System.Windows.Forms.SplitContainer()
        Me.lvFonts = New ListViewDoubleBuffered()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFamily = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFontfile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFontFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colResourceFile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colResourceFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.pcProperties = New PaneCaption()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFontName = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.mnuFolderContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFolderRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFolderNewFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFolderContextExplore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBadPath = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lnkBadpath = New System.Windows.Forms.LinkLabel()
        Me.pcFontFiles = New PaneCaption()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        Me.spcBottom.Panel1.SuspendLayout()
        Me.spcBottom.Panel2.SuspendLayout()
        Me.spcBottom.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.mnuFolderContext.SuspendLayout()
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
        Me.spcMain.Panel1.Controls.Add(Me.lvTree)
        Me.spcMain.Panel1.Controls.Add(Me.chkIncludeSub)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Me.spcBottom)
        Me.spcMain.Size = New System.Drawing.Size(200, 282)
        Me.spcMain.SplitterDistance = 91
        Me.spcMain.TabIndex = 17
        '
        'lvTree
        '
        Me.lvTree.AllowDrop = True
        Me.lvTree.AllowFolderRename = True
        Me.lvTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.lvTree.Location = New System.Drawing.Point(0, 0)
        Me.lvTree.Margin = New System.Windows.Forms.Padding(0)
        Me.lvTree.Name = "lvTree"
        Me.lvTree.ShowRootLines = False
        Me.lvTree.Size = New System.Drawing.Size(200, 68)
        Me.lvTree.StartUpDirectory = ExpTreeLib.ExpTree.StartDir.MyComputer
        Me.lvTree.TabIndex = 3
        Me.lvTree.UseWindowsContextMenu = False
        '
        'chkIncludeSub
        '
        Me.chkIncludeSub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeSub.AutoSize = True
        Me.chkIncludeSub.Location = New System.Drawing.Point(0, 71)
        Me.chkIncludeSub.Name = "chkIncludeSub"
        Me.chkIncludeSub.Size = New System.Drawing.Size(106, 17)
        Me.chkIncludeSub.TabIndex = 2
        Me.chkIncludeSub.Text = "Read sub folders"
        Me.chkIncludeSub.UseVisualStyleBackColor = True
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
        Me.spcBottom.Panel1.Controls.Add(Me.lvFonts)
        '
        'spcBottom.Panel2
        '
        Me.spcBottom.Panel2.Controls.Add(Me.PropertyGrid)
        Me.spcBottom.Panel2.Controls.Add(Me.pcProperties)
        Me.spcBottom.Size = New System.Drawing.Size(200, 187)
        Me.spcBottom.SplitterDistance = 98
        Me.spcBottom.TabIndex = 15
        '
        'lvFonts
        '
        Me.lvFonts.CheckBoxes = True
        Me.lvFonts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colFamily, Me.colFontfile, Me.colFontFileSize, Me.colResourceFile, Me.colResourceFileSize})
        Me.lvFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFonts.HideSelection = False
        Me.lvFonts.Location = New System.Drawing.Point(0, 0)
        Me.lvFonts.MultiSelect = False
        Me.lvFonts.Name = "lvFonts"
        Me.lvFonts.Size = New System.Drawing.Size(200, 98)
        Me.lvFonts.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFonts.TabIndex = 15
        Me.lvFonts.UseCompatibleStateImageBehavior = False
        Me.lvFonts.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 150
        '
        'colFamily
        '
        Me.colFamily.Text = "Family"
        '
        'colFontfile
        '
        Me.colFontfile.Text = "Font File"
        '
        'colFontFileSize
        '
        Me.colFontFileSize.Text = "Size"
        Me.colFontFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colResourceFile
        '
        Me.colResourceFile.Text = "Resource file"
        '
        'colResourceFileSize
        '
        Me.colResourceFileSize.Text = "Size"
        Me.colResourceFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PropertyGrid
        '
        Me.PropertyGrid.CommandsVisibleIfAvailable = False
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.HelpVisible = False
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 15)
        Me.PropertyGrid.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid.Size = New System.Drawing.Size(200, 70)
        Me.PropertyGrid.TabIndex = 20
        Me.PropertyGrid.ToolbarVisible = False
        '
        'pcProperties
        '
        Me.pcProperties.AntiAlias = False
        Me.pcProperties.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcProperties.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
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
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripSeparator2, Me.mnuSelectAll, Me.mnuSelectFontName, Me.mnuSelectStyle, Me.mnuSelectFormat, Me.mnuSelectFamily, Me.mnuSelectNone, Me.ToolStripSeparator3, Me.mnuPrint, Me.ToolStripSeparator6, Me.mnuInstall, Me.mnuUninstall, Me.ToolStripSeparator7, Me.mnuInstallAll, Me.mnuUninstallAll, Me.ToolStripSeparator4, Me.mnuCopy, Me.mnuMove, Me.mnuDelete, Me.mnuRename, Me.ToolStripSeparator1, Me.mnuCopyToFontGroup, Me.mnuMoveToFontGroup, Me.ToolStripSeparator5, Me.mnuShowInWindowsExplorer, Me.mnuProperties})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(254, 486)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(226, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(223, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(226, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectFontName
        '
        Me.mnuSelectFontName.Name = "mnuSelectFontName"
        Me.mnuSelectFontName.Size = New System.Drawing.Size(226, 22)
        Me.mnuSelectFontName.Text = "Select FontName"
        '
        'mnuSelectStyle
        '
        Me.mnuSelectStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectStyleRegular, Me.mnuSelectStyleBold, Me.mnuSelectStyleItalic, Me.mnuSelectStyleBoldItalic})
        Me.mnuSelectStyle.Name = "mnuSelectStyle"
        Me.mnuSelectStyle.Size = New System.Drawing.Size(226, 22)
        Me.mnuSelectStyle.Text = "Select By Style"
        '
        'mnuSelectStyleRegular
        '
        Me.mnuSelectStyleRegular.Name = "mnuSelectStyleRegular"
        Me.mnuSelectStyleRegular.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleRegular.Text = "Regular"
        '
        'mnuSelectStyleBold
        '
        Me.mnuSelectStyleBold.Name = "mnuSelectStyleBold"
        Me.mnuSelectStyleBold.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleBold.Text = "Bold"
        '
        'mnuSelectStyleItalic
        '
        Me.mnuSelectStyleItalic.Name = "mnuSelectStyleItalic"
        Me.mnuSelectStyleItalic.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleItalic.Text = "Italic"
        '
        'mnuSelectStyleBoldItalic
        '
        Me.mnuSelectStyleBoldItalic.Name = "mnuSelectStyleBoldItalic"
        Me.mnuSelectStyleBoldItalic.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleBoldItalic.Text = "Bold Italic"
        '
        'mnuSelectFormat
        '
        Me.mnuSelectFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectFormatTrueType, Me.mnuSelectFormatOpenType, Me.mnuSelectFormatType1})
        Me.mnuSelectFormat.Name = "mnuSelectFormat"
        Me.mnuSelectFormat.Size = New System.Drawing.Size(226, 22)
        Me.mnuSelectFormat.Text = "Select By Format"
        '
        'mnuSelectFormatTrueType
        '
        Me.mnuSelectFormatTrueType.Name = "mnuSelectFormatTrueType"
        Me.mnuSelectFormatTrueType.Size = New System.Drawing.Size(124, 22)
        Me.mnuSelectFormatTrueType.Text = "TrueType"
        '
        'mnuSelectFormatOpenType
        '
        Me.mnuSelectFormatOpenType.Name = "mnuSelectFormatOpenType"
        Me.mnuSelectFormatOpenType.Size = New System.Drawing.Size(124, 22)
        Me.mnuSelectFormatOpenType.Text = "OpenType"
        '
        'mnuSelectFormatType1
        '
        Me.mnuSelectFormatType1.Name = "mnuSelectFormatType1"
        Me.mnuSelectFormatType1.Size = New System.Drawing.Size(124, 22)
        Me.mnuSelectFormatType1.Text = "Type 1"
        '
        'mnuSelectFamily
        '
        Me.mnuSelectFamily.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectFamilyDecorative, Me.mnuSelectFamilyMonospaced, Me.mnuSelectFamilySansSerif, Me.mnuSelectFamilySerif, Me.mnuSelectFamilyScript, Me.mnuSelectFamilySymbol})
        Me.mnuSelectFamily.Name = "mnuSelectFamily"
        Me.mnuSelectFamily.Size = New System.Drawing.Size(226, 22)
        Me.mnuSelectFamily.Text = "Select By Family"
        '
        'mnuSelectFamilyDecorative
        '
        Me.mnuSelectFamilyDecorative.Name = "mnuSelectFamilyDecorative"
        Me.mnuSelectFamilyDecorative.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilyDecorative.Text = "Decorative"
        '
        'mnuSelectFamilyMonospaced
        '
        Me.mnuSelectFamilyMonospaced.Name = "mnuSelectFamilyMonospaced"
        Me.mnuSelectFamilyMonospaced.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilyMonospaced.Text = "Monospaced"
        '
        'mnuSelectFamilySansSerif
        '
        Me.mnuSelectFamilySansSerif.Name = "mnuSelectFamilySansSerif"
        Me.mnuSelectFamilySansSerif.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilySansSerif.Text = "Sans Serif"
        '
        'mnuSelectFamilySerif
        '
        Me.mnuSelectFamilySerif.Name = "mnuSelectFamilySerif"
        Me.mnuSelectFamilySerif.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilySerif.Text = "Serif"
        '
        'mnuSelectFamilyScript
        '
        Me.mnuSelectFamilyScript.Name = "mnuSelectFamilyScript"
        Me.mnuSelectFamilyScript.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilyScript.Text = "Script"
        '
        'mnuSelectFamilySymbol
        '
        Me.mnuSelectFamilySymbol.Name = "mnuSelectFamilySymbol"
        Me.mnuSelectFamilySymbol.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilySymbol.Text = "Symbol"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuSelectNone.Size = New System.Drawing.Size(226, 22)
        Me.mnuSelectNone.Text = "Deslect All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(223, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(226, 22)
        Me.mnuPrint.Text = "Print..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(223, 6)
        '
        'mnuInstall
        '
        Me.mnuInstall.Name = "mnuInstall"
        Me.mnuInstall.Size = New System.Drawing.Size(226, 22)
        Me.mnuInstall.Text = "Install Fonts..."
        '
        'mnuUninstall
        '
        Me.mnuUninstall.Name = "mnuUninstall"
        Me.mnuUninstall.Size = New System.Drawing.Size(226, 22)
        Me.mnuUninstall.Text = "Uninstall Fonts..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(223, 6)
        '
        'mnuInstallAll
        '
        Me.mnuInstallAll.Name = "mnuInstallAll"
        Me.mnuInstallAll.Size = New System.Drawing.Size(226, 22)
        Me.mnuInstallAll.Text = "Install All Fonts In Folder..."
        '
        'mnuUninstallAll
        '
        Me.mnuUninstallAll.Name = "mnuUninstallAll"
        Me.mnuUninstallAll.Size = New System.Drawing.Size(226, 22)
        Me.mnuUninstallAll.Text = "Uninstall All Fonts In Folder..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(223, 6)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(226, 22)
        Me.mnuCopy.Text = "Copy to Folder..."
        '
        'mnuMove
        '
        Me.mnuMove.Name = "mnuMove"
        Me.mnuMove.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuMove.Size = New System.Drawing.Size(226, 22)
        Me.mnuMove.Text = "Move to Folder..."
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(226, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'mnuRename
        '
        Me.mnuRename.Name = "mnuRename"
        Me.mnuRename.Size = New System.Drawing.Size(226, 22)
        Me.mnuRename.Text = "Rename Font File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
        '
        'mnuCopyToFontGroup
        '
        Me.mnuCopyToFontGroup.Name = "mnuCopyToFontGroup"
        Me.mnuCopyToFontGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuCopyToFontGroup.Size = New System.Drawing.Size(253, 22)
        Me.mnuCopyToFontGroup.Text = "Copy to Font Group..."
        '
        'mnuMoveToFontGroup
        '
        Me.mnuMoveToFontGroup.Name = "mnuMoveToFontGroup"
        Me.mnuMoveToFontGroup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuMoveToFontGroup.Size = New System.Drawing.Size(253, 22)
        Me.mnuMoveToFontGroup.Text = "Move To Font Group..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(223, 6)
        '
        'mnuShowInWindowsExplorer
        '
        Me.mnuShowInWindowsExplorer.Name = "mnuShowInWindowsExplorer"
        Me.mnuShowInWindowsExplorer.Size = New System.Drawing.Size(226, 22)
        Me.mnuShowInWindowsExplorer.Text = "Show in Windows Explorer"
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(226, 22)
        Me.mnuProperties.Text = "Properties"
        '
        'mnuFolderContext
        '
        Me.mnuFolderContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFolderRefresh, Me.mnuFolderSep1, Me.mnuFolderNewFolder, Me.mnuFolderRename, Me.mnuFolderDeleteFolder, Me.mnuFolderSep2, Me.mnuFolderContextExplore, Me.mnuFolderProperties})
        Me.mnuFolderContext.Name = "mnuContext"
        Me.mnuFolderContext.Size = New System.Drawing.Size(201, 148)
        '
        'mnuFolderRefresh
        '
        Me.mnuFolderRefresh.Name = "mnuFolderRefresh"
        Me.mnuFolderRefresh.Size = New System.Drawing.Size(200, 22)
        Me.mnuFolderRefresh.Text = "Refresh"
        '
        'mnuFolderSep1
        '
        Me.mnuFolderSep1.Name = "mnuFolderSep1"
        Me.mnuFolderSep1.Size = New System.Drawing.Size(197, 6)
        '
        'mnuFolderNewFolder
        '
        Me.mnuFolderNewFolder.Name = "mnuFolderNewFolder"
        Me.mnuFolderNewFolder.Size = New System.Drawing.Size(200, 22)
        Me.mnuFolderNewFolder.Text = "New Folder"
        '
        'mnuFolderRename
        '
        Me.mnuFolderRename.Name = "mnuFolderRename"
        Me.mnuFolderRename.Size = New System.Drawing.Size(200, 22)
        Me.mnuFolderRename.Text = "Rename Folder"
        '
        'mnuFolderDeleteFolder
        '
        Me.mnuFolderDeleteFolder.Name = "mnuFolderDeleteFolder"
        Me.mnuFolderDeleteFolder.Size = New System.Drawing.Size(200, 22)
        Me.mnuFolderDeleteFolder.Text = "Delete Folder..."
        '
        'mnuFolderSep2
        '
        Me.mnuFolderSep2.Name = "mnuFolderSep2"
        Me.mnuFolderSep2.Size = New System.Drawing.Size(197, 6)
        '
        'mnuFolderContextExplore
        '
        Me.mnuFolderContextExplore.Name = "mnuFolderContextExplore"
        Me.mnuFolderContextExplore.Size = New System.Drawing.Size(200, 22)
        Me.mnuFolderContextExplore.Text = "Show in Windows Explorer"
        '
        'mnuFolderProperties
        '
        Me.mnuFolderProperties.Name = "mnuFolderProperties"
        Me.mnuFolderProperties.Size = New System.Drawing.Size(200, 22)
        Me.mnuFolderProperties.Text = "Properties"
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
        Me.pcFontFiles.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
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
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlBadPath)
        Me.Controls.Add(Me.spcMain)
        Me.Controls.Add(Me.pcFontFiles)
        Me.Name = "ctlFontFiles"
        Me.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.Size = New System.Drawing.Size(200, 300)
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel1.PerformLayout()
        Me.spcMain.Panel2.ResumeLayout(False)
        Me.spcMain.ResumeLayout(False)
        Me.spcBottom.Panel1.ResumeLayout(False)
        Me.spcBottom.Panel2.ResumeLayout(False)
        Me.spcBottom.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.mnuFolderContext.ResumeLayout(False)
        Me.pnlBadPath.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
