Namespace lorsarex
Partial Class ctlFontFiles
    Inherits UserControl

    Friend WithEvents mnuSelectFamilySerif As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As ToolStripMenuItem
    Friend WithEvents mnuSelectFontVendor As ToolStripMenuItem
    Friend WithEvents ctlFLV As ctlFontListview
    Friend WithEvents TableLayoutPanelTop As TableLayoutPanel
    Friend WithEvents ctlPath As ctlPathControl
    Friend WithEvents chkIncludeSub As CheckBox
    Friend WithEvents lvTree As LogicNP.FolderViewControl.FolderView
    Friend WithEvents mnuSelectColumns As ToolStripMenuItem
    Private WithEvents _EnumFontFolder As cEnumFontFolder
    Private WithEvents _Progress As frmRefreshFonts

    Public Event eControlLoading As eControlLoadingEventHandler
    Public Event eFontSelectionChanged As eFontSelectionChangedEventHandler
    Public Event FontCheckChanged As FontCheckChangedEventHandler
    Public Event eFolderPathChanged As eFolderPathChangedEventHandler
    Public Event ePropertyPanelClosed As ePropertyPanelClosedEventHandler
    Public Event eFinishedReadingFonts As eFinishedReadingFontsEventHandler
    Public Event eFinishedSelectingFonts As eFinishedSelectingFontsEventHandler
    Public Event eMnuSelectAll_Click As eMnuSelectAll_ClickEventHandler
    Public Event emnuSelectFontName_Click As emnuSelectFontName_ClickEventHandler
    Public Event emnuSelectFontVendor_Click As emnuSelectFontVendor_ClickEventHandler
    Public Event emnuSelectStyleRegular_Click As emnuSelectStyleRegular_ClickEventHandler
    Public Event emnuSelectStyleBold_Click As emnuSelectStyleBold_ClickEventHandler
    Public Event emnuSelectStyleItalic_Click As emnuSelectStyleItalic_ClickEventHandler
End Class
End Namespace
