Namespace WelteRia
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.tabFonts = New System.Windows.Forms.TabControl
        Me.tabInstalled = New System.Windows.Forms.TabPage
        Me.ctlInstalledFonts = New ctlInstalledFonts
        Me.tabFontFiles = New System.Windows.Forms.TabPage
        Me.ctlFontFiles = New ctlFontFiles
        Me.tabFontGroups = New System.Windows.Forms.TabPage
        Me.ctlFontGroups = New ctlFontFiles
        Me.splitterLeft = New System.Windows.Forms.Splitter
        Me.pnlCenter = New System.Windows.Forms.Panel
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tabSingleChar = New System.Windows.Forms.TabPage
        Me.CtlTabSingleChar = New ctlTabSingle
        Me.tabMultiChar = New System.Windows.Forms.TabPage
        Me.ctlTabMultiChar = New ctlTabMulti
        Me.tabText = New System.Windows.Forms.TabPage
        Me.ctlTabText = New ctlTabSampleText
        Me.tabKeyboard = New System.Windows.Forms.TabPage
        Me.ctlTabKeyboard = New ctlTabKeyboard
        Me.tabInfo = New System.Windows.Forms.TabPage
        Me.CtlTabFontInfo = New ctlTabFontInfo
        Me.tabCompare = New System.Windows.Forms.TabPage
        Me.ctlTabCompareFonts = New ctlTabCompareFonts
        Me.tabCompareSelected = New System.Windows.Forms.TabPage
        Me.ctlTabCompareSelected = New ctlTabCompareFonts
        Me.mnuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileInstallFonts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileUninstallFonts = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileSaveFontListTS = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFilePrinterSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrintAllFontsInFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCopyFontList = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditCopyToFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditMoveToFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditMoveToFontGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCopyToFontGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewInstalledFonts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewInstalledFontProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewInstalledFontFamilyCol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewInstalledResourceCols = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontFilesFontProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontFilesFontFamilyCol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontFilesResourceCols = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontGroups = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontGroupsFontProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontGroupsFontFamilyCol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFontGroupsResourceCols = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFontName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectByStyle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleRegular = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleBold = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleItalic = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectStyleBoldItalic = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectByFileType = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFileFormatTrueType = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFileFormatOpenType = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFileFormatType1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamily = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilyDecorative = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilyMonospaced = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilySansSerif = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilySerif = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilyScript = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectFamilySymbol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectNone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharUpper = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharLower = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharNumbers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharAccents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharSymbols = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharExclamation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharQuestion = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharQuote = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharAmp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharDollar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharPound = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharEuro = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharTM = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharCopyright = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharRegistered = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharBullet = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharQuotes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharFractions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsRefreshFontList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsFontsFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsFontGroupsFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsLogFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsControlPanel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsCharacterMap = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpFAQ = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpHomePage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpBlog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpNeedFonts = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpCheckForUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpLicenseInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpObtainLicenseKey = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpOrderFormPayPal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpEnterLicenseKey = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpLicenseLine = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpTest = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.tsLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.tsReg = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbPrintNew = New System.Windows.Forms.ToolStripSplitButton
        Me.tsbPrintDD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbPrintAllFontsInFolderDD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbPrinterSetupDD = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbInstallFonts = New System.Windows.Forms.ToolStripButton
        Me.tsbUninstallFonts = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsCopy = New System.Windows.Forms.ToolStripSplitButton
        Me.tsCopyDD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMoveDD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsCopyToGroup = New System.Windows.Forms.ToolStripSplitButton
        Me.tsCopyToGroupDD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMoveToGroupDD = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbProperties = New System.Windows.Forms.ToolStripButton
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbControlPanel = New System.Windows.Forms.ToolStripButton
        Me.tsbCharMap = New System.Windows.Forms.ToolStripButton
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton
        Me.pnlLeft.SuspendLayout()
        Me.tabFonts.SuspendLayout()
        Me.tabInstalled.SuspendLayout()
        Me.tabFontFiles.SuspendLayout()
        Me.tabFontGroups.SuspendLayout()
        Me.pnlCenter.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabSingleChar.SuspendLayout()
        Me.tabMultiChar.SuspendLayout()
        Me.tabText.SuspendLayout()
        Me.tabKeyboard.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.tabCompare.SuspendLayout()
        Me.tabCompareSelected.SuspendLayout()
        Me.mnuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLeft.Controls.Add(Me.tabFonts)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 49)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlLeft.Size = New System.Drawing.Size(176, 515)
        Me.pnlLeft.TabIndex = 14
        '
        'tabFonts
        '
        Me.tabFonts.Controls.Add(Me.tabInstalled)
        Me.tabFonts.Controls.Add(Me.tabFontFiles)
        Me.tabFonts.Controls.Add(Me.tabFontGroups)
        Me.tabFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabFonts.Location = New System.Drawing.Point(3, 3)
        Me.tabFonts.Name = "tabFonts"
        Me.tabFonts.Padding = New System.Drawing.Point(6, 5)
        Me.tabFonts.SelectedIndex = 0
        Me.tabFonts.Size = New System.Drawing.Size(166, 505)
        Me.tabFonts.TabIndex = 0
        '
        'tabInstalled
        '
        Me.tabInstalled.Controls.Add(Me.ctlInstalledFonts)
        Me.tabInstalled.Location = New System.Drawing.Point(4, 26)
        Me.tabInstalled.Name = "tabInstalled"
        Me.tabInstalled.Padding = New System.Windows.Forms.Padding(2)
        Me.tabInstalled.Size = New System.Drawing.Size(158, 475)
        Me.tabInstalled.TabIndex = 0
        Me.tabInstalled.Text = "Installed Fonts"
        Me.tabInstalled.UseVisualStyleBackColor = True
        '
        'ctlInstalledFonts
        '
        Me.ctlInstalledFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlInstalledFonts.EnumFonts = Nothing
        Me.ctlInstalledFonts.FontPropertiesVisible = True
        Me.ctlInstalledFonts.IsMassSelecting = False
        Me.ctlInstalledFonts.Location = New System.Drawing.Point(2, 2)
        Me.ctlInstalledFonts.Name = "ctlInstalledFonts"
        Me.ctlInstalledFonts.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.ctlInstalledFonts.pLogger = Nothing
        Me.ctlInstalledFonts.ReadMode = WelteRia.FontReadMode.Initial
        Me.ctlInstalledFonts.Size = New System.Drawing.Size(154, 471)
        Me.ctlInstalledFonts.SplashScreen = Nothing
        Me.ctlInstalledFonts.TabIndex = 0
        '
        'tabFontFiles
        '
        Me.tabFontFiles.Controls.Add(Me.ctlFontFiles)
        Me.tabFontFiles.Location = New System.Drawing.Point(4, 26)
        Me.tabFontFiles.Name = "tabFontFiles"
        Me.tabFontFiles.Padding = New System.Windows.Forms.Padding(2)
        Me.tabFontFiles.Size = New System.Drawing.Size(158, 475)
        Me.tabFontFiles.TabIndex = 1
        Me.tabFontFiles.Text = "Font Files"
        Me.tabFontFiles.UseVisualStyleBackColor = True
        '
        'ctlFontFiles
        '
        Me.ctlFontFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFontFiles.EnumFontFolder = Nothing
        Me.ctlFontFiles.FontPropertiesVisible = True
        Me.ctlFontFiles.IsMassSelecting = False
        Me.ctlFontFiles.Location = New System.Drawing.Point(2, 2)
        Me.ctlFontFiles.Mode = WelteRia.FontListSelection.UninstalledFonts
        Me.ctlFontFiles.Name = "ctlFontFiles"
        Me.ctlFontFiles.oLogger = Nothing
        Me.ctlFontFiles.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.ctlFontFiles.Size = New System.Drawing.Size(154, 471)
        Me.ctlFontFiles.TabIndex = 0
        '
        'tabFontGroups
        '
        Me.tabFontGroups.Controls.Add(Me.ctlFontGroups)
        Me.tabFontGroups.Location = New System.Drawing.Point(4, 26)
        Me.tabFontGroups.Name = "tabFontGroups"
        Me.tabFontGroups.Padding = New System.Windows.Forms.Padding(2)
        Me.tabFontGroups.Size = New System.Drawing.Size(158, 475)
        Me.tabFontGroups.TabIndex = 2
        Me.tabFontGroups.Text = "Font Groups"
        Me.tabFontGroups.UseVisualStyleBackColor = True
        '
        'ctlFontGroups
        '
        Me.ctlFontGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFontGroups.EnumFontFolder = Nothing
        Me.ctlFontGroups.FontPropertiesVisible = True
        Me.ctlFontGroups.IsMassSelecting = False
        Me.ctlFontGroups.Location = New System.Drawing.Point(2, 2)
        Me.ctlFontGroups.Mode = WelteRia.FontListSelection.FontGroups
        Me.ctlFontGroups.Name = "ctlFontGroups"
        Me.ctlFontGroups.oLogger = Nothing
        Me.ctlFontGroups.Padding = New System.Windows.Forms.Padding(0, 18, 0, 0)
        Me.ctlFontGroups.Size = New System.Drawing.Size(154, 471)
        Me.ctlFontGroups.TabIndex = 0
        '
        'splitterLeft
        '
        Me.splitterLeft.Location = New System.Drawing.Point(176, 49)
        Me.splitterLeft.Name = "splitterLeft"
        Me.splitterLeft.Size = New System.Drawing.Size(5, 515)
        Me.splitterLeft.TabIndex = 15
        Me.splitterLeft.TabStop = False
        '
        'pnlCenter
        '
        Me.pnlCenter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCenter.Controls.Add(Me.tabMain)
        Me.pnlCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCenter.Location = New System.Drawing.Point(181, 49)
        Me.pnlCenter.Name = "pnlCenter"
        Me.pnlCenter.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlCenter.Size = New System.Drawing.Size(699, 515)
        Me.pnlCenter.TabIndex = 16
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabSingleChar)
        Me.tabMain.Controls.Add(Me.tabMultiChar)
        Me.tabMain.Controls.Add(Me.tabText)
        Me.tabMain.Controls.Add(Me.tabKeyboard)
        Me.tabMain.Controls.Add(Me.tabInfo)
        Me.tabMain.Controls.Add(Me.tabCompare)
        Me.tabMain.Controls.Add(Me.tabCompareSelected)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(3, 3)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Drawing.Point(6, 5)
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(689, 505)
        Me.tabMain.TabIndex = 13
        '
        'tabSingleChar
        '
        Me.tabSingleChar.Controls.Add(Me.CtlTabSingleChar)
        Me.tabSingleChar.Location = New System.Drawing.Point(4, 26)
        Me.tabSingleChar.Name = "tabSingleChar"
        Me.tabSingleChar.Padding = New System.Windows.Forms.Padding(2)
        Me.tabSingleChar.Size = New System.Drawing.Size(681, 475)
        Me.tabSingleChar.TabIndex = 0
        Me.tabSingleChar.Text = "Single Character"
        Me.tabSingleChar.UseVisualStyleBackColor = True
        '
        'CtlTabSingleChar
        '
        Me.CtlTabSingleChar.BackColor = System.Drawing.Color.Transparent
        Me.CtlTabSingleChar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlTabSingleChar.Location = New System.Drawing.Point(2, 2)
        Me.CtlTabSingleChar.Name = "CtlTabSingleChar"
        Me.CtlTabSingleChar.pCharacterMapID = WelteRia.eCharacterMap.western_1252
        Me.CtlTabSingleChar.pCharacterSet = CType(0, Short)
        Me.CtlTabSingleChar.pCharVal = 65
        Me.CtlTabSingleChar.pFontFamily = Nothing
        Me.CtlTabSingleChar.pPointSize = 120
        Me.CtlTabSingleChar.pTitleBarText = "Font Title Goes Here"
        Me.CtlTabSingleChar.Size = New System.Drawing.Size(677, 471)
        Me.CtlTabSingleChar.TabIndex = 2
        '
        'tabMultiChar
        '
        Me.tabMultiChar.Controls.Add(Me.ctlTabMultiChar)
        Me.tabMultiChar.Location = New System.Drawing.Point(4, 26)
        Me.tabMultiChar.Name = "tabMultiChar"
        Me.tabMultiChar.Padding = New System.Windows.Forms.Padding(2)
        Me.tabMultiChar.Size = New System.Drawing.Size(681, 475)
        Me.tabMultiChar.TabIndex = 1
        Me.tabMultiChar.Text = "Character Set"
        Me.tabMultiChar.UseVisualStyleBackColor = True
        '
        'ctlTabMultiChar
        '
        Me.ctlTabMultiChar.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabMultiChar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTabMultiChar.Location = New System.Drawing.Point(2, 2)
        Me.ctlTabMultiChar.Name = "ctlTabMultiChar"
        Me.ctlTabMultiChar.pCharacterMapID = WelteRia.eCharacterMap.western_1252
        Me.ctlTabMultiChar.pCharVal = 65
        Me.ctlTabMultiChar.pGridSize = 4
        Me.ctlTabMultiChar.pPointSize = 120
        Me.ctlTabMultiChar.pTitleBarText = "Font Title Goes Here"
        Me.ctlTabMultiChar.Size = New System.Drawing.Size(677, 471)
        Me.ctlTabMultiChar.TabIndex = 0
        '
        'tabText
        '
        Me.tabText.Controls.Add(Me.ctlTabText)
        Me.tabText.Location = New System.Drawing.Point(4, 26)
        Me.tabText.Name = "tabText"
        Me.tabText.Padding = New System.Windows.Forms.Padding(2)
        Me.tabText.Size = New System.Drawing.Size(681, 475)
        Me.tabText.TabIndex = 2
        Me.tabText.Text = "Sample Text"
        Me.tabText.UseVisualStyleBackColor = True
        '
        'ctlTabText
        '
        Me.ctlTabText.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTabText.Location = New System.Drawing.Point(2, 2)
        Me.ctlTabText.Name = "ctlTabText"
        Me.ctlTabText.pPointSize = 120
        Me.ctlTabText.pSampleText = resources.GetString("ctlTabText.pSampleText")
        Me.ctlTabText.pTitleBarText = "Font Title Goes Here"
        Me.ctlTabText.Size = New System.Drawing.Size(677, 471)
        Me.ctlTabText.TabIndex = 0
        '
        'tabKeyboard
        '
        Me.tabKeyboard.Controls.Add(Me.ctlTabKeyboard)
        Me.tabKeyboard.Location = New System.Drawing.Point(4, 26)
        Me.tabKeyboard.Name = "tabKeyboard"
        Me.tabKeyboard.Padding = New System.Windows.Forms.Padding(2)
        Me.tabKeyboard.Size = New System.Drawing.Size(681, 475)
        Me.tabKeyboard.TabIndex = 3
        Me.tabKeyboard.Text = "Keyboard"
        Me.tabKeyboard.UseVisualStyleBackColor = True
        '
        'ctlTabKeyboard
        '
        Me.ctlTabKeyboard.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabKeyboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTabKeyboard.Location = New System.Drawing.Point(2, 2)
        Me.ctlTabKeyboard.Name = "ctlTabKeyboard"
        Me.ctlTabKeyboard.pTitleBarText = "Font Title Goes Here"
        Me.ctlTabKeyboard.Size = New System.Drawing.Size(677, 471)
        Me.ctlTabKeyboard.TabIndex = 0
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.CtlTabFontInfo)
        Me.tabInfo.Location = New System.Drawing.Point(4, 26)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.tabInfo.Size = New System.Drawing.Size(681, 475)
        Me.tabInfo.TabIndex = 4
        Me.tabInfo.Text = "Font Information"
        Me.tabInfo.UseVisualStyleBackColor = True
        '
        'CtlTabFontInfo
        '
        Me.CtlTabFontInfo.BackColor = System.Drawing.Color.Transparent
        Me.CtlTabFontInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlTabFontInfo.Location = New System.Drawing.Point(2, 2)
        Me.CtlTabFontInfo.Name = "CtlTabFontInfo"
        Me.CtlTabFontInfo.pFontFamily = Nothing
        Me.CtlTabFontInfo.pPointSize = 120
        Me.CtlTabFontInfo.pSampleText = resources.GetString("CtlTabFontInfo.pSampleText")
        Me.CtlTabFontInfo.pTitleBarText = "Font Title Goes Here"
        Me.CtlTabFontInfo.Size = New System.Drawing.Size(677, 471)
        Me.CtlTabFontInfo.TabIndex = 0
        '
        'tabCompare
        '
        Me.tabCompare.Controls.Add(Me.ctlTabCompareFonts)
        Me.tabCompare.Location = New System.Drawing.Point(4, 26)
        Me.tabCompare.Name = "tabCompare"
        Me.tabCompare.Padding = New System.Windows.Forms.Padding(2)
        Me.tabCompare.Size = New System.Drawing.Size(681, 475)
        Me.tabCompare.TabIndex = 5
        Me.tabCompare.Text = "Font List"
        Me.tabCompare.UseVisualStyleBackColor = True
        '
        'ctlTabCompareFonts
        '
        Me.ctlTabCompareFonts.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabCompareFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTabCompareFonts.Location = New System.Drawing.Point(2, 2)
        Me.ctlTabCompareFonts.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlTabCompareFonts.Name = "ctlTabCompareFonts"
        Me.ctlTabCompareFonts.pCompareMode = WelteRia.ctlTabCompareFonts.CompareMode.CompareAll
        Me.ctlTabCompareFonts.pEnumFontFolder = Nothing
        Me.ctlTabCompareFonts.pFontFamily = Nothing
        Me.ctlTabCompareFonts.pFontFamilyCollection = Nothing
        Me.ctlTabCompareFonts.pFontList = Nothing
        Me.ctlTabCompareFonts.pFontListSelection = WelteRia.FontListSelection.InstalledFonts
        Me.ctlTabCompareFonts.pIsDirty = True
        Me.ctlTabCompareFonts.pNoFontsMessage = "There are no fonts in this folder."
        Me.ctlTabCompareFonts.pNoFontsPanelVisible = False
        Me.ctlTabCompareFonts.pPointSize = 24
        Me.ctlTabCompareFonts.pSampleText = "@fontname"
        Me.ctlTabCompareFonts.pTitleBarText = "No fonts in folder"
        Me.ctlTabCompareFonts.Size = New System.Drawing.Size(677, 471)
        Me.ctlTabCompareFonts.TabIndex = 0
        '
        'tabCompareSelected
        '
        Me.tabCompareSelected.Controls.Add(Me.ctlTabCompareSelected)
        Me.tabCompareSelected.Location = New System.Drawing.Point(4, 26)
        Me.tabCompareSelected.Name = "tabCompareSelected"
        Me.tabCompareSelected.Padding = New System.Windows.Forms.Padding(2)
        Me.tabCompareSelected.Size = New System.Drawing.Size(681, 475)
        Me.tabCompareSelected.TabIndex = 6
        Me.tabCompareSelected.Text = "Compare Selected Fonts"
        Me.tabCompareSelected.UseVisualStyleBackColor = True
        '
        'ctlTabCompareSelected
        '
        Me.ctlTabCompareSelected.BackColor = System.Drawing.Color.Transparent
        Me.ctlTabCompareSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTabCompareSelected.Location = New System.Drawing.Point(2, 2)
        Me.ctlTabCompareSelected.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlTabCompareSelected.Name = "ctlTabCompareSelected"
        Me.ctlTabCompareSelected.pCompareMode = WelteRia.ctlTabCompareFonts.CompareMode.CompareSelected
        Me.ctlTabCompareSelected.pEnumFontFolder = Nothing
        Me.ctlTabCompareSelected.pFontFamily = Nothing
        Me.ctlTabCompareSelected.pFontFamilyCollection = Nothing
        Me.ctlTabCompareSelected.pFontList = Nothing
        Me.ctlTabCompareSelected.pFontListSelection = WelteRia.FontListSelection.InstalledFonts
        Me.ctlTabCompareSelected.pIsDirty = True
        Me.ctlTabCompareSelected.pNoFontsMessage = "There are no selected fonts."
        Me.ctlTabCompareSelected.pNoFontsPanelVisible = False
        Me.ctlTabCompareSelected.pPointSize = 24
        Me.ctlTabCompareSelected.pSampleText = "@fontname"
        Me.ctlTabCompareSelected.pTitleBarText = "No fonts selected"
        Me.ctlTabCompareSelected.Size = New System.Drawing.Size(677, 471)
        Me.ctlTabCompareSelected.TabIndex = 0
        '
        'mnuStrip
        '
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuSelect, Me.mnuChar, Me.mnuTools, Me.mnuHelp})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnuStrip.Size = New System.Drawing.Size(880, 24)
        Me.mnuStrip.TabIndex = 17
        Me.mnuStrip.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileInstallFonts, Me.mnuFileUninstallFonts, Me.ToolStripSeparator1, Me.mnuFileSaveFontListTS, Me.ToolStripSeparator2, Me.mnuFilePrinterSetup, Me.mnuFilePrintAllFontsInFolder, Me.mnuFilePrint, Me.ToolStripSeparator3, Me.mnuFileProperties, Me.ToolStripSeparator4, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileInstallFonts
        '
        Me.mnuFileInstallFonts.Image = CType(resources.GetObject("mnuFileInstallFonts.Image"), System.Drawing.Image)
        Me.mnuFileInstallFonts.Name = "mnuFileInstallFonts"
        Me.mnuFileInstallFonts.Size = New System.Drawing.Size(198, 22)
        Me.mnuFileInstallFonts.Text = "&Install Fonts..."
        '
        'mnuFileUninstallFonts
        '
        Me.mnuFileUninstallFonts.Name = "mnuFileUninstallFonts"
        Me.mnuFileUninstallFonts.Size = New System.Drawing.Size(198, 22)
        Me.mnuFileUninstallFonts.Text = "&Uninstall Fonts..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(195, 6)
        '
        'mnuFileSaveFontListTS
        '
        Me.mnuFileSaveFontListTS.Name = "mnuFileSaveFontListTS"
        Me.mnuFileSaveFontListTS.Size = New System.Drawing.Size(198, 22)
        Me.mnuFileSaveFontListTS.Text = "&Save Font List..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        'mnuFilePrinterSetup
        '
        Me.mnuFilePrinterSetup.Name = "mnuFilePrinterSetup"
        Me.mnuFilePrinterSetup.Size = New System.Drawing.Size(198, 22)
        Me.mnuFilePrinterSetup.Text = "Printer Setup..."
        '
        'mnuFilePrintAllFontsInFolder
        '
        Me.mnuFilePrintAllFontsInFolder.Name = "mnuFilePrintAllFontsInFolder"
        Me.mnuFilePrintAllFontsInFolder.Size = New System.Drawing.Size(198, 22)
        Me.mnuFilePrintAllFontsInFolder.Text = "Print All Fonts In Folder..."
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Image = CType(resources.GetObject("mnuFilePrint.Image"), System.Drawing.Image)
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFilePrint.Size = New System.Drawing.Size(198, 22)
        Me.mnuFilePrint.Text = "&Print..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(195, 6)
        '
        'mnuFileProperties
        '
        Me.mnuFileProperties.Name = "mnuFileProperties"
        Me.mnuFileProperties.Size = New System.Drawing.Size(198, 22)
        Me.mnuFileProperties.Text = "Proper&ties"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(195, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(198, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCopy, Me.mnuEditCopyFontList, Me.ToolStripSeparator13, Me.mnuEditDelete, Me.ToolStripSeparator14, Me.mnuEditCopyToFolder, Me.mnuEditMoveToFolder, Me.ToolStripSeparator15, Me.mnuEditCopyToFontGroup, Me.mnuEditMoveToFontGroup})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(37, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditCopy.Text = "&Copy Character"
        '
        'mnuEditCopyFontList
        '
        Me.mnuEditCopyFontList.Name = "mnuEditCopyFontList"
        Me.mnuEditCopyFontList.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditCopyFontList.Text = "Copy Font &List..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(248, 6)
        '
        'mnuEditDelete
        '
        Me.mnuEditDelete.Name = "mnuEditDelete"
        Me.mnuEditDelete.ShortcutKeyDisplayString = "Del"
        Me.mnuEditDelete.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditDelete.Text = "&Delete..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(248, 6)
        '
        'mnuEditCopyToFolder
        '
        Me.mnuEditCopyToFolder.Name = "mnuEditCopyToFolder"
        Me.mnuEditCopyToFolder.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuEditCopyToFolder.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditCopyToFolder.Text = "Cop&y to Folder..."
        '
        'mnuEditMoveToFolder
        '
        Me.mnuEditMoveToFolder.Name = "mnuEditMoveToFolder"
        Me.mnuEditMoveToFolder.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuEditMoveToFolder.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditMoveToFolder.Text = "&Move to Folder..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(248, 6)
        '
        'mnuEditMoveToFontGroup
        '
        Me.mnuEditMoveToFontGroup.Name = "mnuEditMoveToFontGroup"
        Me.mnuEditMoveToFontGroup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuEditMoveToFontGroup.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditMoveToFontGroup.Text = "Move to Font &Group..."
        '
        'mnuEditCopyToFontGroup
        '
        Me.mnuEditCopyToFontGroup.Name = "mnuEditCopyToFontGroup"
        Me.mnuEditCopyToFontGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuEditCopyToFontGroup.Size = New System.Drawing.Size(251, 22)
        Me.mnuEditCopyToFontGroup.Text = "Copy to Font G&roup..."
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewInstalledFonts, Me.mnuViewFontFiles, Me.mnuViewFontGroups})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(41, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuViewInstalledFonts
        '
        Me.mnuViewInstalledFonts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewInstalledFontProperties, Me.mnuViewInstalledFontFamilyCol, Me.mnuViewInstalledResourceCols})
        Me.mnuViewInstalledFonts.Name = "mnuViewInstalledFonts"
        Me.mnuViewInstalledFonts.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewInstalledFonts.Text = "Installed Fonts"
        '
        'mnuViewInstalledFontProperties
        '
        Me.mnuViewInstalledFontProperties.Name = "mnuViewInstalledFontProperties"
        Me.mnuViewInstalledFontProperties.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewInstalledFontProperties.Text = "Properties Panel"
        '
        'mnuViewInstalledFontFamilyCol
        '
        Me.mnuViewInstalledFontFamilyCol.Name = "mnuViewInstalledFontFamilyCol"
        Me.mnuViewInstalledFontFamilyCol.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewInstalledFontFamilyCol.Text = "Font Family Column"
        '
        'mnuViewInstalledResourceCols
        '
        Me.mnuViewInstalledResourceCols.Name = "mnuViewInstalledResourceCols"
        Me.mnuViewInstalledResourceCols.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewInstalledResourceCols.Text = "Resource File Columns"
        '
        'mnuViewFontFiles
        '
        Me.mnuViewFontFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFontFilesFontProperties, Me.mnuViewFontFilesFontFamilyCol, Me.mnuViewFontFilesResourceCols})
        Me.mnuViewFontFiles.Name = "mnuViewFontFiles"
        Me.mnuViewFontFiles.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewFontFiles.Text = "Font Files"
        '
        'mnuViewFontFilesFontProperties
        '
        Me.mnuViewFontFilesFontProperties.Name = "mnuViewFontFilesFontProperties"
        Me.mnuViewFontFilesFontProperties.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewFontFilesFontProperties.Text = "Properties Panel"
        '
        'mnuViewFontFilesFontFamilyCol
        '
        Me.mnuViewFontFilesFontFamilyCol.Name = "mnuViewFontFilesFontFamilyCol"
        Me.mnuViewFontFilesFontFamilyCol.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewFontFilesFontFamilyCol.Text = "Font Family Column"
        '
        'mnuViewFontFilesResourceCols
        '
        Me.mnuViewFontFilesResourceCols.Name = "mnuViewFontFilesResourceCols"
        Me.mnuViewFontFilesResourceCols.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewFontFilesResourceCols.Text = "Resource File Columns"
        '
        'mnuViewFontGroups
        '
        Me.mnuViewFontGroups.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFontGroupsFontProperties, Me.mnuViewFontGroupsFontFamilyCol, Me.mnuViewFontGroupsResourceCols})
        Me.mnuViewFontGroups.Name = "mnuViewFontGroups"
        Me.mnuViewFontGroups.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewFontGroups.Text = "Font Groups"
        '
        'mnuViewFontGroupsFontProperties
        '
        Me.mnuViewFontGroupsFontProperties.Name = "mnuViewFontGroupsFontProperties"
        Me.mnuViewFontGroupsFontProperties.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewFontGroupsFontProperties.Text = "Properties Panel"
        '
        'mnuViewFontGroupsFontFamilyCol
        '
        Me.mnuViewFontGroupsFontFamilyCol.Name = "mnuViewFontGroupsFontFamilyCol"
        Me.mnuViewFontGroupsFontFamilyCol.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewFontGroupsFontFamilyCol.Text = "Font Family Column"
        '
        'mnuViewFontGroupsResourceCols
        '
        Me.mnuViewFontGroupsResourceCols.Name = "mnuViewFontGroupsResourceCols"
        Me.mnuViewFontGroupsResourceCols.Size = New System.Drawing.Size(181, 22)
        Me.mnuViewFontGroupsResourceCols.Text = "Resource File Columns"
        '
        'mnuSelect
        '
        Me.mnuSelect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuSelectFontName, Me.mnuSelectByStyle, Me.mnuSelectByFileType, Me.mnuSelectFamily, Me.mnuSelectNone})
        Me.mnuSelect.Name = "mnuSelect"
        Me.mnuSelect.Size = New System.Drawing.Size(48, 20)
        Me.mnuSelect.Text = "&Select"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(174, 22)
        Me.mnuSelectAll.Text = "Select &All"
        '
        'mnuSelectFontName
        '
        Me.mnuSelectFontName.Name = "mnuSelectFontName"
        Me.mnuSelectFontName.Size = New System.Drawing.Size(174, 22)
        Me.mnuSelectFontName.Text = "FontName"
        '
        'mnuSelectByStyle
        '
        Me.mnuSelectByStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectStyleRegular, Me.mnuSelectStyleBold, Me.mnuSelectStyleItalic, Me.mnuSelectStyleBoldItalic})
        Me.mnuSelectByStyle.Name = "mnuSelectByStyle"
        Me.mnuSelectByStyle.Size = New System.Drawing.Size(174, 22)
        Me.mnuSelectByStyle.Text = "Select by St&yle"
        '
        'mnuSelectStyleRegular
        '
        Me.mnuSelectStyleRegular.Name = "mnuSelectStyleRegular"
        Me.mnuSelectStyleRegular.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleRegular.Text = "&Regular"
        '
        'mnuSelectStyleBold
        '
        Me.mnuSelectStyleBold.Name = "mnuSelectStyleBold"
        Me.mnuSelectStyleBold.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleBold.Text = "&Bold"
        '
        'mnuSelectStyleItalic
        '
        Me.mnuSelectStyleItalic.Name = "mnuSelectStyleItalic"
        Me.mnuSelectStyleItalic.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleItalic.Text = "&Italic"
        '
        'mnuSelectStyleBoldItalic
        '
        Me.mnuSelectStyleBoldItalic.Name = "mnuSelectStyleBoldItalic"
        Me.mnuSelectStyleBoldItalic.Size = New System.Drawing.Size(120, 22)
        Me.mnuSelectStyleBoldItalic.Text = "B&old Italic"
        '
        'mnuSelectByFileType
        '
        Me.mnuSelectByFileType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectFileFormatTrueType, Me.mnuSelectFileFormatOpenType, Me.mnuSelectFileFormatType1})
        Me.mnuSelectByFileType.Name = "mnuSelectByFileType"
        Me.mnuSelectByFileType.Size = New System.Drawing.Size(174, 22)
        Me.mnuSelectByFileType.Text = "Select by F&ile Format"
        '
        'mnuSelectFileFormatTrueType
        '
        Me.mnuSelectFileFormatTrueType.Name = "mnuSelectFileFormatTrueType"
        Me.mnuSelectFileFormatTrueType.Size = New System.Drawing.Size(124, 22)
        Me.mnuSelectFileFormatTrueType.Text = "&TrueType"
        '
        'mnuSelectFileFormatOpenType
        '
        Me.mnuSelectFileFormatOpenType.Name = "mnuSelectFileFormatOpenType"
        Me.mnuSelectFileFormatOpenType.Size = New System.Drawing.Size(124, 22)
        Me.mnuSelectFileFormatOpenType.Text = "&OpenType"
        '
        'mnuSelectFileFormatType1
        '
        Me.mnuSelectFileFormatType1.Name = "mnuSelectFileFormatType1"
        Me.mnuSelectFileFormatType1.Size = New System.Drawing.Size(124, 22)
        Me.mnuSelectFileFormatType1.Text = "Type &1"
        '
        'mnuSelectFamily
        '
        Me.mnuSelectFamily.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectFamilyDecorative, Me.mnuSelectFamilyMonospaced, Me.mnuSelectFamilySansSerif, Me.mnuSelectFamilySerif, Me.mnuSelectFamilyScript, Me.mnuSelectFamilySymbol})
        Me.mnuSelectFamily.Name = "mnuSelectFamily"
        Me.mnuSelectFamily.Size = New System.Drawing.Size(174, 22)
        Me.mnuSelectFamily.Text = "Select by Family"
        '
        'mnuSelectFamilyDecorative
        '
        Me.mnuSelectFamilyDecorative.Name = "mnuSelectFamilyDecorative"
        Me.mnuSelectFamilyDecorative.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilyDecorative.Text = "Decorative"
        '
        'mnuSelectFamilyMonospaced
        '
        Me.mnuSelectFamilyMonospaced.Name = "mnuSelectFamilyMonospaced"
        Me.mnuSelectFamilyMonospaced.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilyMonospaced.Text = "Monospaced"
        '
        'mnuSelectFamilySansSerif
        '
        Me.mnuSelectFamilySansSerif.Name = "mnuSelectFamilySansSerif"
        Me.mnuSelectFamilySansSerif.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilySansSerif.Text = "Sans Serif"
        '
        'mnuSelectFamilySerif
        '
        Me.mnuSelectFamilySerif.Name = "mnuSelectFamilySerif"
        Me.mnuSelectFamilySerif.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilySerif.Text = "Serif"
        '
        'mnuSelectFamilyScript
        '
        Me.mnuSelectFamilyScript.Name = "mnuSelectFamilyScript"
        Me.mnuSelectFamilyScript.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilyScript.Text = "Script"
        '
        'mnuSelectFamilySymbol
        '
        Me.mnuSelectFamilySymbol.Name = "mnuSelectFamilySymbol"
        Me.mnuSelectFamilySymbol.Size = New System.Drawing.Size(134, 22)
        Me.mnuSelectFamilySymbol.Text = "Symbol"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuSelectNone.Size = New System.Drawing.Size(174, 22)
        Me.mnuSelectNone.Text = "Deselect All"
        '
        'mnuChar
        '
        Me.mnuChar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCharUpper, Me.mnuCharLower, Me.mnuCharNumbers, Me.mnuCharAccents, Me.mnuCharSymbols})
        Me.mnuChar.Name = "mnuChar"
        Me.mnuChar.Size = New System.Drawing.Size(72, 20)
        Me.mnuChar.Text = "&Characters"
        '
        'mnuCharUpper
        '
        Me.mnuCharUpper.Name = "mnuCharUpper"
        Me.mnuCharUpper.Size = New System.Drawing.Size(130, 22)
        Me.mnuCharUpper.Text = "Upper Case"
        '
        'mnuCharLower
        '
        Me.mnuCharLower.Name = "mnuCharLower"
        Me.mnuCharLower.Size = New System.Drawing.Size(130, 22)
        Me.mnuCharLower.Text = "Lower Case"
        '
        'mnuCharNumbers
        '
        Me.mnuCharNumbers.Name = "mnuCharNumbers"
        Me.mnuCharNumbers.Size = New System.Drawing.Size(130, 22)
        Me.mnuCharNumbers.Text = "Numbers"
        '
        'mnuCharAccents
        '
        Me.mnuCharAccents.Name = "mnuCharAccents"
        Me.mnuCharAccents.Size = New System.Drawing.Size(130, 22)
        Me.mnuCharAccents.Text = "Accents"
        '
        'mnuCharSymbols
        '
        Me.mnuCharSymbols.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCharExclamation, Me.mnuCharQuestion, Me.mnuCharQuote, Me.mnuCharAmp, Me.mnuCharDollar, Me.mnuCharPound, Me.mnuCharEuro, Me.mnuCharTM, Me.mnuCharCopyright, Me.mnuCharRegistered, Me.mnuCharBullet, Me.mnuCharQuotes, Me.mnuCharFractions})
        Me.mnuCharSymbols.Name = "mnuCharSymbols"
        Me.mnuCharSymbols.Size = New System.Drawing.Size(130, 22)
        Me.mnuCharSymbols.Text = "Symbols"
        '
        'mnuCharExclamation
        '
        Me.mnuCharExclamation.Name = "mnuCharExclamation"
        Me.mnuCharExclamation.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharExclamation.Text = "!"
        '
        'mnuCharQuestion
        '
        Me.mnuCharQuestion.Name = "mnuCharQuestion"
        Me.mnuCharQuestion.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharQuestion.Text = "?"
        '
        'mnuCharQuote
        '
        Me.mnuCharQuote.Name = "mnuCharQuote"
        Me.mnuCharQuote.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharQuote.Text = """"
        '
        'mnuCharAmp
        '
        Me.mnuCharAmp.Name = "mnuCharAmp"
        Me.mnuCharAmp.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharAmp.Text = "&&"
        '
        'mnuCharDollar
        '
        Me.mnuCharDollar.Name = "mnuCharDollar"
        Me.mnuCharDollar.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharDollar.Text = "$"
        '
        'mnuCharPound
        '
        Me.mnuCharPound.Name = "mnuCharPound"
        Me.mnuCharPound.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharPound.Text = "£"
        '
        'mnuCharEuro
        '
        Me.mnuCharEuro.Name = "mnuCharEuro"
        Me.mnuCharEuro.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharEuro.Text = "€"
        '
        'mnuCharTM
        '
        Me.mnuCharTM.Name = "mnuCharTM"
        Me.mnuCharTM.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharTM.Text = "TM"
        '
        'mnuCharCopyright
        '
        Me.mnuCharCopyright.Name = "mnuCharCopyright"
        Me.mnuCharCopyright.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharCopyright.Text = "©"
        '
        'mnuCharRegistered
        '
        Me.mnuCharRegistered.Name = "mnuCharRegistered"
        Me.mnuCharRegistered.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharRegistered.Text = "®"
        '
        'mnuCharBullet
        '
        Me.mnuCharBullet.Name = "mnuCharBullet"
        Me.mnuCharBullet.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharBullet.Text = "Bullet"
        '
        'mnuCharQuotes
        '
        Me.mnuCharQuotes.Name = "mnuCharQuotes"
        Me.mnuCharQuotes.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharQuotes.Text = "Quotes"
        '
        'mnuCharFractions
        '
        Me.mnuCharFractions.Name = "mnuCharFractions"
        Me.mnuCharFractions.Size = New System.Drawing.Size(118, 22)
        Me.mnuCharFractions.Text = "Fractions"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsRefreshFontList, Me.mnuToolsOptions, Me.ToolStripSeparator7, Me.mnuToolsFontsFolder, Me.mnuToolsFontGroupsFolder, Me.mnuToolsLogFolder, Me.ToolStripSeparator8, Me.mnuToolsControlPanel, Me.mnuToolsCharacterMap})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(44, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsRefreshFontList
        '
        Me.mnuToolsRefreshFontList.Image = CType(resources.GetObject("mnuToolsRefreshFontList.Image"), System.Drawing.Image)
        Me.mnuToolsRefreshFontList.Name = "mnuToolsRefreshFontList"
        Me.mnuToolsRefreshFontList.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuToolsRefreshFontList.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsRefreshFontList.Text = "&Refresh Font List"
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Name = "mnuToolsOptions"
        Me.mnuToolsOptions.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsOptions.Text = "&Options..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(223, 6)
        '
        'mnuToolsFontsFolder
        '
        Me.mnuToolsFontsFolder.Name = "mnuToolsFontsFolder"
        Me.mnuToolsFontsFolder.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsFontsFolder.Text = "Explore &Fonts Folder"
        '
        'mnuToolsFontGroupsFolder
        '
        Me.mnuToolsFontGroupsFolder.Name = "mnuToolsFontGroupsFolder"
        Me.mnuToolsFontGroupsFolder.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsFontGroupsFolder.Text = "Explore Font &Groups Folder"
        '
        'mnuToolsLogFolder
        '
        Me.mnuToolsLogFolder.Name = "mnuToolsLogFolder"
        Me.mnuToolsLogFolder.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsLogFolder.Text = "Printer's Apprentice Logs Folder"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(223, 6)
        '
        'mnuToolsControlPanel
        '
        Me.mnuToolsControlPanel.Name = "mnuToolsControlPanel"
        Me.mnuToolsControlPanel.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsControlPanel.Text = "Windows Control &Panel"
        '
        'mnuToolsCharacterMap
        '
        Me.mnuToolsCharacterMap.Name = "mnuToolsCharacterMap"
        Me.mnuToolsCharacterMap.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolsCharacterMap.Text = "Windows Character &Map"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpFAQ, Me.mnuHelpHomePage, Me.mnuHelpBlog, Me.mnuHelpNeedFonts, Me.ToolStripSeparator10, Me.mnuHelpCheckForUpdate, Me.ToolStripSeparator16, Me.mnuHelpLicenseInfo, Me.mnuHelpObtainLicenseKey, Me.mnuHelpOrderFormPayPal, Me.mnuHelpEnterLicenseKey, Me.mnuHelpLicenseLine, Me.mnuHelpAbout, Me.mnuHelpTest})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelpContents.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpContents.Text = "Contents"
        '
        'mnuHelpFAQ
        '
        Me.mnuHelpFAQ.Name = "mnuHelpFAQ"
        Me.mnuHelpFAQ.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpFAQ.Text = "Frequently Asked Questions"
        '
        'mnuHelpHomePage
        '
        Me.mnuHelpHomePage.Name = "mnuHelpHomePage"
        Me.mnuHelpHomePage.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpHomePage.Text = "Contoso Software Home Page"
        '
        'mnuHelpBlog
        '
        Me.mnuHelpBlog.Name = "mnuHelpBlog"
        Me.mnuHelpBlog.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpBlog.Text = "Contoso Software Blog"
        '
        'mnuHelpNeedFonts
        '
        Me.mnuHelpNeedFonts.Name = "mnuHelpNeedFonts"
        Me.mnuHelpNeedFonts.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpNeedFonts.Text = "Need Fonts?"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(266, 6)
        '
        'mnuHelpCheckForUpdate
        '
        Me.mnuHelpCheckForUpdate.Name = "mnuHelpCheckForUpdate"
        Me.mnuHelpCheckForUpdate.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpCheckForUpdate.Text = "Check For New Version..."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(266, 6)
        '
        'mnuHelpLicenseInfo
        '
        Me.mnuHelpLicenseInfo.Name = "mnuHelpLicenseInfo"
        Me.mnuHelpLicenseInfo.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpLicenseInfo.Text = "License && &Pricing Information"
        '
        'mnuHelpObtainLicenseKey
        '
        Me.mnuHelpObtainLicenseKey.Name = "mnuHelpObtainLicenseKey"
        Me.mnuHelpObtainLicenseKey.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpObtainLicenseKey.Text = "&Online Order Form"
        '
        'mnuHelpOrderFormPayPal
        '
        Me.mnuHelpOrderFormPayPal.Name = "mnuHelpOrderFormPayPal"
        Me.mnuHelpOrderFormPayPal.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpOrderFormPayPal.Text = "Online Order Form - PayPal"
        '
        'mnuHelpEnterLicenseKey
        '
        Me.mnuHelpEnterLicenseKey.Image = My.Resources.Resources.keys16
        Me.mnuHelpEnterLicenseKey.Name = "mnuHelpEnterLicenseKey"
        Me.mnuHelpEnterLicenseKey.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpEnterLicenseKey.Text = "&Enter License Key..."
        '
        'mnuHelpLicenseLine
        '
        Me.mnuHelpLicenseLine.Name = "mnuHelpLicenseLine"
        Me.mnuHelpLicenseLine.Size = New System.Drawing.Size(266, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpAbout.Text = "About Printer's Apprentice..."
        '
        'mnuHelpTest
        '
        Me.mnuHelpTest.Name = "mnuHelpTest"
        Me.mnuHelpTest.Size = New System.Drawing.Size(269, 22)
        Me.mnuHelpTest.Text = "Test"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLabel1, Me.tsLabel2, Me.tsProgress, Me.tsReg})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 564)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(880, 22)
        Me.StatusStrip.TabIndex = 18
        '
        'tsLabel1
        '
        Me.tsLabel1.Margin = New System.Windows.Forms.Padding(0, 3, 10, 2)
        Me.tsLabel1.Name = "tsLabel1"
        Me.tsLabel1.Size = New System.Drawing.Size(47, 17)
        Me.tsLabel1.Text = "tsLabel1"
        '
        'tsLabel2
        '
        Me.tsLabel2.Name = "tsLabel2"
        Me.tsLabel2.Size = New System.Drawing.Size(47, 17)
        Me.tsLabel2.Text = "tsLabel2"
        '
        'tsProgress
        '
        Me.tsProgress.Margin = New System.Windows.Forms.Padding(10, 3, 1, 3)
        Me.tsProgress.Name = "tsProgress"
        Me.tsProgress.Size = New System.Drawing.Size(150, 16)
        '
        'tsReg
        '
        Me.tsReg.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tsReg.Image = My.Resources.Resources.yellowalert16
        Me.tsReg.IsLink = True
        Me.tsReg.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.tsReg.LinkColor = System.Drawing.Color.Red
        Me.tsReg.Name = "tsReg"
        Me.tsReg.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.tsReg.Size = New System.Drawing.Size(178, 17)
        Me.tsReg.Text = "Click for license information"
        Me.tsReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsReg.VisitedLinkColor = System.Drawing.Color.Red
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrintNew, Me.ToolStripSeparator11, Me.tsbInstallFonts, Me.tsbUninstallFonts, Me.ToolStripSeparator6, Me.tsbRefresh, Me.ToolStripSeparator12, Me.tsCopy, Me.tsCopyToGroup, Me.ToolStripSeparator5, Me.tsbProperties, Me.tsbCopy, Me.ToolStripSeparator9, Me.tsbControlPanel, Me.tsbCharMap, Me.ToolStripProgressBar1, Me.tsbHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(880, 25)
        Me.ToolStrip1.TabIndex = 19
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbPrintNew
        '
        Me.tsbPrintNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrintDD, Me.tsbPrintAllFontsInFolderDD, Me.tsbPrinterSetupDD})
        Me.tsbPrintNew.Image = My.Resources.Resources.printer16
        Me.tsbPrintNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintNew.Name = "tsbPrintNew"
        Me.tsbPrintNew.Size = New System.Drawing.Size(91, 22)
        Me.tsbPrintNew.Text = "Print Fonts"
        '
        'tsbPrintDD
        '
        Me.tsbPrintDD.Image = My.Resources.Resources.printer16
        Me.tsbPrintDD.Name = "tsbPrintDD"
        Me.tsbPrintDD.Size = New System.Drawing.Size(198, 22)
        Me.tsbPrintDD.Text = "Print..."
        '
        'tsbPrintAllFontsInFolderDD
        '
        Me.tsbPrintAllFontsInFolderDD.Image = My.Resources.Resources.printerfolder16
        Me.tsbPrintAllFontsInFolderDD.Name = "tsbPrintAllFontsInFolderDD"
        Me.tsbPrintAllFontsInFolderDD.Size = New System.Drawing.Size(198, 22)
        Me.tsbPrintAllFontsInFolderDD.Text = "Print All Fonts In Folder..."
        '
        'tsbPrinterSetupDD
        '
        Me.tsbPrinterSetupDD.Name = "tsbPrinterSetupDD"
        Me.tsbPrinterSetupDD.Size = New System.Drawing.Size(198, 22)
        Me.tsbPrinterSetupDD.Text = "Printer Setup..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'tsbInstallFonts
        '
        Me.tsbInstallFonts.Image = My.Resources.Resources.fontsfolder16
        Me.tsbInstallFonts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstallFonts.Name = "tsbInstallFonts"
        Me.tsbInstallFonts.Size = New System.Drawing.Size(86, 22)
        Me.tsbInstallFonts.Text = "Install Fonts"
        Me.tsbInstallFonts.ToolTipText = "Install Fonts"
        '
        'tsbUninstallFonts
        '
        Me.tsbUninstallFonts.Image = My.Resources.Resources.trash16
        Me.tsbUninstallFonts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUninstallFonts.Name = "tsbUninstallFonts"
        Me.tsbUninstallFonts.Size = New System.Drawing.Size(97, 22)
        Me.tsbUninstallFonts.Text = "Uninstall Fonts"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsbRefresh
        '
        Me.tsbRefresh.Image = My.Resources.Resources.refresh16
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(65, 22)
        Me.tsbRefresh.Tag = "Refresh the font list"
        Me.tsbRefresh.Text = "Refresh"
        Me.tsbRefresh.ToolTipText = "Refresh font list"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tsCopy
        '
        Me.tsCopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCopyDD, Me.tsMoveDD})
        Me.tsCopy.Image = My.Resources.Resources.filecopy16
        Me.tsCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCopy.Name = "tsCopy"
        Me.tsCopy.Size = New System.Drawing.Size(94, 22)
        Me.tsCopy.Text = "Copy Fonts"
        '
        'tsCopyDD
        '
        Me.tsCopyDD.Image = My.Resources.Resources.filecopy16
        Me.tsCopyDD.Name = "tsCopyDD"
        Me.tsCopyDD.Size = New System.Drawing.Size(142, 22)
        Me.tsCopyDD.Text = "Copy Fonts..."
        '
        'tsMoveDD
        '
        Me.tsMoveDD.Image = My.Resources.Resources.filemove16
        Me.tsMoveDD.Name = "tsMoveDD"
        Me.tsMoveDD.Size = New System.Drawing.Size(142, 22)
        Me.tsMoveDD.Text = "Move Fonts..."
        '
        'tsCopyToGroup
        '
        Me.tsCopyToGroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCopyToGroupDD, Me.tsMoveToGroupDD})
        Me.tsCopyToGroup.Image = My.Resources.Resources.fontgroupcopy16
        Me.tsCopyToGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCopyToGroup.Name = "tsCopyToGroup"
        Me.tsCopyToGroup.Size = New System.Drawing.Size(136, 22)
        Me.tsCopyToGroup.Text = "Copy To Font Group"
        '
        'tsCopyToGroupDD
        '
        Me.tsCopyToGroupDD.Image = My.Resources.Resources.fontgroupcopy16
        Me.tsCopyToGroupDD.Name = "tsCopyToGroupDD"
        Me.tsCopyToGroupDD.Size = New System.Drawing.Size(183, 22)
        Me.tsCopyToGroupDD.Text = "Copy To Font Group..."
        '
        'tsMoveToGroupDD
        '
        Me.tsMoveToGroupDD.Image = My.Resources.Resources.fontgroupmove16
        Me.tsMoveToGroupDD.Name = "tsMoveToGroupDD"
        Me.tsMoveToGroupDD.Size = New System.Drawing.Size(183, 22)
        Me.tsMoveToGroupDD.Text = "Move to Font Group..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbProperties
        '
        Me.tsbProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbProperties.Image = My.Resources.Resources.properties16
        Me.tsbProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProperties.Name = "tsbProperties"
        Me.tsbProperties.Size = New System.Drawing.Size(23, 22)
        Me.tsbProperties.Text = "ToolStripButton3"
        Me.tsbProperties.ToolTipText = "Font Properties"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Image = My.Resources.Resources.copy16
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopy.Text = "ToolStripButton4"
        Me.tsbCopy.ToolTipText = "Copy"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'tsbControlPanel
        '
        Me.tsbControlPanel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbControlPanel.Image = My.Resources.Resources.controlpanel16
        Me.tsbControlPanel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbControlPanel.Name = "tsbControlPanel"
        Me.tsbControlPanel.Size = New System.Drawing.Size(23, 22)
        Me.tsbControlPanel.Text = "Control Panel"
        Me.tsbControlPanel.ToolTipText = "Run Windows Control Panel"
        '
        'tsbCharMap
        '
        Me.tsbCharMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCharMap.Image = My.Resources.Resources.charmap16
        Me.tsbCharMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCharMap.Name = "tsbCharMap"
        Me.tsbCharMap.Size = New System.Drawing.Size(23, 22)
        Me.tsbCharMap.Text = "ToolStripButton2"
        Me.tsbCharMap.ToolTipText = "Run Windows Character Map"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = My.Resources.Resources.help16
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(23, 22)
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(880, 586)
        Me.Controls.Add(Me.pnlCenter)
        Me.Controls.Add(Me.splitterLeft)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.mnuStrip)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuStrip
        Me.Name = "frmMain"
        Me.Text = "Printer's Apprentice"
        Me.pnlLeft.ResumeLayout(False)
        Me.tabFonts.ResumeLayout(False)
        Me.tabInstalled.ResumeLayout(False)
        Me.tabFontFiles.ResumeLayout(False)
        Me.tabFontGroups.ResumeLayout(False)
        Me.pnlCenter.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tabSingleChar.ResumeLayout(False)
        Me.tabMultiChar.ResumeLayout(False)
        Me.tabText.ResumeLayout(False)
        Me.tabKeyboard.ResumeLayout(False)
        Me.tabInfo.ResumeLayout(False)
        Me.tabCompare.ResumeLayout(False)
        Me.tabCompareSelected.ResumeLayout(False)
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class

End Namespace
