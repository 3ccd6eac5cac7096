Namespace lorsarex
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsbControlPanel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCharMap As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ctlInstalledFonts As lorsarex.ctlInstalledFonts
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInstalledFonts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInstalledFontProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFilesFontProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpFAQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpHomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePrinterSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpLicenseInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpObtainLicenseKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpEnterLicenseKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpLicenseLine As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsReg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ctlTabKeyboard As lorsarex.ctlTabKeyboard
    Friend WithEvents mnuFilePrintAllFontsInFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintNew As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbPrinterSetupDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintAllFontsInFolderDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuToolsLogFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpOrderFormPayPal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabFontGroups As System.Windows.Forms.TabPage
End Class
End Namespace
