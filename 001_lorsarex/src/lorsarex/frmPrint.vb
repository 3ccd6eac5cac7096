Imports System.Drawing.Printing


Namespace lorsarex
''' <summary>
''' Print dialog for catalogs (several fonts per page) and sample sheets (one font per page). It
''' keeps at most one live preview document, cPrintCatalog or cPrintSample, matching the checked
''' mode. SetDocumentSelection rebuilds that document whenever an option changes.
''' </summary>
Public Class frmPrint

    Inherits System.Windows.Forms.Form

#Region " Constructors & Destructors "

    ''' <summary>
    ''' F1 opens the print topic of the help file instead of any per-control help.
    ''' </summary>
    Private Sub frmPrint_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, "ref_printfonts_main.html")
    End Sub

    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The fields are assigned before RestoreSettings so the restored title and window placement
    ''' apply to a fully set up form.
    ''' </summary>
    Public Sub New(ByVal pActiveFontsList As eFontListSelection, ByVal pHKL As IntPtr, ByVal pFontsToPrint As cFontFamilyCollection)

        InitializeComponent()

        _ActiveFontList = pActiveFontsList
        _HKL = pHKL
        _FontsToPrint = pFontsToPrint


        ' This only restores the title and window placement. Every other saved choice is applied
        ' in frmPrint_Load, after the lists are bound.
        RestoreSettings()

        ' Reading Handle creates the native window, so the explorer theme can be applied here in
        ' the constructor, before the form is shown.
        Call SetWindowTheme(lstFonts.Handle, "explorer", Nothing)
        Call SetWindowTheme(lstSampleSheets.Handle, "explorer", Nothing)

    End Sub

#End Region

