Namespace WelteRia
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
        Me.components = New System.ComponentModel.Container
        Me.SplitContainer = New System.Windows.Forms.SplitContainer
        Me.lvInstalled = New WelteRia.ListViewDoubleBuffered
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.ColFamily = New System.Windows.Forms.ColumnHeader
        Me.colFontfile = New System.Windows.Forms.ColumnHeader
        Me.colFontFileSize = New System.Windows.Forms.ColumnHeader
        Me.colResourceFile = New System.Windows.Forms.ColumnHeader
        Me.colResourceFileSize = New System.Windows.Forms.ColumnHeader
        Me.pcProperties = New WelteRia.PaneCaption
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFontName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleRegular = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleBold = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleItalic = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleBoldItalic = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFormatTrueType = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFormatOpenType = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFormatType1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamily = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilyDecorative = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilyMonospaced = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilySansSerif = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilySerif = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilyScript = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilySymbol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectNone = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUninstall = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMove = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCopyToFontGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMoveToFontGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShowInWindowsExplorer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.pcTitleBar = New WelteRia.PaneCaption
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
        Me.SplitContainer.Panel1.Controls.Add(Me.lvInstalled)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.pcProperties)
        Me.SplitContainer.Panel2.Controls.Add(Me.PropertyGrid)
        Me.SplitContainer.Panel2.Padding = New System.Windows.Forms.Padding(0, 14, 0, 0)
        Me.SplitContainer.Size = New System.Drawing.Size(200, 324)
        Me.SplitContainer.SplitterDistance = 177
        Me.SplitContainer.TabIndex = 19
        '
        'lvInstalled
        '
        Me.lvInstalled.CheckBoxes = True
        Me.lvInstalled.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.ColFamily, Me.colFontfile, Me.colFontFileSize, Me.colResourceFile, Me.colResourceFileSize})
        Me.lvInstalled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvInstalled.HideSelection = False
        Me.lvInstalled.Location = New System.Drawing.Point(0, 0)
        Me.lvInstalled.MultiSelect = False
        Me.lvInstalled.Name = "lvInstalled"
        Me.lvInstalled.Size = New System.Drawing.Size(200, 177)
        Me.lvInstalled.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvInstalled.TabIndex = 19
        Me.lvInstalled.UseCompatibleStateImageBehavior = False
        Me.lvInstalled.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 152
        '
        'ColFamily
        '
        Me.ColFamily.Text = "Family"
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
        Me.colResourceFile.Text = "Resource File"
        '
        'colResourceFileSize
        '
        Me.colResourceFileSize.Text = "Size"
        Me.colResourceFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pcProperties
        '
        Me.pcProperties.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcProperties.AntiAlias = False
        Me.pcProperties.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcProperties.Location = New System.Drawing.Point(0, 0)
        Me.pcProperties.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.pcProperties.Name = "pcProperties"
        Me.pcProperties.ShowCloseLink = True
        Me.pcProperties.ShowHyperLink = False
        Me.pcProperties.Size = New System.Drawing.Size(200, 15)
        Me.pcProperties.TabIndex = 18
        Me.pcProperties.Text = "Font Properties"
        '
        'PropertyGrid
        '
        Me.PropertyGrid.CommandsVisibleIfAvailable = False
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.HelpVisible = False
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 14)
        Me.PropertyGrid.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid.Size = New System.Drawing.Size(200, 129)
        Me.PropertyGrid.TabIndex = 4
        Me.PropertyGrid.ToolbarVisible = False
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripSeparator2, Me.mnuSelectAll, Me.mnuSelectFontName, Me.mnuSelectStyle, Me.mnuSelectFormat, Me.mnuSelectFamily, Me.mnuSelectNone, Me.ToolStripSeparator3, Me.mnuPrint, Me.mnuUninstall, Me.ToolStripSeparator1, Me.mnuCopy, Me.mnuMove, Me.ToolStripSeparator4, Me.mnuCopyToFontGroup, Me.mnuMoveToFontGroup, Me.ToolStripSeparator5, Me.mnuShowInWindowsExplorer, Me.mnuProperties})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(252, 386)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(251, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(248, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(251, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectFontName
        '
        Me.mnuSelectFontName.Name = "mnuSelectFontName"
        Me.mnuSelectFontName.Size = New System.Drawing.Size(251, 22)
        Me.mnuSelectFontName.Text = "Select FontName"
        '
        'mnuSelectStyle
        '
        Me.mnuSelectStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectStyleRegular, Me.mnuSelectStyleBold, Me.mnuSelectStyleItalic, Me.mnuSelectStyleBoldItalic})
        Me.mnuSelectStyle.Name = "mnuSelectStyle"
        Me.mnuSelectStyle.Size = New System.Drawing.Size(251, 22)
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
        Me.mnuSelectFormat.Size = New System.Drawing.Size(251, 22)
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
        Me.mnuSelectFamily.Size = New System.Drawing.Size(251, 22)
        Me.mnuSelectFamily.Text = "Select by Family"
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
        Me.mnuSelectNone.Size = New System.Drawing.Size(251, 22)
        Me.mnuSelectNone.Text = "Deselect All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(248, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(251, 22)
        Me.mnuPrint.Text = "Print..."
        '
        'mnuUninstall
        '
        Me.mnuUninstall.Name = "mnuUninstall"
        Me.mnuUninstall.Size = New System.Drawing.Size(251, 22)
        Me.mnuUninstall.Text = "Uninstall Fonts..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(248, 6)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(251, 22)
        Me.mnuCopy.Text = "Copy to Folder..."
        '
        'mnuMove
        '
        Me.mnuMove.Name = "mnuMove"
        Me.mnuMove.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuMove.Size = New System.Drawing.Size(251, 22)
        Me.mnuMove.Text = "Move to Folder..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(248, 6)
        '
        'mnuCopyToFontGroup
        '
        Me.mnuCopyToFontGroup.Name = "mnuCopyToFontGroup"
        Me.mnuCopyToFontGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuCopyToFontGroup.Size = New System.Drawing.Size(251, 22)
        Me.mnuCopyToFontGroup.Text = "Copy to Font Group..."
        '
        'mnuMoveToFontGroup
        '
        Me.mnuMoveToFontGroup.Name = "mnuMoveToFontGroup"
        Me.mnuMoveToFontGroup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuMoveToFontGroup.Size = New System.Drawing.Size(251, 22)
        Me.mnuMoveToFontGroup.Text = "Move to Font Group..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(248, 6)
        '
        'mnuShowInWindowsExplorer
        '
        Me.mnuShowInWindowsExplorer.Name = "mnuShowInWindowsExplorer"
        Me.mnuShowInWindowsExplorer.Size = New System.Drawing.Size(251, 22)
        Me.mnuShowInWindowsExplorer.Text = "Show in Windows Explorer"
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(251, 22)
        Me.mnuProperties.Text = "Properties"
        '
        'pcTitleBar
        '
        Me.pcTitleBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcTitleBar.AntiAlias = False
        Me.pcTitleBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pcTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.pcTitleBar.Name = "pcTitleBar"
        Me.pcTitleBar.ShowCloseLink = False
        Me.pcTitleBar.ShowHyperLink = False
        Me.pcTitleBar.Size = New System.Drawing.Size(200, 15)
        Me.pcTitleBar.TabIndex = 17
        Me.pcTitleBar.Text = "Installed Fonts"
        '
        'ctlInstalledFonts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.pcTitleBar)
        Me.Name = "ctlInstalledFonts"
        Me.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.Size = New System.Drawing.Size(200, 342)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcTitleBar As WelteRia.PaneCaption
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents lvInstalled As WelteRia.ListViewDoubleBuffered
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontfile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colResourceFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colResourceFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents pcProperties As WelteRia.PaneCaption
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUninstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectFontName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleRegular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBoldItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormatTrueType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormatOpenType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFormatType1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowInWindowsExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopyToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColFamily As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuSelectFamily As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
