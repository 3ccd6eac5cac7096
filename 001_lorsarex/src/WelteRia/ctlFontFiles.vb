' Declares the designer half of a Windows Forms user control: its child controls and context-menu
' items, the Unicode entry points in gdi32.dll for loading and unloading font files, and many
' public events, each with its own delegate type. It also declares private fields holding the
' owning form, the current font, the info panel, a logger, the toolbar progress bar and label, and
' shell and list state. Disposal releases the designer component container before the base
' control. Option Strict Off in this file allows late binding and implicit narrowing conversions
' in its code.
Option Strict Off
Option Explicit On

Imports My.Resources
Imports ExpTreeLib.ExpTree
Imports ExpTreeLib.CShItem
Imports ExpTreeLib
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Namespace WelteRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call; when disposing is False the
        ' call comes from finalization, and touching other managed objects then is not allowed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs in every case, so the control's window handle is released even
        ' when no components were created.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to a
    ''' field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents pnlBadPath As System.Windows.Forms.Panel
    Friend WithEvents lnkBadpath As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuCopyToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInstallAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUninstallAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colFamily As ColumnHeader
    Friend WithEvents mnuSelectFamily As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySerif As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As ToolStripMenuItem

#Region " Windows Form Designer generated code "

#Region "Fonts Folder API's"

    ''' <summary>
    ''' The W alias with Declare Unicode passes the path as UTF-16. The return value is the number
    ''' of fonts added, and zero means failure. The pdv argument is reserved and must be
    ''' IntPtr.Zero.
    ''' </summary>
    Private Declare Unicode Function AddFontResourceEx Lib "gdi32.dll" Alias _
        "AddFontResourceExW" (ByVal lpFileName As String, ByVal fl As Integer, _
        ByVal pdv As IntPtr) As Integer
    ''' <summary>
    ''' The function returns nonzero on success. To unload a font, the path and flags should match
    ''' those used when it was added.
    ''' </summary>
    Private Declare Unicode Function RemoveFontResourceEx Lib "gdi32.dll" Alias _
        "RemoveFontResourceExW" (ByVal lpFileName As String, ByVal fl As Integer, _
        ByVal pdv As IntPtr) As Integer
#End Region
#End Region

#Region " Custom Events "
    ''' <summary>
    ''' Every event has its own delegate type, so a handler must match that type's signature
    ''' exactly. Declaring a handler with a plain EventArgs signature will not compile.
    ''' </summary>
    Public Event eControlLoading As eControlLoadingEventHandler
    Public Event FontSelectionChanged As FontSelectionChangedEventHandler
    Public Event FontCheckChanged As FontCheckChangedEventHandler
    Public Event FolderPathChanged As FolderPathChangedEventHandler
    Public Event PropertyPanelClosed As PropertyPanelClosedEventHandler
    Public Event eMnuSelectAll_Click As eMnuSelectAll_ClickEventHandler
    Public Event emnuSelectFontName_Click As emnuSelectFontName_ClickEventHandler
    Public Event emnuSelectStyleRegular_Click As emnuSelectStyleRegular_ClickEventHandler
    Public Event emnuSelectStyleBold_Click As emnuSelectStyleBold_ClickEventHandler
    Public Event emnuSelectStyleItalic_Click As emnuSelectStyleItalic_ClickEventHandler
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
    Public Event emnuPrint_Click As emnuPrint_ClickEventHandler
    Public Event emnuInstall_Click As emnuInstall_ClickEventHandler
    Public Event emnuUninstall_Click As emnuUninstall_ClickEventHandler
    Public Event emnuDelete_Click As emnuDelete_ClickEventHandler
    Public Event emnuRename_Click As emnuRename_ClickEventHandler
    Public Event emnuProperties_Click As emnuProperties_ClickEventHandler
    Public Event emnuRefresh_Click As emnuRefresh_ClickEventHandler
#End Region

#Region " Fields "
    ''' <summary>
    ''' The type frmMain ties this control to that one form class rather than to any host form.
    ''' </summary>
    Private _ParentForm As frmMain
    Private _SelectedFont As cFontFamily
    Private _FontInfoPanel As cFontInfoPanel
    Private _Logger As cLogger
    Private _RightClickNode As TreeNode
    Private _BeforeRightClicklNode As TreeNode
    Private _RightClickItem As ListViewItem
    Private _BeforeRightClickItem As ListViewItem
    Private _ToolstripProgressBar As ToolStripProgressBar
    Private _ToolstripLabel As ToolStripLabel
#End Region

    Private LastSelectedCSI As CShItem
#Region " Enums / Constants "
    ''' <summary>
    ''' The ArrayList is untyped, so its items come back as Object. Under Option Strict Off, reads
    ''' convert implicitly, and a wrong element type fails only at run time.
    ''' </summary>
    Private _aFiles As ArrayList
    ''' <summary>
    ''' The value &amp;H10 is the GDI FR_PRIVATE flag. A font added with it is visible only to this
    ''' process and is unloaded when the process ends, and removal must pass the same flag.
    ''' </summary>
    Private Const FR_PRIVATE As Integer = &H10
#End Region

End Class
End Namespace
