Namespace WelteRia
Partial Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents pcFontFiles As PaneCaption
    Friend WithEvents spcMain As System.Windows.Forms.SplitContainer
    Friend WithEvents chkIncludeSub As System.Windows.Forms.CheckBox
    Friend WithEvents spcBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontfile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFontFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colResourceFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colResourceFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents pcProperties As PaneCaption
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents lvFonts As WelteRia.ListViewDoubleBuffered
    Friend WithEvents lvTree As ExpTreeLib.ExpTree
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents mnuSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUninstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFolderContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuFolderRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFolderNewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderDeleteFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFolderProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderContextExplore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowInWindowsExplorer As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