#Region " Private Variables "

    Dim bPrinting As Boolean = False

    Dim oCurrentDoc As PrintDocument
    Dim oCurrentSample As cPrintSample
    Dim oCurrentCatalog As cPrintCatalog

    Private _FadeDirection As FadeDirection
    Private _FadeInterval As Integer = 25

    ''' <summary>
    ''' Stays True for the whole of frmPrint_Load. Setting the controls there raises change events,
    ''' and this flag keeps those events from sorting or building a document more than once. Load
    ''' builds the first document itself through RadioChange(True).
    ''' </summary>
    Dim bLoading As Boolean = True

    ''' <summary>
    ''' The character set selection the character maps were last built for.
    ''' </summary>
    Dim oMapCharSet As eCharacterSet

    ''' <summary>
    ''' Bound to cboStyle. The list order is the index saved under PrintCatalogStyle.
    ''' </summary>
    Dim oCatalogs As New cFontSheetCollection
    ''' <summary>
    ''' Bound to lstSampleSheets. The list order gives the character positions in the
    ''' PrintSampleSheetSelection string.
    ''' </summary>
    Dim oSampleSheets As New cFontSheetCollection

    ''' <summary>
    ''' Fonts added with this flag are visible only to this process. RemoveFontResourceEx must pass
    ''' the same flag and name to unload them.
    ''' </summary>
    Private Const FR_PRIVATE As Integer = &H10

#End Region

#Region " Form Events "

    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim ePrintWhat As ePrintWhat = ePrintWhat.Catalog
        Dim nSort As Integer = 0
        Dim nAscending As Integer = 0

        Call SetFormFont(Me)

        'add image lists to listviews

        lstFonts.SmallImageList = GetSmallImageList()

        ctlDialogHeader.lblTitle.Text = "Font Catalogs && Sample Sheets"
        ctlDialogHeader.lblText.Text = "Use the options below to print a Font Catalog or Sample Sheets."

        ' Must run before the data sources below are set, because Clear and Add rebuild the bound
        ' collections.
        Call ReadSheets()

        'Set up style choice data source (dropdown list).

        cboStyle.DataSource = oCatalogs
        cboStyle.DisplayMember = "Name"
        cboStyle.ValueMember = "Path"

        'Set up sample sheet selection list - with checkmarks for which font sheets to print.

        lstSampleSheets.DataSource = oSampleSheets
        lstSampleSheets.DisplayMember = "Name"
        lstSampleSheets.ValueMember = "Path"

        'fill character set list box

        Dim oCharacterSets As New ArrayList
        oCharacterSets.Add(New cCharacterSetListItem("Western ANSI", eCharacterSet.ANSI_CHARSET, 0))

        oCharacterSets.Add(New cCharacterSetListItem("Arabic", eCharacterSet.ARABIC_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Baltic", eCharacterSet.BALTIC_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Cyrillic", eCharacterSet.RUSSIAN_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Central Europe", eCharacterSet.EASTEUROPE_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Greek", eCharacterSet.GREEK_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Hebrew", eCharacterSet.HEBREW_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Turkish", eCharacterSet.TURKISH_CHARSET, 0))
        oCharacterSets.Add(New cCharacterSetListItem("Viet Nam", eCharacterSet.VIETNAMESE_CHARSET, 0))


        ' Bound before BuildCharacterMapForFonts runs, because that routine reads
        ' cboCharacterSet.SelectedValue.
        cboCharacterSet.DataSource = oCharacterSets
        cboCharacterSet.ValueMember = "pCharacterSet"
        cboCharacterSet.DisplayMember = "pText"

        cboCharacterSet.SelectedValue = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)

        Call LoadFontsToListBox()

        'install type1 fonts for previwing and printing of sample sheets and catalogs.

        Call InstallType1Fonts()
        ' Runs after InstallType1Fonts, so the Type 1 faces are already in this process's font
        ' table when glyphs are looked up.
        Call BuildCharacterMapForFonts()

        'Clear out the preview control.

        ctlPrintPreview.ppMain.Document = Nothing
        ctlPrintPreview.ppMain.AutoZoom = True

        'Set print-related dialog icons.

        Call SetPrintDialogIcons(Me)

        'Display current printer information.

        lblCurrentPrinter.Text = oGlobal.PrinterSettings.PrinterName

        'print font catalog by default

        ePrintWhat = CType(oGlobal.Settings.GetInt(SettingKey.PrintWhat, 0), ePrintWhat)

        'Select print catalog or sample sheets based on preferences

        Select Case ePrintWhat

            ' Any other saved value leaves both radio buttons unchecked.
            Case ePrintWhat.Catalog
                rdoCatalog.Checked = True

            Case ePrintWhat.SampleSheet
                rdoSampleSheets.Checked = True

        End Select

        ' A saved index outside the style list throws, so the dialog falls back to the first
        ' style.
        Try
            cboStyle.SelectedIndex = oGlobal.Settings.GetInt(SettingKey.PrintCatalogStyle, 0)
        Catch ex As Exception
            cboStyle.SelectedIndex = 0
        End Try

        ' Runs after data binding, because it checks items in lstSampleSheets by position.
        SetSampleSheetSelectionBits()

        'Define how the font will be sorted

        nSort = oGlobal.Settings.GetInt(SettingKey.PrintSort, 0)

        ' Only 0, 1 and 2 select a radio button. Any other saved value leaves all three unchecked.
        rdoFullName.Checked = (nSort = 0)
        rdoFaceName.Checked = (nSort = 1)
        rdoPath.Checked = (nSort = 2)

        nAscending = oGlobal.Settings.GetInt(SettingKey.PrintSortDirection, 0)

        rdoAsc.Checked = (nAscending = 0)
        rdoDesc.Checked = (nAscending = 1)

        ' bLoading is still True here, so SortFonts only sorts and sets up chkGroupby without
        ' building a document.
        Call SortFonts()

        bLoading = False

        ' Builds the first preview once all options are in place.
        Call RadioChange(True)

    End Sub

    Private Sub frmPrint_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Debug.Print("frmPrint_FormClosing()")

        ' Settings are saved before the documents are disposed, while the controls still hold
        ' their values.
        Call SaveSettings()

        'dispose of print document here

        If ctlPrintPreview.ppMain.Document IsNot Nothing Then
            ctlPrintPreview.ppMain.Document.Dispose()
            ctlPrintPreview.ppMain.Document = Nothing
        End If

        If oCurrentSample IsNot Nothing Then
            oCurrentSample.Dispose()
            oCurrentSample = Nothing
        End If

        If oCurrentCatalog IsNot Nothing Then
            oCurrentCatalog.Dispose()
            oCurrentCatalog = Nothing
        End If

        'unload type1 fonts here
        Call RemoveType1Fonts()

    End Sub

    'preview background worker

    Private Sub oBW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBW.DoWork
        Me.Invoke(New MethodInvoker(AddressOf ShowPreviewDocument))
    End Sub

    Private Sub ShowPreviewDocument()
        ' Clears first so the preview never shows the previous document. Afterwards only the
        ' document of the checked mode is shown.
        ctlPrintPreview.ppMain.Document = Nothing
        If rdoSampleSheets.Checked Then
            If oCurrentSample IsNot Nothing Then ctlPrintPreview.ppMain.Document = oCurrentSample.Document
        End If

        If rdoCatalog.Checked Then
            If oCurrentCatalog IsNot Nothing Then ctlPrintPreview.ppMain.Document = oCurrentCatalog.Document
        End If
        ' Mono's preview keeps the pages of the previous document until told to drop them.
        ctlPrintPreview.ppMain.InvalidatePreview()
        ctlPrintPreview.Invalidate()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        If rdoCatalog.Checked Then
            ' Print runs synchronously, so pPrinting is True for the whole print job and False
            ' again for later preview rendering.
            oCurrentCatalog.pPrinting = True
            oCurrentCatalog.Document.Print()
            oCurrentCatalog.pPrinting = False
        End If

        If rdoSampleSheets.Checked Then
            oCurrentSample.pPrinting = True
            oCurrentSample.Document.Print()
            oCurrentSample.pPrinting = False
        End If

        ' The shareware dialog is shown only after the job has been sent.
        If Not oGlobal.IsRegistered Then
            frmSharewarePrint.ShowDialog()
        End If

    End Sub

    Private Sub cmdPrinterSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrinterSetup.Click

        Dim PrintDialog1 As New PrintDialog

        Dim sMessage As String = ""

        Dim oPrinterSettings As PrinterSettings = Nothing

        ' SetDocumentSelection keeps only one of these objects alive. If both were set, the
        ' catalog's settings would win.
        If oCurrentSample IsNot Nothing Then oPrinterSettings = oCurrentSample.Document.PrinterSettings
        If oCurrentCatalog IsNot Nothing Then oPrinterSettings = oCurrentCatalog.Document.PrinterSettings

        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False

        PrintDialog1.PrinterSettings = oPrinterSettings
        PrintDialog1.ShowHelp = False

        'only use the x64 print dialog (with the locate printers button)
        'if we actually have some x64 printers.

        If oGlobal.CpuIs64Bit Then PrintDialog1.UseEXDialog = True

        If PrintDialog1.ShowDialog = DialogResult.OK Then
            ' Invalid printer settings are reported and the global printer stays unchanged.
            If Not PrintDialog1.PrinterSettings.IsValid Then

                sMessage = PrintDialog1.PrinterSettings.PrinterName & ControlChars.NewLine & ControlChars.NewLine
                sMessage += "Printer's Apprentice could not access the settings for this printer. Please make sure the printer "
                sMessage += "is turned on and connected to your computer or network."

                TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "There is a printer problem.", sMessage, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Information, TaskDialog.eSysIcons.Information)

                PrintDialog1.Dispose()
                Exit Sub

            End If
            ' Later documents pick up the new printer. The current preview is not rebuilt here.
            oGlobal.PrinterSettings = PrintDialog1.PrinterSettings
            lblCurrentPrinter.Text = oGlobal.PrinterSettings.PrinterName
        End If
        PrintDialog1.Dispose()
        PrintDialog1 = Nothing

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Debug.Print("frmPrint - cmdCancel_Click()")
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStyle.SelectedIndexChanged
        SetDocumentSelection()
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so the new state comes from e.NewValue and
    ''' not from CheckedItems. CheckState values are Unchecked 0, Checked 1 and Indeterminate 2, so
    ''' only Unchecked clears PrintMe.
    ''' </summary>
    Private Sub lstSampleSheets_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstSampleSheets.ItemCheck
        Dim oSheet As cFontSheet = CType(lstSampleSheets.Items(e.Index), cFontSheet)
        oSheet.PrintMe = CBool(CInt(e.NewValue))
        SetDocumentSelection()
    End Sub

    Private Sub oCurrentSample_StatusMessage(ByVal pMsg As String, ByVal pPercent As Integer)
        ProgressBar.Value = pPercent
        ProgressBar.Refresh()
        lblStatus.Text = pMsg
        lblStatus.Refresh()
    End Sub

    Private Sub oCurrentSample_EndPrint(ByVal pPageCount As Integer)
        lblStatus.Text = "Idle"
        lblStatus.Refresh()
        ProgressBar.Value = 0
        ctlPrintPreview.pPageCount = pPageCount
    End Sub

    Private Sub ocurrentcatalog_endprint(ByVal pPageCount As Integer)
        lblStatus.Text = "Idle"
        lblStatus.Refresh()
        ProgressBar.Value = 0
        ctlPrintPreview.pPageCount = pPageCount
    End Sub

    ''' <summary>
    ''' Worked example: pPercent 100 and Maximum 100. Maximum becomes 101, Value becomes 101, then
    ''' Maximum goes back to 100, which pulls Value down to 100. The bar ends full.
    ''' </summary>
    Private Sub oCurrentCatalog_StatusMessage(ByVal pMsg As String, ByVal pPercent As Integer)

        'This is a small hack to force the progress bar to animate.

        If pPercent = ProgressBar.Maximum Then
            'This should be the last event fired on every cycle.
            ProgressBar.Maximum = pPercent + 1
            ProgressBar.Value = pPercent + 1
            ProgressBar.Maximum = pPercent
        Else
            ' Value is always one ahead of pPercent, so pPercent must stay below Maximum in this
            ' branch.
            ProgressBar.Value = pPercent + 1
        End If

        lblStatus.Text = pMsg
        lblStatus.Refresh()
    End Sub

    Private Sub chkPrintGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintGrid.CheckedChanged
        SetDocumentSelection()
    End Sub

    Private Sub chkPrintTextBounds_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintTextBounds.CheckedChanged
        SetDocumentSelection()
    End Sub

    ''' <summary>
    ''' The document is rebuilt when focus leaves the title box, not on every keystroke.
    ''' </summary>
    Private Sub txtTitle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.Leave
        SetDocumentSelection()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button being unchecked and the one being checked. Acting
    ''' only on the checked one builds the document once per switch.
    ''' </summary>
    Private Sub rdoCatalog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCatalog.CheckedChanged
        If rdoCatalog.Checked Then
            RadioChange(True)
        End If
    End Sub

    Private Sub rdoSampleSheets_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSampleSheets.CheckedChanged
        If rdoSampleSheets.Checked Then
            RadioChange(True)
        End If
    End Sub

    Private Sub cboCharacterSet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCharacterSet.SelectedIndexChanged
        SetDocumentSelection()
    End Sub

    Private Sub ctlPrintPreview_RefreshPreview() Handles ctlPrintPreview.RefreshPreview
        SetDocumentSelection()
    End Sub

    Private Sub lnkBug_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Call LaunchURL(oGlobal.UrlGdiPrintPreviewBugLink)
    End Sub

    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptions.Click

        Dim oOptionsDlg As New frmOptions
        Dim nResult As DialogResult

        ' The options dialog is opened in the mode of the current print style.
        Select Case True
            Case rdoCatalog.Checked = True
                oOptionsDlg.pOptionsMode = eOptionsMode.FontCatalog
            Case rdoSampleSheets.Checked = True
                oOptionsDlg.pOptionsMode = eOptionsMode.FontSampleSheet
        End Select

        nResult = oOptionsDlg.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        oOptionsDlg.Dispose()

        ' The preview is rebuilt only when the user confirms the options.
        If nResult = Windows.Forms.DialogResult.OK Then
            SetDocumentSelection()
        End If

    End Sub

    ''' <summary>
    ''' Fills the status panel with the tab page background so it matches the tab control next to
    ''' it. Without visual styles it keeps the plain panel background.
    ''' </summary>
    Private Sub pnlStatus_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlStatus.Paint
        If VisualStyles.VisualStyleRenderer.IsSupported Then
            TabRenderer.DrawTabPage(e.Graphics, pnlStatus.ClientRectangle)
        End If
    End Sub

    Private Sub Sort_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoFullName.CheckedChanged, rdoFaceName.CheckedChanged, rdoPath.CheckedChanged
        'determine which radio button was clicked and it's state

        If bLoading Then Exit Sub
        Dim oRB As RadioButton = CType(sender, RadioButton)
        ' Only the newly checked button sorts, so one change sorts once.
        If oRB.Checked Then

            'at least one is checked, call sort fonts for the selected 'sort by'

            Call SortFonts()

        End If
    End Sub

    Private Sub chkGroupby_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGroupby.CheckedChanged
        If bLoading Then Exit Sub
        Call SortFonts()
    End Sub

    Private Sub rdoAsc_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoAsc.CheckedChanged, rdoDesc.CheckedChanged
        If bLoading Then Exit Sub

        Dim oRB As RadioButton = CType(sender, RadioButton)
        If oRB.Checked Then
            'sort fonts for ascending or descending
            Call SortFonts()
        End If
    End Sub

#End Region

#Region " List Routines "

    ''' <summary>
    ''' For each font to print, fills pCharacterMap(1..255) with code, description and whether the
    ''' font has a glyph for that character. Symbol-charset fonts use the Western 1252 map; all
    ''' other fonts use the map of the selected character set.
    ''' </summary>
    Private Sub BuildCharacterMapForFonts()

        Dim nFonts As Integer = pFontsToPrint.Count
        Dim oFontFamily As cFontFamily
        Dim lResult As Integer
        Dim lhFont As Integer

        Dim oCharSet As eCharacterSet = CType(cboCharacterSet.SelectedValue, eCharacterSet)
        Dim oCharMap As eCharacterMap = CharacterSetToMap(oCharSet)
        Dim oWesternMap As eCharacterMap = eCharacterMap.western_1252
        Dim oMap(255) As cUnicodeMap
        Dim oWesternCharMap(255) As cUnicodeMap
        Dim gr As Graphics = pnlCharSet.CreateGraphics
        Dim lHdc As System.IntPtr = gr.GetHdc
        Dim sCharacter As String = ""
        Dim lGi() As Integer

        oMapCharSet = oCharSet

        ' The Unicode choice is loaded with the ANSI character set.
        If oCharSet = eCharacterSet.UNICODE Then oCharSet = eCharacterSet.ANSI_CHARSET

        Call LoadCharacterMapForPrinting(oCharMap, oCharSet, oMap, Nothing, True)
        Call LoadCharacterMapForPrinting(oWesternMap, eCharacterSet.ANSI_CHARSET, oWesternCharMap, Nothing, True)

        ' One slot is enough because only the glyph index of the first character is read.
        ReDim lGi(0)

        For nLoop As Integer = 0 To nFonts - 1
            oFontFamily = pFontsToPrint.Item(nLoop)
            lhFont = CreateFontIndirect(oFontFamily.tEnumLogFont)
            ' The returned handle is the previous font, which is put back after the inner loop.
            lResult = SelectObject(lHdc, lhFont)
            ' Code 0 is skipped, so pCharacterMap(0) is never set here.
            For nSymbol As Integer = 1 To 255
                Dim oUnicodeMap As New cUnicodeMap
                If oFontFamily.tEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                    oUnicodeMap.pIndex = nSymbol
                    oUnicodeMap.pHex = oWesternCharMap(nSymbol).pHex
                    oUnicodeMap.pDesc = oWesternCharMap(nSymbol).pDesc
                    sCharacter = oWesternCharMap(nSymbol).sCharacter
                Else
                    oUnicodeMap.pIndex = nSymbol
                    oUnicodeMap.pHex = oMap(nSymbol).pHex
                    oUnicodeMap.pDesc = oMap(nSymbol).pDesc
                    sCharacter = oMap(nSymbol).sCharacter
                End If

                Call GetGlyphIndicesW(lHdc, sCharacter, sCharacter.Length, lGi(0), 0)


                ' A glyph index of 0 counts as no glyph. With an empty character string pHasGlyph
                ' keeps its default.
                If sCharacter.Length > 0 Then
                    If lGi(0) = 0 Then
                        oUnicodeMap.pHasGlyph = False
                    Else
                        oUnicodeMap.pHasGlyph = True
                    End If
                End If
                pFontsToPrint.Item(nLoop).pCharacterMap(nSymbol) = New cUnicodeMap(nSymbol, oUnicodeMap.pHex, oUnicodeMap.pDesc, oUnicodeMap.pHasGlyph)
            Next
            ' The previous font is selected back before the new font is deleted, so the DC never
            ' holds a deleted font.
            lResult = SelectObject(lHdc, lResult)
            lResult = DeleteObject(lhFont)
        Next
        gr.ReleaseHdc(lHdc)
        gr.Dispose()

    End Sub

    ''' <summary>
    ''' Fills lstFonts with one item per font, in pFontsToPrint order, and updates the count label.
    ''' </summary>
    Private Sub LoadFontsToListBox()

        Dim oFontFamily As cFontFamily
        Dim nCount As Integer = -1

        Dim oItem As ListViewItem = Nothing

        'Get total number of fonts.

        nCount = pFontsToPrint.Count

        'set up listviewitem array to hold all of the items

        Dim oItemList(nCount - 1) As ListViewItem

        ' Items are collected into an array and added with one AddRange call, which avoids adding
        ' them one at a time.
        For nLoop As Integer = 0 To nCount - 1

            oFontFamily = pFontsToPrint(nLoop)

            oItem = New ListViewItem(oFontFamily.pFullName, CInt(oFontFamily.nIcon))

            'add the item to the listview array

            oItemList(nLoop) = oItem

        Next

        'add the list of items to the list view

        lstFonts.Items.AddRange(oItemList)

        'show the font count

        lblFontCount.Text = nCount & " font" & IIf(nCount > 1, "s ", " ") & "to print"

    End Sub

    ''' <summary>
    ''' Adds TrueType files that are not installed, or were recently installed, to oPFC. It then
    ''' stores each font's index in oPFC.Families by face name in nPfcIndex.
    ''' </summary>
    Private Sub LoadFonts_Old()

        'refactored 3/31/08

        Dim oFontFamily As cFontFamily
        Dim nIcon As Integer = -1
        Dim nPFC As Integer = -1
        Dim sFaceName As String = ""
        Dim bNewPFC As Boolean = False
        Dim nCount As Integer = -1

        'Get total number of fonts.

        nCount = pFontsToPrint.Count

        'set up listviewitem array to hold all of the items

        Dim oItems() As ListViewItem = New ListViewItem(nCount - 1) {}

        Dim oItem As ListViewItem = Nothing

        For nLoop As Integer = 0 To nCount - 1

            oFontFamily = pFontsToPrint(nLoop)

            oFontFamily.bRecentlyInstalled = oRecentlyInstalled.IsRecent(oFontFamily.pFontFile)

            oItem = New ListViewItem(oFontFamily.pFullName, CInt(oFontFamily.nIcon))

            'add the item to the listview array

            oItems(nLoop) = oItem

            'fix : 2/3/07
            'Install TrueType fonts for preview, printing, and PDF integration.

            If oFontFamily.nOutlineType = fontindex.eFontOutlineType.TrueType Then
                If Not (oFontFamily.bInstalled) Or (oFontFamily.bRecentlyInstalled) Then
                    nPFC = AddFontToPFC(oPFC, oFontFamily.pFontFile)
                    bNewPFC = True
                End If
            End If

        Next

        'add the list of items to the list view

        lstFonts.Items.AddRange(oItems)

        'Get the index for each font in the Picture Font collection.
        'We need this for printing out the font style by icon.

        Dim oNames As Hashtable = New Hashtable


        ' Hashtable.Add throws if two families in oPFC have the same name.
        For nLoop As Integer = 0 To oPFC.Families.Length - 1
            oNames.Add(oPFC.Families(nLoop).Name, nLoop)
        Next

        For nLoop As Integer = 0 To nCount - 1
            oFontFamily = pFontsToPrint(nLoop)
            ' A face name missing from oNames gives Nothing, which CInt turns into index 0.
            sFaceName = oFontFamily.sFaceName
            'lock up the face name and assign the key to the index
            oFontFamily.nPfcIndex = CInt(oNames.Item(sFaceName))
        Next

        'show the font count

        lblFontCount.Text = nCount & " font" & IIf(nCount > 1, "s ", " ") & "to print"

        oNames.Clear()
        oNames = Nothing

    End Sub

#End Region


#Region " Local Routines "

    ''' <summary>
    ''' Throws away the current preview document and builds a new one from the current options, then
    ''' starts the preview worker. Print stays disabled while the "please select" label is shown.
    ''' </summary>
    Private Sub SetDocumentSelection()

        If bLoading Then Exit Sub

        Dim oCharSet As eCharacterSet = eCharacterSet.ANSI_CHARSET

        Cursor = Cursors.WaitCursor
        ' Lets the wait cursor appear before the rebuild blocks the UI thread.
        Application.DoEvents()

        oCharSet = CType(cboCharacterSet.SelectedValue, eCharacterSet)

        If oCurrentSample IsNot Nothing Then
            If Not IsNothing(ctlPrintPreview.ppMain.Document) Then
                ctlPrintPreview.ppMain.Document.Dispose()
                ctlPrintPreview.ppMain.Document = Nothing
            End If
            ' Handlers are removed before Dispose so the old object can no longer update the
            ' status controls.
            RemoveHandler oCurrentSample.StatusMessage, AddressOf oCurrentSample_StatusMessage
            RemoveHandler oCurrentSample.EndPrint, AddressOf oCurrentSample_EndPrint
            oCurrentSample.Dispose()
            oCurrentSample = Nothing
        End If

        If oCurrentCatalog IsNot Nothing Then
            If Not IsNothing(ctlPrintPreview.ppMain.Document) Then
                ctlPrintPreview.ppMain.Document.Dispose()
                ctlPrintPreview.ppMain.Document = Nothing
            End If
            RemoveHandler oCurrentCatalog.StatusMessage, AddressOf oCurrentCatalog_StatusMessage
            RemoveHandler oCurrentCatalog.EndPrint, AddressOf ocurrentcatalog_endprint

            oCurrentCatalog.Dispose()
            oCurrentCatalog = Nothing

        End If

        ctlPrintPreview.lblPleaseSelect.Visible = False

        If rdoCatalog.Checked Then
            oCurrentCatalog = New cPrintCatalog
            oCurrentCatalog.pFontsToPrint = Me.pFontsToPrint
            oCurrentCatalog.pPrintGrid = chkPrintGrid.Checked
            oCurrentCatalog.pPrintTextBounds = chkPrintTextBounds.Checked
            oCurrentCatalog.pHKL = Me.pHKL
            oCurrentCatalog.Style = CType(cboStyle.SelectedItem, cFontSheet)
            ' The character maps are rebuilt only when the new document's character set or the set
            ' the maps were last built for differs from the selection.
            If oCurrentCatalog.pPageOptions.CharacterSet <> oCharSet Or oMapCharSet <> oCharSet Then
                BuildCharacterMapForFonts()
                oCurrentCatalog.pPageOptions.CharacterSet = oCharSet
            End If
            oCurrentCatalog.pPrintWatermark = True
            oCurrentCatalog.Title = txtTitle.Text


            ' A break type is set only when grouping is enabled and checked. SortFonts disables
            ' grouping for full-name sorting.
            If chkGroupby.Enabled And chkGroupby.Checked Then
                Select Case True
                    Case rdoFaceName.Checked
                        oCurrentCatalog.pPageOptions.CatalogBreak = eCatalogBreakType.BreakOnFontFamily
                    Case rdoPath.Checked
                        oCurrentCatalog.pPageOptions.CatalogBreak = eCatalogBreakType.BreakOnPath
                End Select
            Else
                oCurrentCatalog.pPageOptions.CatalogBreak = eCatalogBreakType.NoBreak
            End If

            AddHandler oCurrentCatalog.StatusMessage, AddressOf oCurrentCatalog_StatusMessage
            AddHandler oCurrentCatalog.EndPrint, AddressOf ocurrentcatalog_endprint
        End If

        If rdoSampleSheets.Checked Then
            ' With no sheet checked, no sample document is built and the "please select" label is
            ' shown. That also keeps Print disabled.
            If oSampleSheets.SelectedCount() > 0 Then
                oSampleSheets.ResetPrintFlags()
                oCurrentSample = New cPrintSample
                oCurrentSample.pFontsToPrint = Me.pFontsToPrint
                oCurrentSample.pPrintGrid = chkPrintGrid.Checked
                oCurrentSample.pPrintTextBounds = chkPrintTextBounds.Checked
                oCurrentSample.pHKL = Me.pHKL

                If oCurrentSample.pPageOptions.CharacterSet <> oCharSet Or oMapCharSet <> oCharSet Then
                    BuildCharacterMapForFonts()
                    oCurrentSample.pCharacterSet = oCharSet
                End If

                oCurrentSample.pPrintWatermark = True
                oCurrentSample.pPrintSelection = oSampleSheets
                AddHandler oCurrentSample.StatusMessage, AddressOf oCurrentSample_StatusMessage
                AddHandler oCurrentSample.EndPrint, AddressOf oCurrentSample_EndPrint
            Else
                'No sample sheets selected in list.
                ctlPrintPreview.ppMain.Document = Nothing
                ctlPrintPreview.lblPleaseSelect.Visible = True
            End If
        End If

        oBW.RunWorkerAsync()

        cmdPrint.Enabled = Not ctlPrintPreview.lblPleaseSelect.Visible

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Enables the title and style controls for catalogs, or the sheet list for sample sheets.
    ''' pSetDocument decides whether the preview is rebuilt.
    ''' </summary>
    Private Sub RadioChange(ByVal pSetDocument As Boolean)

        If rdoCatalog.Checked Then
            txtTitle.Enabled = True
            cboStyle.Enabled = True
            lstSampleSheets.Enabled = False
        End If

        If rdoSampleSheets.Checked Then
            txtTitle.Enabled = False
            cboStyle.Enabled = False
            lstSampleSheets.Enabled = True
        End If

        If pSetDocument Then SetDocumentSelection()

    End Sub

    Private Function CountSelectedSampleSheets() As Integer

        Return lstSampleSheets.CheckedItems.Count

    End Function

    Private Sub SaveSettings()

        Dim g As Settings = oGlobal.Settings
        Dim nSort As Integer = 0

        g.SetValue(SettingKey.InventoryTitle, txtTitle.Text)

        SaveWindowLocation(Me, SettingKey.PrintWindowPlacement, Nothing)

        ' The same ePrintWhat values are read back in frmPrint_Load.
        If rdoCatalog.Checked Then g.SetValue(SettingKey.PrintWhat, Val(ePrintWhat.Catalog))
        If rdoSampleSheets.Checked Then g.SetValue(SettingKey.PrintWhat, Val(ePrintWhat.SampleSheet))

        g.SetValue(SettingKey.PrintCatalogStyle, cboStyle.SelectedIndex)
        g.SetValue(SettingKey.PrintSampleSheetSelection, GetSampleSheetSelectionBits)

        ' These numbers must match the mapping in frmPrint_Load: 0 is full name, 1 is family, 2 is
        ' folder; 0 is ascending, 1 is descending.
        Select Case True
            Case rdoFullName.Checked
                nSort = 0
            Case rdoFaceName.Checked
                nSort = 1
            Case rdoPath.Checked
                nSort = 2
        End Select

        g.SetValue(SettingKey.PrintSort, nSort)

        Select Case True
            Case rdoAsc.Checked
                nSort = 0
            Case rdoDesc.Checked
                nSort = 1
        End Select

        g.SetValue(SettingKey.PrintSortDirection, nSort)

    End Sub

    Private Sub RestoreSettings()

        Dim g As Settings = oGlobal.Settings

        txtTitle.Text = g.GetString(SettingKey.InventoryTitle)

        RestoreWindowLocation(Me, SettingKey.PrintWindowPlacement, Nothing)

    End Sub

#End Region

#Region " Font Sheet handling "

    ''' <summary>
    ''' One character per sample sheet, in list order: "1" means PrintMe is set, "0" means it is
    ''' not. Example: sheets 1 and 3 of ten give "1010000000".
    ''' </summary>
    Private Function GetSampleSheetSelectionBits() As String

        Dim s As String = ""

        For Each Item As Object In lstSampleSheets.Items
            If CType(Item, cFontSheet).PrintMe Then
                s = s & "1"
            Else
                s = s & "0"
            End If
        Next

        Return s

    End Function

    Private Sub SetSampleSheetSelectionBits()

        'Set the PrintMe flag/checkmark for each sample sheet.

        Dim s As String = oGlobal.Settings.GetString(SettingKey.PrintSampleSheetSelection)
        Dim b As Boolean = False

        ' An empty saved string leaves every sheet as bound.
        If s.Length = 0 Then Exit Sub

        ' Positions are matched to list items by index. The loop stops at the first position with
        ' no matching item.
        Try
            For iPos As Integer = 0 To s.Length - 1
                b = s.Substring(iPos, 1) = "1"
                CType(lstSampleSheets.Items(iPos), cFontSheet).PrintMe = b
                lstSampleSheets.SetItemChecked(iPos, b)
            Next
        Catch ex As Exception
            'Exception is possible if our xml file defines more than
            'ten font sheets.
        End Try

    End Sub

    ''' <summary>
    ''' Fills the style list and the sample sheet list from XML definitions in the pdl folder. The
    ''' A4 or letter variant is chosen once, here. Adding, removing or reordering entries changes
    ''' which saved style index and selection position refers to which sheet.
    ''' </summary>
    Private Sub ReadSheets()

        Dim strFile As String = ""
        Dim pdlpath As String = ""
        Dim bIsA4 As Boolean = False

        'determine if folder = sampleapps\bin\debug or \sampleapps\bin

        If Application.StartupPath.IndexOf("\bin") > 0 Then
            'debug - need to go up one level.
            pdlpath = Application.StartupPath & "\..\pdl\"
        Else
            ' A startup path containing "\bin" looks for pdl one folder up. Any other path uses
            ' pdl under the startup folder.
            pdlpath = Application.StartupPath & "\pdl\"
        End If

        'print catalog - paper size

        bIsA4 = bralerel.printing.IsA4Paper

        'Read font sheets from XML definitions.
        'These are all stored in the pdl subfolder under Startup Path.

        oCatalogs.Clear()

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog1-singleA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog1-single.xml")
        End If

        oCatalogs.Add(New cFontSheet("Single Column - 1 Line", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog1-doubleA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog1-double.xml")
        End If

        oCatalogs.Add(New cFontSheet("Single Column - 2 Line", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog1-tripleA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog1-triple.xml")
        End If

        oCatalogs.Add(New cFontSheet("Single Column - 3 Line", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "2columnA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "2column.xml")
        End If

        oCatalogs.Add(New cFontSheet("Two Columns", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "3columnA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "3column.xml")
        End If
        oCatalogs.Add(New cFontSheet("Three Columns", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "4columnA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "4column.xml")
        End If

        oCatalogs.Add(New cFontSheet("Four Columns", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog-keyboardA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog-keyboard.xml")
        End If

        oCatalogs.Add(New cFontSheet("Keyboard Layout", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog2A4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog2.xml")
        End If

        oCatalogs.Add(New cFontSheet("Catalog 2", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog3upA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog3up.xml")
        End If

        oCatalogs.Add(New cFontSheet("Catalog - 3 Up", "Something cool", strFile))

        If bIsA4 Then
            strFile = System.IO.Path.Combine(pdlpath, "catalog-directoryA4.xml")
        Else
            strFile = System.IO.Path.Combine(pdlpath, "catalog-directory.xml")
        End If

        oCatalogs.Add(New cFontSheet("Directory List", "Something cool", strFile))

        'Define sample sheets.

        oSampleSheets.Clear()

        strFile = System.IO.Path.Combine(pdlpath, "sample1.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 1", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "sample2.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 2", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "sample3.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 3", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "sample4.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 4", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "fontinfo.xml")
        oSampleSheets.Add(New cFontSheet("Font Information Sheet", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "72pointset.xml")
        oSampleSheets.Add(New cFontSheet("72 Point Set", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "36pointset.xml")
        oSampleSheets.Add(New cFontSheet("36 Point Set", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "keyboard.xml")
        oSampleSheets.Add(New cFontSheet("Keyboard Chart", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "charset1.xml")
        oSampleSheets.Add(New cFontSheet("Character Set 1", "Something cool", strFile))

        strFile = System.IO.Path.Combine(pdlpath, "charset2.xml")
        oSampleSheets.Add(New cFontSheet("Character Set 2", "Something cool", strFile))

    End Sub

    ''' <summary>
    ''' Sorts pFontsToPrint in place using the chosen key and direction. It also updates the
    ''' grouping checkbox, then rebuilds the preview unless the form is still loading.
    ''' </summary>
    Private Sub SortFonts()

        Dim oComparer As System.Collections.IComparer = Nothing

        Select Case True
            Case rdoFullName.Checked And rdoAsc.Checked
                oComparer = New cFontFamily.SortFullNameAscendingHelper
            Case rdoFullName.Checked And rdoDesc.Checked
                oComparer = New cFontFamily.SortFullNameDescendingHelper
            Case rdoFaceName.Checked And rdoAsc.Checked
                oComparer = New cFontFamily.SortFaceNameAscendingHelper
            Case rdoFaceName.Checked And rdoDesc.Checked
                oComparer = New cFontFamily.SortFaceNameDescendingHelper
            Case rdoPath.Checked And rdoAsc.Checked
                oComparer = New cFontFamily.SortFilePathAscendingHelper
            Case rdoPath.Checked And rdoDesc.Checked
                oComparer = New cFontFamily.SortFilePathDecendingHelper
        End Select

        ' Grouping is offered only for family and folder sorting, and the label follows the key.
        Select Case True
            Case rdoFullName.Checked
                chkGroupby.Enabled = False
            Case rdoFaceName.Checked
                chkGroupby.Enabled = True
                chkGroupby.Text = "Print font family title"
            Case rdoPath.Checked
                chkGroupby.Enabled = True
                chkGroupby.Text = "Print folder name title"
        End Select

        ' The collection shared with the print documents is sorted itself, so the next document
        ' prints in this order.
        _FontsToPrint.Sort(oComparer)

        If Not bLoading Then
            'print out the font catalog or sample sheet
            SetDocumentSelection()
            ctlPrintPreview.ppMain.InvalidatePreview()
        End If

    End Sub

#Region " TraceType1Font "

    ''' <summary>
    ''' Adds Type 1 and PostScript-outline OpenType fonts to this process's private font table so
    ''' they can be previewed and printed.
    ''' </summary>
    Private Sub InstallType1Fonts()

        'Loop through the list of fonts to print - load the type 1 fonts.

        Dim nFonts As Integer = pFontsToPrint.Count
        Dim oFontFamily As cFontFamily
        Dim strMetricFile As String = ""
        Dim strType1File As String = ""
        Dim lResult As Integer
        Dim bType1 As Boolean = False

        For nLoop As Integer = 0 To nFonts - 1

            oFontFamily = pFontsToPrint.Item(nLoop)

            'Are we dealing with a Type 1 font?

            bType1 = oFontFamily.nFontType = eFontType.Type1 Or _
                    (oFontFamily.nFontType = eFontType.OpenType And _
                     oFontFamily.nOutlineType = fontindex.eFontOutlineType.Postscript)

            'Retrieve file paths to font files.

            strMetricFile = oFontFamily.sMetricFile
            strType1File = oFontFamily.pFontFile

            'Add fonts to system font table.

            'fix: 1/20/12 : add single type1 font case.

            If bType1 Then
                ' With both files known, the metric file and the font file are joined with "|"
                ' into one name, as AddFontResourceEx expects for Type 1 fonts. Otherwise only the
                ' font file is passed.
                If strMetricFile.Length > 0 And strType1File.Length > 0 Then
                    lResult = AddFontResourceEx(strMetricFile & "|" & strType1File, FR_PRIVATE, Nothing)
                Else
                    lResult = AddFontResourceEx(strType1File, FR_PRIVATE, Nothing)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Mirrors InstallType1Fonts. It must build the same file names and pass the same flag, or the
    ''' fonts stay loaded.
    ''' </summary>
    Private Sub RemoveType1Fonts()

        'Loop through the list of fonts to print - unload the type 1 fonts.

        Dim nFonts As Integer = pFontsToPrint.Count
        Dim oFontFamily As cFontFamily
        Dim strMetricFile As String = ""
        Dim strType1File As String = ""
        Dim lResult As Integer
        Dim bType1 As Boolean = False

        For nLoop As Integer = 0 To nFonts - 1

            oFontFamily = pFontsToPrint.Item(nLoop)

            'Are we dealing with a Type 1 font?

            bType1 = oFontFamily.nFontType = eFontType.Type1 Or _
                    (oFontFamily.nFontType = eFontType.OpenType And _
                     oFontFamily.nOutlineType = fontindex.eFontOutlineType.Postscript)

            'Retrieve file paths to font files.

            strMetricFile = oFontFamily.sMetricFile
            strType1File = oFontFamily.pFontFile

            'Remove fonts from system font table.
            'fix 1/20/12 - add single type 1 font case.

            If bType1 Then
                If strMetricFile.Length > 0 And strType1File.Length > 0 Then
                    lResult = RemoveFontResourceEx(strMetricFile & "|" & strType1File, FR_PRIVATE, Nothing)
                Else
                    lResult = RemoveFontResourceEx(strType1File, FR_PRIVATE, Nothing)
                End If
            End If

        Next

    End Sub

    Private Declare Unicode Function GetGlyphIndicesW Lib "gdi32.dll" (ByVal hdc As System.IntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef s As String, ByVal c As Int32, ByRef pgi As Int32, ByVal fl As UInt32) As Int32

    Private Declare Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal fl As Int32, ByVal pdv As System.IntPtr) As Int32

    Private Declare Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal fl As Int32, ByVal pdv As System.IntPtr) As Int32

#End Region

#End Region

#Region " Properties "

    Public Event FontAdded(ByVal pFontName As String, ByVal pPercent As Integer)

    Private _FontsToPrint As New cFontFamilyCollection

    Public Property pFontsToPrint() As cFontFamilyCollection
        Get
            Return _FontsToPrint
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _FontsToPrint = value
        End Set
    End Property

    Private _ActiveFontList As eFontListSelection = eFontListSelection.InstalledFonts
    Public Property pActiveFontList() As eFontListSelection
        Get
            Return _ActiveFontList
        End Get
        Set(ByVal value As eFontListSelection)
            _ActiveFontList = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the current input language. The full constructor replaces it with the handle
    ''' passed in.
    ''' </summary>
    Private _HKL As IntPtr = InputLanguage.CurrentInputLanguage.Handle
    Public Property pHKL() As IntPtr
        Get
            Return _HKL
        End Get
        Set(ByVal value As IntPtr)
            _HKL = value
        End Set
    End Property

#End Region

#Region " Win32 "

    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer

#End Region

End Class
End Namespace
