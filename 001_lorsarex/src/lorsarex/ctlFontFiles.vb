' Declares the state of a Windows Forms user control: two context menus, one for a file list with
' selection, install, copy, move and delete items and one for a folder tree with its own refresh,
' rename and folder commands; a panel holding a link and picture; fields recording right-clicked
' tree nodes and list items; public events for menu commands; and GDI entry points that load and
' unload font files. The imported namespace supplies the FOVTreeNode type used for tree state.
Imports LogicNP.FolderViewControl

Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Typed as IContainer, so disposing this container disposes each component that was added to
    ''' it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods subscribe with Handles clauses, and assigning a different menu to a
    ''' field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents mnuContext As ContextMenuStrip
    Friend WithEvents mnuSelectAll As ToolStripMenuItem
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
    Friend WithEvents mnuSelectNone As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuPrint As ToolStripMenuItem
    Friend WithEvents mnuUninstall As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuProperties As ToolStripMenuItem
    Friend WithEvents mnuInstall As ToolStripMenuItem
    Friend WithEvents mnuDelete As ToolStripMenuItem
    Friend WithEvents mnuRename As ToolStripMenuItem
    Friend WithEvents mnuRefresh As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    ''' <summary>
    ''' A second, separate menu whose items are distinct objects from the first menu's, so each
    ''' menu's handlers are attached independently.
    ''' </summary>
    Friend WithEvents mnuFolderContext As ContextMenuStrip
    Friend WithEvents mnuFolderRefresh As ToolStripMenuItem
    Friend WithEvents mnuFolderSep1 As ToolStripSeparator
    Friend WithEvents mnuFolderNewFolder As ToolStripMenuItem
    Friend WithEvents mnuFolderDeleteFolder As ToolStripMenuItem
    Friend WithEvents mnuFolderSep2 As ToolStripSeparator
    Friend WithEvents mnuFolderProperties As ToolStripMenuItem
    Friend WithEvents mnuFolderRename As ToolStripMenuItem
    Friend WithEvents mnuFolderContextExplore As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuCopy As ToolStripMenuItem
    Friend WithEvents mnuMove As ToolStripMenuItem
    Friend WithEvents mnuShowInWindowsExplorer As ToolStripMenuItem
    Friend WithEvents pnlBadPath As Panel
    Friend WithEvents lnkBadpath As LinkLabel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents mnuCopyToFontGroup As ToolStripMenuItem
    Friend WithEvents mnuMoveToFontGroup As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents mnuInstallAll As ToolStripMenuItem
    Friend WithEvents mnuUninstallAll As ToolStripMenuItem
    Friend WithEvents mnuSelectFamily As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As ToolStripMenuItem

    Private _ParentForm As frmMain

    Private _SelectedFont As cFontFamily

    Private _FontInfoPanel As cFontInfoPanel

    Private _Logger As cLogger

    ''' <summary>
    ''' Both names take FOVTreeNode from the shared As clause, and each stays Nothing until a node
    ''' is assigned.
    ''' </summary>
    Private _RightClickNode, _BeforeRightClicklNode As FOVTreeNode

    ''' <summary>
    ''' Both fields are ListViewItem through the shared As clause, and a Nothing value means no item
    ''' has been stored yet.
    ''' </summary>
    Private _RightClickItem, _BeforeRightClickItem As ListViewItem

    ''' <summary>
    ''' Defaults to False until the code sets it.
    ''' </summary>
    Private _idleHandlerSet As Boolean

    Private _ToolstripProgressBar As ToolStripProgressBar
    Private _ToolstripLabel As ToolStripLabel

    ''' <summary>
    ''' An untyped ArrayList holds Object, so every element read back has to be cast to its real
    ''' type.
    ''' </summary>
    Private _aFiles As Collections.ArrayList

    Private _NewFolderNode As FOVTreeNode

    Private _RenamedOrNewNodePath As String

    ''' <summary>
    ''' FR_PRIVATE is the GDI flag that makes a font added through AddFontResourceEx usable only by
    ''' this process and hidden from other processes' font enumeration; RemoveFontResourceEx must be
    ''' given the same flag to unload it.
    ''' </summary>
    Private Const FR_PRIVATE As Integer = &H10

    ''' <summary>
    ''' Each event names its own delegate type, so a subscriber's handler must match that delegate's
    ''' signature, and raising an event with no subscribers does nothing.
    ''' </summary>
    Public Event emnuSelectStyleBoldItalic_Click As emnuSelectStyleBoldItalic_ClickEventHandler
    Public Event emnuSelectFormatTrueType_Click As emnuSelectFormatTrueType_ClickEventHandler
    Public Event emnuSelectFormatOpenType_Click As emnuSelectFormatOpenType_ClickEventHandler
    Public Event emnuSelectFormatType1_Click As emnuSelectFormatType1_ClickEventHandler
    Public Event emnuSelectNone_Click As emnuSelectNone_ClickEventHandler
    Public Event emnuSelectFamilyDecorative_Click As emnuSelectFamilyDecorative_ClickEventHandler
    Public Event emnuSelectFamilyMonospaced_Click As emnuSelectFamilyMonospaced_ClickEventHandler
    Public Event emnuSelectFamilySansSerif_Click As emnuSelectFamilySansSerif_ClickEventHandler
    Public Event emnuSelectFamilySerif_Click As emnuSelectFamilySerif_ClickEventHandler
    Public Event emnuSelectFamilyScript_Click As emnuSelectFamilyScript_ClickEventHandler
    Public Event emnuSelectFamilySymbol_Click As emnuSelectFamilySymbol_ClickEventHandler
    Public Event emnuSelectColumns_Click As emnuSelectColumns_ClickEventHandler
    Public Event emnuPrint_Click As emnuPrint_ClickEventHandler
    Public Event emnuInstall_Click As emnuInstall_ClickEventHandler
    Public Event emnuUninstall_Click As emnuUninstall_ClickEventHandler
    Public Event emnuDelete_Click As emnuDelete_ClickEventHandler
    Public Event emnuRename_Click As emnuRename_ClickEventHandler
    Public Event emnuProperties_Click As emnuProperties_ClickEventHandler
    Public Event emnuRefresh_Click As emnuRefresh_ClickEventHandler

    Private LastSelectedNode As FOVTreeNode

    ''' <summary>
    ''' Declare Unicode with the W alias passes the file path as a UTF-16 string; the return value
    ''' is the number of fonts added, and zero means the file was not loaded.
    ''' </summary>
    Private Declare Unicode Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExW" (ByVal lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer
    ''' <summary>
    ''' Removal succeeds only when the path and flags match those given when the font was added; a
    ''' zero return means nothing was removed.
    ''' </summary>
    Private Declare Unicode Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExW" (ByVal lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer

End Class
End Namespace
