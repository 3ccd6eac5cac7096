Namespace lorsarex
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ctlFontGroups As ctlFontFiles
    Friend WithEvents mnuViewFontGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontGroupsFontProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCopy As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsCopyDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMoveDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCopyToGroup As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsCopyToGroupDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMoveToGroupDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditMoveToFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyToFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditMoveToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyFontList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharAmp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpNeedFonts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpCheckForUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectFamily As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabCompareSelected As System.Windows.Forms.TabPage
    Friend WithEvents ctlTabCompareSelected As ctlTabCompareFonts
    Friend WithEvents tsFullscreen As System.Windows.Forms.ToolStripButton

End Class
End Namespace
