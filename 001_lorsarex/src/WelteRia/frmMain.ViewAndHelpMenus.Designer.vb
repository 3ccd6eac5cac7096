Namespace WelteRia
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ctlInstalledFonts As WelteRia.ctlInstalledFonts
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInstalledFonts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInstalledFontProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInstalledResourceCols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFilesFontProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFilesResourceCols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsLabel2 As ToolStripStatusLabel
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpFAQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpHomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpBlog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePrinterSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpLicenseInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpObtainLicenseKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpEnterLicenseKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpLicenseLine As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsReg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ctlTabKeyboard As WelteRia.ctlTabKeyboard
    Friend WithEvents mnuFilePrintAllFontsInFolder As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsbPrintNew As ToolStripSplitButton
    Friend WithEvents tsbPrinterSetupDD As ToolStripMenuItem
    Friend WithEvents tsbPrintAllFontsInFolderDD As ToolStripMenuItem
    Friend WithEvents tsbPrintDD As ToolStripMenuItem
    Friend WithEvents tsbHelp As ToolStripButton
    Friend WithEvents mnuToolsLogFolder As ToolStripMenuItem
    Friend WithEvents mnuHelpOrderFormPayPal As ToolStripMenuItem
    Friend WithEvents tabFontGroups As TabPage
End Class
End Namespace
