' Declares part of the main window form as a partial class: menu items for view, tools and help
' commands, a notification-area icon with its own context menu, a search tab with a font search
' control, and private references to a logger, a splash form and a full-screen helper. Because the
' controls are declared WithEvents, methods of the class can bind to their events through Handles
' clauses.
Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewFullScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imlTabFileUI As System.Windows.Forms.ImageList
    Friend WithEvents mnuHelpSpecialUpgradeOffer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTwitter As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' NotifyIcon shows the application in the notification area; the tray menu and its Open and
    ''' Exit items are declared right after it.
    ''' </summary>
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TrayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTrayOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTrayExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctlMessagePanel As lorsarex.ctlLicPanel
    Friend WithEvents mnuToolsRegistryEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectFontVendor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabSearch As System.Windows.Forms.TabPage
    Friend WithEvents ctlFontSearch As lorsarex.ctlFontSearch
    Friend WithEvents mnuViewSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSearchFontProperties As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' One column-selection item is declared per view: installed, font files, font groups and
    ''' search.
    ''' </summary>
    Friend WithEvents mnuViewInstalledSelectColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFilesSelectColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontGroupsSelectColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSearchSelectColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsFontIndexStatus As System.Windows.Forms.ToolStripMenuItem

#Region "Declarations"


    'Form Declaration
    '---------------------------------------------------------
    Private _Logger As cLogger
    ''' <summary>
    ''' Held as a form-level field so any method of the form can reach the splash window after it is
    ''' assigned.
    ''' </summary>
    Private _Splash As frmSplash

    'Single Char Globals
    '--------------------------------------------------------

    Private moFullscreen As cFullScreen
#End Region

End Class
End Namespace
