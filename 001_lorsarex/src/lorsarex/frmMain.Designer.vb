Namespace lorsarex
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents tabFonts As System.Windows.Forms.TabControl
    Friend WithEvents tabInstalled As System.Windows.Forms.TabPage
    Friend WithEvents tabFontFiles As System.Windows.Forms.TabPage
    Friend WithEvents pnlCenter As System.Windows.Forms.Panel
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabSingleChar As System.Windows.Forms.TabPage
    Friend WithEvents tabMultiChar As System.Windows.Forms.TabPage
    Friend WithEvents splitterLeft As System.Windows.Forms.Splitter
    Friend WithEvents tabText As System.Windows.Forms.TabPage
    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileInstallFonts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileUninstallFonts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveFontListTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbInstallFonts As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUninstallFonts As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsRefreshFontList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharNumbers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharAccents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharSymbols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharExclamation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharQuestion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharQuote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharDollar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharPound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharTM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharCopyright As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharEuro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharRegistered As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharBullet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharQuotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharFractions As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
