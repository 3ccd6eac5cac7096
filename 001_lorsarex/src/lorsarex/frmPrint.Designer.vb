Namespace lorsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.rdoCatalog = New System.Windows.Forms.RadioButton()
        Me.rdoSampleSheets = New System.Windows.Forms.RadioButton()
        Me.lblCatalogTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.cboStyle = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lstSampleSheets = New System.Windows.Forms.CheckedListBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.cboCharacterSet = New System.Windows.Forms.ComboBox()
        Me.lblCharacterSet = New System.Windows.Forms.Label()
        Me.chkPrintTextBounds = New System.Windows.Forms.CheckBox()
        Me.chkPrintGrid = New System.Windows.Forms.CheckBox()
        Me.cmdOptions = New System.Windows.Forms.Button()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabStyle = New System.Windows.Forms.TabPage()
        Me.tabFonts = New System.Windows.Forms.TabPage()
        Me.lblFontCount = New System.Windows.Forms.Label()
        Me.lstFonts = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabSort = New System.Windows.Forms.TabPage()
        Me.grpSortOrder = New System.Windows.Forms.GroupBox()
        Me.rdoDesc = New System.Windows.Forms.RadioButton()
        Me.rdoAsc = New System.Windows.Forms.RadioButton()
        Me.grpSortBy = New System.Windows.Forms.GroupBox()
        Me.chkGroupby = New System.Windows.Forms.CheckBox()
        Me.rdoPath = New System.Windows.Forms.RadioButton()
        Me.rdoFaceName = New System.Windows.Forms.RadioButton()
        Me.rdoFullName = New System.Windows.Forms.RadioButton()
        Me.tabOptions = New System.Windows.Forms.TabPage()
        Me.grpPrinter = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCurrentPrinter = New System.Windows.Forms.Label()
        Me.cmdPrinterSetup = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.pnlCharSet = New System.Windows.Forms.Panel()
        Me.oBW = New System.ComponentModel.BackgroundWorker()
        Me.ctlDialogHeader = New lorsarex.ctlDialogHeader()
        Me.ctlPrintPreview = New lorsarex.ctlPrintPreview()
        Me.grpOptions.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabStyle.SuspendLayout()
        Me.tabFonts.SuspendLayout()
        Me.tabSort.SuspendLayout()
        Me.grpSortOrder.SuspendLayout()
        Me.grpSortBy.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        Me.grpPrinter.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Image = Global.My.Resources.Resources.printer48_xp
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(134, 84)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Padding = New System.Windows.Forms.Padding(15, 4, 30, 4)
        Me.cmdPrint.Size = New System.Drawing.Size(136, 58)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdoCatalog
        '
        Me.rdoCatalog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoCatalog.Location = New System.Drawing.Point(6, 6)
        Me.rdoCatalog.Name = "rdoCatalog"
        Me.rdoCatalog.Size = New System.Drawing.Size(252, 24)
        Me.rdoCatalog.TabIndex = 6
        Me.rdoCatalog.Text = "Font &Catalog - multiple fonts per page"
        '
        'rdoSampleSheets
        '
        Me.rdoSampleSheets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoSampleSheets.Location = New System.Drawing.Point(6, 94)
        Me.rdoSampleSheets.Name = "rdoSampleSheets"
        Me.rdoSampleSheets.Size = New System.Drawing.Size(252, 24)
        Me.rdoSampleSheets.TabIndex = 7
        Me.rdoSampleSheets.Text = "&Sample Sheets - one font per page"
        '
        'lblCatalogTitle
        '
        Me.lblCatalogTitle.AutoSize = True
        Me.lblCatalogTitle.Location = New System.Drawing.Point(22, 33)
        Me.lblCatalogTitle.Name = "lblCatalogTitle"
        Me.lblCatalogTitle.Size = New System.Drawing.Size(30, 13)
        Me.lblCatalogTitle.TabIndex = 8
        Me.lblCatalogTitle.Text = "&Title:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "St&yle:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(60, 31)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(206, 20)
        Me.txtTitle.TabIndex = 10
        Me.txtTitle.Text = "My Font Catalog"
        '
        'cboStyle
        '
        Me.cboStyle.DropDownHeight = 160
        Me.cboStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboStyle.IntegralHeight = False
        Me.cboStyle.Location = New System.Drawing.Point(60, 57)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(206, 21)
        Me.cboStyle.TabIndex = 11
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(10, 116)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(117, 26)
        Me.cmdCancel.TabIndex = 23
        Me.cmdCancel.Text = "Cancel"
        '
        'lstSampleSheets
        '
        Me.lstSampleSheets.CheckOnClick = True
        Me.lstSampleSheets.FormattingEnabled = True
        Me.lstSampleSheets.IntegralHeight = False
        Me.lstSampleSheets.Location = New System.Drawing.Point(25, 118)
        Me.lstSampleSheets.Name = "lstSampleSheets"
        Me.lstSampleSheets.Size = New System.Drawing.Size(241, 122)
        Me.lstSampleSheets.TabIndex = 26
        '
        'grpOptions
        '
        Me.grpOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptions.Controls.Add(Me.cboCharacterSet)
        Me.grpOptions.Controls.Add(Me.lblCharacterSet)
        Me.grpOptions.Controls.Add(Me.chkPrintTextBounds)
        Me.grpOptions.Controls.Add(Me.chkPrintGrid)
        Me.grpOptions.Location = New System.Drawing.Point(6, 6)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(260, 112)
        Me.grpOptions.TabIndex = 28
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'cboCharacterSet
        '
        Me.cboCharacterSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharacterSet.Location = New System.Drawing.Point(100, 69)
        Me.cboCharacterSet.Name = "cboCharacterSet"
        Me.cboCharacterSet.Size = New System.Drawing.Size(134, 21)
        Me.cboCharacterSet.TabIndex = 29
        '
        'lblCharacterSet
        '
        Me.lblCharacterSet.AutoSize = True
        Me.lblCharacterSet.Location = New System.Drawing.Point(22, 72)
        Me.lblCharacterSet.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCharacterSet.Name = "lblCharacterSet"
        Me.lblCharacterSet.Size = New System.Drawing.Size(75, 13)
        Me.lblCharacterSet.TabIndex = 28
        Me.lblCharacterSet.Text = "Character Set:"
        '
        'chkPrintTextBounds
        '
        Me.chkPrintTextBounds.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrintTextBounds.Location = New System.Drawing.Point(25, 42)
        Me.chkPrintTextBounds.Name = "chkPrintTextBounds"
        Me.chkPrintTextBounds.Size = New System.Drawing.Size(122, 18)
        Me.chkPrintTextBounds.TabIndex = 27
        Me.chkPrintTextBounds.Text = "Print text bounds"
        '
        'chkPrintGrid
        '
        Me.chkPrintGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrintGrid.Location = New System.Drawing.Point(25, 21)
        Me.chkPrintGrid.Name = "chkPrintGrid"
        Me.chkPrintGrid.Size = New System.Drawing.Size(122, 18)
        Me.chkPrintGrid.TabIndex = 26
        Me.chkPrintGrid.Text = "Print page grid"
        '
        'cmdOptions
        '
        Me.cmdOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOptions.Location = New System.Drawing.Point(6, 203)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.Size = New System.Drawing.Size(153, 26)
        Me.cmdOptions.TabIndex = 28
        Me.cmdOptions.Text = "More Options..."
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tabStyle)
        Me.tabMain.Controls.Add(Me.tabFonts)
        Me.tabMain.Controls.Add(Me.tabSort)
        Me.tabMain.Controls.Add(Me.tabOptions)
        Me.tabMain.Location = New System.Drawing.Point(502, 67)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(282, 275)
        Me.tabMain.TabIndex = 29
        '
        'tabStyle
        '
        Me.tabStyle.Controls.Add(Me.rdoCatalog)
        Me.tabStyle.Controls.Add(Me.rdoSampleSheets)
        Me.tabStyle.Controls.Add(Me.cboStyle)
        Me.tabStyle.Controls.Add(Me.lstSampleSheets)
        Me.tabStyle.Controls.Add(Me.lblCatalogTitle)
        Me.tabStyle.Controls.Add(Me.txtTitle)
        Me.tabStyle.Controls.Add(Me.Label1)
        Me.tabStyle.Location = New System.Drawing.Point(4, 22)
        Me.tabStyle.Name = "tabStyle"
        Me.tabStyle.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStyle.Size = New System.Drawing.Size(274, 249)
        Me.tabStyle.TabIndex = 0
        Me.tabStyle.Text = "Page Style"
        Me.tabStyle.UseVisualStyleBackColor = True
        '
        'tabFonts
        '
        Me.tabFonts.Controls.Add(Me.lblFontCount)
        Me.tabFonts.Controls.Add(Me.lstFonts)
        Me.tabFonts.Location = New System.Drawing.Point(4, 22)
        Me.tabFonts.Name = "tabFonts"
        Me.tabFonts.Padding = New System.Windows.Forms.Padding(3, 30, 3, 3)
        Me.tabFonts.Size = New System.Drawing.Size(274, 249)
        Me.tabFonts.TabIndex = 1
        Me.tabFonts.Text = "Fonts to Print"
        Me.tabFonts.UseVisualStyleBackColor = True
        '
        'lblFontCount
        '
        Me.lblFontCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontCount.Location = New System.Drawing.Point(3, 7)
        Me.lblFontCount.Name = "lblFontCount"
        Me.lblFontCount.Size = New System.Drawing.Size(246, 18)
        Me.lblFontCount.TabIndex = 33
        Me.lblFontCount.Text = "lbFontsToPrint"
        '
        'lstFonts
        '
        Me.lstFonts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFonts.Location = New System.Drawing.Point(3, 30)
        Me.lstFonts.Name = "lstFonts"
        Me.lstFonts.Size = New System.Drawing.Size(268, 216)
        Me.lstFonts.TabIndex = 0
        Me.lstFonts.UseCompatibleStateImageBehavior = False
        Me.lstFonts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 252
        '
        'tabSort
        '
        Me.tabSort.Controls.Add(Me.grpSortOrder)
        Me.tabSort.Controls.Add(Me.grpSortBy)
        Me.tabSort.Location = New System.Drawing.Point(4, 22)
        Me.tabSort.Name = "tabSort"
        Me.tabSort.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSort.Size = New System.Drawing.Size(274, 249)
        Me.tabSort.TabIndex = 3
        Me.tabSort.Text = "Sort By"
        Me.tabSort.UseVisualStyleBackColor = True
        '
        'grpSortOrder
        '
        Me.grpSortOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSortOrder.Controls.Add(Me.rdoDesc)
        Me.grpSortOrder.Controls.Add(Me.rdoAsc)
        Me.grpSortOrder.Location = New System.Drawing.Point(6, 134)
        Me.grpSortOrder.Name = "grpSortOrder"
        Me.grpSortOrder.Size = New System.Drawing.Size(260, 68)
        Me.grpSortOrder.TabIndex = 30
        Me.grpSortOrder.TabStop = False
        Me.grpSortOrder.Text = "Sort Order"
        '
        'rdoDesc
        '
        Me.rdoDesc.AutoSize = True
        Me.rdoDesc.Location = New System.Drawing.Point(25, 41)
        Me.rdoDesc.Name = "rdoDesc"
        Me.rdoDesc.Size = New System.Drawing.Size(82, 17)
        Me.rdoDesc.TabIndex = 1
        Me.rdoDesc.Text = "Descending"
        Me.rdoDesc.UseVisualStyleBackColor = True
        '
        'rdoAsc
        '
        Me.rdoAsc.AutoSize = True
        Me.rdoAsc.Checked = True
        Me.rdoAsc.Location = New System.Drawing.Point(25, 21)
        Me.rdoAsc.Name = "rdoAsc"
        Me.rdoAsc.Size = New System.Drawing.Size(75, 17)
        Me.rdoAsc.TabIndex = 0
        Me.rdoAsc.TabStop = True
        Me.rdoAsc.Text = "Ascending"
        Me.rdoAsc.UseVisualStyleBackColor = True
        '
        'grpSortBy
        '
        Me.grpSortBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSortBy.Controls.Add(Me.chkGroupby)
        Me.grpSortBy.Controls.Add(Me.rdoPath)
        Me.grpSortBy.Controls.Add(Me.rdoFaceName)
        Me.grpSortBy.Controls.Add(Me.rdoFullName)
        Me.grpSortBy.Location = New System.Drawing.Point(6, 6)
        Me.grpSortBy.Name = "grpSortBy"
        Me.grpSortBy.Size = New System.Drawing.Size(260, 116)
        Me.grpSortBy.TabIndex = 29
        Me.grpSortBy.TabStop = False
        Me.grpSortBy.Text = "Sort Fonts By"
        '
        'chkGroupby
        '
        Me.chkGroupby.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkGroupby.Enabled = False
        Me.chkGroupby.Location = New System.Drawing.Point(25, 91)
        Me.chkGroupby.Name = "chkGroupby"
        Me.chkGroupby.Size = New System.Drawing.Size(172, 18)
        Me.chkGroupby.TabIndex = 27
        Me.chkGroupby.Text = "Print folder group title"
        '
        'rdoPath
        '
        Me.rdoPath.AutoSize = True
        Me.rdoPath.Location = New System.Drawing.Point(25, 61)
        Me.rdoPath.Name = "rdoPath"
        Me.rdoPath.Size = New System.Drawing.Size(83, 17)
        Me.rdoPath.TabIndex = 2
        Me.rdoPath.Text = "Folder name"
        Me.rdoPath.UseVisualStyleBackColor = True
        '
        'rdoFaceName
        '
        Me.rdoFaceName.AutoSize = True
        Me.rdoFaceName.Location = New System.Drawing.Point(25, 40)
        Me.rdoFaceName.Name = "rdoFaceName"
        Me.rdoFaceName.Size = New System.Drawing.Size(75, 17)
        Me.rdoFaceName.TabIndex = 1
        Me.rdoFaceName.Text = "Font family"
        Me.rdoFaceName.UseVisualStyleBackColor = True
        '
        'rdoFullName
        '
        Me.rdoFullName.AutoSize = True
        Me.rdoFullName.Checked = True
        Me.rdoFullName.Location = New System.Drawing.Point(25, 19)
        Me.rdoFullName.Name = "rdoFullName"
        Me.rdoFullName.Size = New System.Drawing.Size(91, 17)
        Me.rdoFullName.TabIndex = 0
        Me.rdoFullName.TabStop = True
        Me.rdoFullName.Text = "Full font name"
        Me.rdoFullName.UseVisualStyleBackColor = True
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.grpPrinter)
        Me.tabOptions.Controls.Add(Me.cmdOptions)
        Me.tabOptions.Controls.Add(Me.grpOptions)
        Me.tabOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptions.Size = New System.Drawing.Size(274, 249)
        Me.tabOptions.TabIndex = 2
        Me.tabOptions.Text = "Options"
        Me.tabOptions.UseVisualStyleBackColor = True
        '
        'grpPrinter
        '
        Me.grpPrinter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPrinter.Controls.Add(Me.Label2)
        Me.grpPrinter.Controls.Add(Me.lblCurrentPrinter)
        Me.grpPrinter.Location = New System.Drawing.Point(6, 124)
        Me.grpPrinter.Name = "grpPrinter"
        Me.grpPrinter.Size = New System.Drawing.Size(260, 69)
        Me.grpPrinter.TabIndex = 29
        Me.grpPrinter.TabStop = False
        Me.grpPrinter.Text = "Current Printer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Click ""Printer Setup"" to change printer."
        '
        'lblCurrentPrinter
        '
        Me.lblCurrentPrinter.AutoSize = True
        Me.lblCurrentPrinter.Location = New System.Drawing.Point(8, 20)
        Me.lblCurrentPrinter.Name = "lblCurrentPrinter"
        Me.lblCurrentPrinter.Size = New System.Drawing.Size(81, 13)
        Me.lblCurrentPrinter.TabIndex = 10
        Me.lblCurrentPrinter.Text = "lblCurrentPrinter"
        '
        'cmdPrinterSetup
        '
        Me.cmdPrinterSetup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrinterSetup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrinterSetup.Location = New System.Drawing.Point(10, 84)
        Me.cmdPrinterSetup.Name = "cmdPrinterSetup"
        Me.cmdPrinterSetup.Size = New System.Drawing.Size(117, 26)
        Me.cmdPrinterSetup.TabIndex = 31
        Me.cmdPrinterSetup.Text = "Printer Setup"
        '
        'ToolTip
        '
        Me.ToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(6, 17)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(246, 18)
        Me.lblStatus.TabIndex = 32
        Me.lblStatus.Text = "Processing list of fonts to print..."
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(9, 40)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(243, 18)
        Me.ProgressBar.TabIndex = 33
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.ProgressBar)
        Me.GroupBox1.Controls.Add(Me.lblStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 68)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Status"
        '
        'pnlStatus
        '
        Me.pnlStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStatus.Controls.Add(Me.GroupBox1)
        Me.pnlStatus.Controls.Add(Me.cmdPrinterSetup)
        Me.pnlStatus.Controls.Add(Me.cmdPrint)
        Me.pnlStatus.Controls.Add(Me.cmdCancel)
        Me.pnlStatus.Location = New System.Drawing.Point(502, 351)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(282, 152)
        Me.pnlStatus.TabIndex = 32
        '
        'pnlCharSet
        '
        Me.pnlCharSet.Location = New System.Drawing.Point(521, 552)
        Me.pnlCharSet.Name = "pnlCharSet"
        Me.pnlCharSet.Size = New System.Drawing.Size(40, 27)
        Me.pnlCharSet.TabIndex = 34
        Me.pnlCharSet.Visible = False
        '
        'oBW
        '
        Me.oBW.WorkerReportsProgress = True
        Me.oBW.WorkerSupportsCancellation = True
        '
        'ctlDialogHeader
        '
        Me.ctlDialogHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDialogHeader.BackColor = System.Drawing.Color.White
        Me.ctlDialogHeader.Location = New System.Drawing.Point(0, 0)
        Me.ctlDialogHeader.Name = "ctlDialogHeader"
        Me.ctlDialogHeader.Size = New System.Drawing.Size(788, 60)
        Me.ctlDialogHeader.TabIndex = 35
        '
        'ctlPrintPreview
        '
        Me.ctlPrintPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlPrintPreview.Location = New System.Drawing.Point(9, 67)
        Me.ctlPrintPreview.Name = "ctlPrintPreview"
        Me.ctlPrintPreview.Padding = New System.Windows.Forms.Padding(0, 0, 0, 40)
        Me.ctlPrintPreview.pPageCount = 1
        Me.ctlPrintPreview.Size = New System.Drawing.Size(487, 513)
        Me.ctlPrintPreview.TabIndex = 22
        '
        'frmPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(788, 583)
        Me.Controls.Add(Me.ctlDialogHeader)
        Me.Controls.Add(Me.pnlCharSet)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.ctlPrintPreview)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrint"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Print"
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabStyle.ResumeLayout(False)
        Me.tabStyle.PerformLayout()
        Me.tabFonts.ResumeLayout(False)
        Me.tabSort.ResumeLayout(False)
        Me.grpSortOrder.ResumeLayout(False)
        Me.grpSortOrder.PerformLayout()
        Me.grpSortBy.ResumeLayout(False)
        Me.grpSortBy.PerformLayout()
        Me.tabOptions.ResumeLayout(False)
        Me.grpPrinter.ResumeLayout(False)
        Me.grpPrinter.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents rdoCatalog As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSampleSheets As System.Windows.Forms.RadioButton
    Friend WithEvents lblCatalogTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents cboStyle As System.Windows.Forms.ComboBox
    Friend WithEvents ctlPrintPreview As lorsarex.ctlPrintPreview
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lstSampleSheets As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOptions As System.Windows.Forms.Button
    Friend WithEvents chkPrintTextBounds As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintGrid As System.Windows.Forms.CheckBox
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabStyle As System.Windows.Forms.TabPage
    Friend WithEvents tabFonts As System.Windows.Forms.TabPage
    Friend WithEvents tabOptions As System.Windows.Forms.TabPage
    Friend WithEvents lstFonts As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdPrinterSetup As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents grpPrinter As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentPrinter As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblFontCount As System.Windows.Forms.Label
    Friend WithEvents tabSort As System.Windows.Forms.TabPage
    Friend WithEvents grpSortBy As System.Windows.Forms.GroupBox
    Friend WithEvents rdoFullName As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFaceName As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPath As System.Windows.Forms.RadioButton
    Friend WithEvents grpSortOrder As System.Windows.Forms.GroupBox
    Friend WithEvents rdoDesc As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAsc As System.Windows.Forms.RadioButton
    Friend WithEvents chkGroupby As System.Windows.Forms.CheckBox
    Friend WithEvents pnlCharSet As System.Windows.Forms.Panel
    Friend WithEvents cboCharacterSet As System.Windows.Forms.ComboBox
    Friend WithEvents lblCharacterSet As System.Windows.Forms.Label
    Friend WithEvents oBW As System.ComponentModel.BackgroundWorker
    Friend WithEvents ctlDialogHeader As lorsarex.ctlDialogHeader
End Class
End Namespace
