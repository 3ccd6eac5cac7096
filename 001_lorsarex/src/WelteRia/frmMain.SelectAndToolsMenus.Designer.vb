Namespace WelteRia
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuSelectByStyle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleRegular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectStyleBoldItalic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectByFileType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFileFormatTrueType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFileFormatOpenType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFileFormatType1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabKeyboard As System.Windows.Forms.TabPage
    Friend WithEvents tabInfo As System.Windows.Forms.TabPage
    Friend WithEvents ctlFontFiles As WelteRia.ctlFontFiles
    Friend WithEvents CtlTabFontInfo As WelteRia.ctlTabFontInfo
    Friend WithEvents CtlTabSingleChar As WelteRia.ctlTabSingle
    Friend WithEvents ctlTabMultiChar As WelteRia.ctlTabMulti
    Friend WithEvents ctlTabText As WelteRia.ctlTabSampleText
    Friend WithEvents tabCompare As System.Windows.Forms.TabPage
    Friend WithEvents ctlTabCompareFonts As WelteRia.ctlTabCompareFonts
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsFontsFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsFontGroupsFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsControlPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCharacterMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbControlPanel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCharMap As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsLabel1 As System.Windows.Forms.ToolStripStatusLabel

End Class
End Namespace
