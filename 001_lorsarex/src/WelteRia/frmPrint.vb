' Lets the user preview and print either a font catalog or a set of sample sheets for a collection
' of fonts. On load the form restores the saved title and window placement and lists catalog
' layouts and sample sheets from XML files in a pdl folder. It then lists the fonts, privately
' loads Type 1 and PostScript-outline OpenType fonts, and records for each font which codes 1 to
' 255 of the chosen character set have glyphs. Most control changes lead to SetDocumentSelection,
' which discards the current cPrintCatalog or cPrintSample, builds a new one from the control
' values and gives its PrintDocument to the preview. The bLoading flag holds back that rebuild
' until loading ends, and closing removes the private fonts, saves settings and disposes the print
' objects.
Option Explicit On 

Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices

Namespace WelteRia
Public Class frmPrint
    Inherits System.Windows.Forms.Form

    Private bPrinting As Boolean = False
    Private oCurrentDoc As PrintDocument
    Private _FadeDirection As FadeDirection
    Private _FadeInterval As Integer = 25
    Private bLoading As Boolean = True
    ''' <summary>
    ''' Catalog layouts and sample-sheet definitions. ReadSheets fills both and Load binds them to
    ''' cboStyle and lstSampleSheets, so the order of the Add calls is the order shown in the
    ''' controls.
    ''' </summary>
    Private oCatalogs As New cFontSheetCollection
    Private oSampleSheets As New cFontSheetCollection
    Public Event FontAdded(ByVal pFontName As String, ByVal pPercent As Integer)

    ''' <summary>
    ''' The fonts being printed. Each print object built in SetDocumentSelection is handed this
    ''' collection, SortFonts reorders it, and BuildCharacterMapForFonts writes a character map into
    ''' each item.
    ''' </summary>
    Private _FontsToPrint As New cFontFamilyCollection
    Private _ActiveFontList As FontListSelection = FontListSelection.InstalledFonts
    ''' <summary>
    ''' Character set that the current glyph maps were built for. It holds -1 until the first build,
    ''' and no set code in the list matches -1.
    ''' </summary>
    Private _MapCharacterSet As Integer = -1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Properites "
    Public Property pFontsToPrint() As cFontFamilyCollection
        Get
            Return _FontsToPrint
        End Get
        Set(ByVal Value As cFontFamilyCollection)
            _FontsToPrint = Value
        End Set
    End Property

    Public Property pActiveFontList() As FontListSelection
        Get
            Return _ActiveFontList
        End Get
        Set(ByVal Value As FontListSelection)
            _ActiveFontList = Value
        End Set
    End Property
#End Region
#Region " P/Invoke Declarations "
    ''' <summary>
    ''' GDI calls used by BuildCharacterMapForFonts to select a font into a device context and look
    ''' up glyph indices. AddFontResourceEx and RemoveFontResourceEx load and unload Type 1 and CFF
    ''' fonts.
    ''' </summary>
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Unicode Function GetGlyphIndicesW Lib "gdi32.dll" (ByVal hdc As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef s As String, ByVal c As Integer, ByRef pgi As Integer) As Integer
    Private Declare Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExA" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer
    Private Declare Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExA" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer
    ''' <summary>
    ''' FR_PRIVATE makes a font added by AddFontResourceEx usable only by this process.
    ''' RemoveFontResourceEx must get the same flag and the same file string to unload it.
    ''' </summary>
    Private Const FR_PRIVATE As Integer = 16
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Opens the print-fonts topic of the application help file.
    ''' </summary>
    Private Sub frmPrint_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, "ref_printfonts_main.html")
    End Sub

    Private Sub frmPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*******************************************************************************
        'sync to user settings
        SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))

        lstFonts.SmallImageList = modImageList.GetSmallImageList

        '*******************************************************************************
        'toggle the bug warning panel based on font list
        Select Case _ActiveFontList
            ' The warning panel is hidden for installed fonts and shown for folder lists.
            ' LoadFonts can still turn it on later when it loads fonts from file.
            Case FontListSelection.InstalledFonts
                pnlBug.Visible = False
            Case FontListSelection.Folder, FontListSelection.LocalFolder
                pnlBug.Visible = True
        End Select

        'restore positioning settings from Settings.xml
        RestoreSettings()

        'populate cFontSheetCollections for later attachment to page and sheet styles
        ReadSheets()

        'use databinding to populate the dropdowns
        cboStyle.DataSource = oCatalogs
        cboStyle.DisplayMember = "Name"
        cboStyle.ValueMember = "Path"

        lstSampleSheets.DataSource = oSampleSheets
        lstSampleSheets.DisplayMember = "Name"
        lstSampleSheets.ValueMember = "Path"

        '*******************************************************************************
        'populate character set list and link to combobox
        Dim _csets As New ArrayList
        ' The values are Windows GDI character-set codes. BuildCharacterMapForFonts and
        ' SetDocumentSelection cast the selected one to eCharacterSet.
        _csets.Add(New cCharacterSetListItem("Western ANSI", 0))
        _csets.Add(New cCharacterSetListItem("Arabic", 178))
        _csets.Add(New cCharacterSetListItem("Baltic", 186))
        _csets.Add(New cCharacterSetListItem("Cyrillic", 204))
        _csets.Add(New cCharacterSetListItem("Central Europe", 238))
        _csets.Add(New cCharacterSetListItem("Greek", 161))
        _csets.Add(New cCharacterSetListItem("Hebrew", 177))
        _csets.Add(New cCharacterSetListItem("Turkish", 162))
        _csets.Add(New cCharacterSetListItem("Viet Nam", 163))

        cboCharacterSet.DataSource = _csets
        cboCharacterSet.ValueMember = "pValue"
        cboCharacterSet.DisplayMember = "pText"
        ' Restores the last chosen set. This must happen before BuildCharacterMapForFonts, which
        ' reads cboCharacterSet.SelectedValue.
        cboCharacterSet.SelectedValue() = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)


        ' Order matters here. LoadFonts lists the fonts and sets each font's collection index, the
        ' Type 1 fonts are loaded next so CreateFontIndirect can find them, and only then are the
        ' glyph maps built for the restored character set.
        LoadFonts()

        InstallType1Fonts() 'very important to have this line before CreateFontIndirect, but after the cPrintCatalog() instantiation
        BuildCharacterMapForFonts()

        Me.ctlPrintPreview.ppMain.Document = Nothing
        Me.ctlPrintPreview.ppMain.AutoZoom = True
        SetPrintDialogIcons(Me)
        lblCurrentPrinter.Text = oGlobal.PrinterSettings.PrinterName

        ' bLoading is still True at this point, so the SetDocumentSelection call triggered by this
        ' change returns at once. The first preview is built by the radio code below.
        cboStyle.SelectedIndex = 0 'causes the print preview to be built

        '*******************************************************************************
        'Other Initial Settings
        bLoading = False
        ' Setting Checked can itself fire rdoCatalog_CheckedChanged and rebuild. The explicit
        ' RadioChange(True) makes sure a build happens even when the button was already checked.
        rdoCatalog.Checked = True
        RadioChange(True)
    End Sub

    Private Sub frmPrint_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Debug.Print("frmPrint_FormClosing()")
        ' RemoveType1Fonts walks the same pFontsToPrint collection and builds the same file
        ' strings as InstallType1Fonts, so it runs while that collection still describes the
        ' loaded fonts.
        RemoveType1Fonts()
        SaveSettings()
        ' Releases the preview document and any print object. Each is tested for Nothing because
        ' SetDocumentSelection keeps at most one of catalog or sample at a time.
        If Not Me.ctlPrintPreview.ppMain.Document Is Nothing Then
            Me.ctlPrintPreview.ppMain.Document.Dispose()
            Me.ctlPrintPreview.ppMain.Document = Nothing
        End If
        If Not oCurrentSample Is Nothing Then
            oCurrentSample.Dispose()
            oCurrentSample = Nothing
        End If
        If Not oCurrentCatalog Is Nothing Then
            oCurrentCatalog.Dispose()
            oCurrentCatalog = Nothing
        End If

    End Sub
#End Region

#Region "Button Click"
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        If rdoCatalog.Checked Then
            ' pPrinting is raised just for the Print() call and lowered after it returns. cmdPrint
            ' is disabled whenever the please-select panel shows, and that is the only case in
            ' which the checked mode has no print object.
            oCurrentCatalog.pPrinting = True
            oCurrentCatalog.Document.Print()
            oCurrentCatalog.pPrinting = False
        End If
        If rdoSampleSheets.Checked Then
            oCurrentSample.pPrinting = True
            oCurrentSample.Document.Print()
            oCurrentSample.pPrinting = False
        End If
    End Sub
    Private Sub cmdPrinterSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrinterSetup.Click
        Dim dlg As New PrintDialog
        Dim tmp As String = ""
        Dim msg As String = ""
        'make sure we prefill the PageSettings with the document's page settings
        Dim p As PrinterSettings = Nothing
        ' If both objects existed, the catalog's settings would win because they are assigned
        ' last. If neither exists, p stays Nothing.
        If Not oCurrentSample Is Nothing Then p = oCurrentSample.Document.PrinterSettings
        If Not oCurrentCatalog Is Nothing Then p = oCurrentCatalog.Document.PrinterSettings
        dlg.AllowCurrentPage = False
        dlg.AllowPrintToFile = False
        dlg.AllowSelection = False
        dlg.AllowSomePages = False
        dlg.PrinterSettings = p
        dlg.ShowHelp = False
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' IsValid is False when the chosen printer cannot be reached, and the global settings
            ' are then left unchanged.
            If dlg.PrinterSettings.IsValid = False Then
                msg = dlg.PrinterSettings.PrinterName & vbCrLf & vbCrLf
                msg &= "Printer's Apprentice could not access the settings for this printer. Please make sure the printer "
                msg &= "is turned on and connected to your computer or network."

                PSTaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "There is a printer problem.", msg, "", "", "", _
                    PSTaskDialog.eTaskDialogButtons.OK, _
                    PSTaskDialog.eSysIcons.Information, _
                    PSTaskDialog.eSysIcons.Information)
            Else
                ' Only the shared oGlobal.PrinterSettings changes here. ReadSheets reads its paper
                ' size only when the form loads.
                oGlobal.PrinterSettings = dlg.PrinterSettings
                'Refresh which printer is selected
                lblCurrentPrinter.Text = oGlobal.PrinterSettings.PrinterName
            End If
        End If
        dlg.Dispose()
        dlg = Nothing
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Debug.Print("frmPrint - cmdCancel_Click()")
        ' Setting DialogResult on a form shown with ShowDialog closes it, which runs the cleanup
        ' in frmPrint_FormClosing.
        DialogResult = DialogResult.Cancel
    End Sub
#End Region
#Region "More Events"
    Private Sub cboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStyle.SelectedIndexChanged
        SetDocumentSelection()
    End Sub

    Private Sub lstSampleSheets_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstSampleSheets.ItemCheck
        'we need to keep track of which sheet combination the user desires prior to printing
        Dim oSheet As cFontSheet = CType(lstSampleSheets.Items(e.Index), cFontSheet)
        ' ItemCheck fires before the box changes, so NewValue is the state being entered. CBool
        ' maps Unchecked (0) to False, and Checked (1) or Indeterminate (2) to True.
        oSheet.PrintMe = CBool(e.NewValue)
        SetDocumentSelection()
    End Sub

    ''' <summary>
    ''' Refresh repaints the bar and the label immediately rather than waiting for the next paint
    ''' message, so progress shows while page work continues. pPercent must lie within the bar's
    ''' Minimum to Maximum range, or setting Value throws.
    ''' </summary>
    Private Sub oCurrentSample_StatusMessage(ByVal pMsg As String, ByVal pPercent As Integer)
        ProgressBar.Value = pPercent
        ProgressBar.Refresh()
        lblStatus.Text = pMsg
        lblStatus.Refresh()
    End Sub
    ''' <summary>
    ''' Resets the status area and passes the rendered page count to the preview control.
    ''' ocurrentcatalog_endprint does the same for catalogs.
    ''' </summary>
    Private Sub oCurrentSample_EndPrint(ByVal pPageCount As Integer)
        lblStatus.Text = "Idle"
        lblStatus.Refresh()
        ProgressBar.Value = 0
        Me.ctlPrintPreview.pPageCount = pPageCount
    End Sub
    Private Sub ocurrentcatalog_endprint(ByVal pPageCount As Integer)
        lblStatus.Text = "Idle"
        lblStatus.Refresh()
        ProgressBar.Value = 0
        Me.ctlPrintPreview.pPageCount = pPageCount
    End Sub
    Private Sub oCurrentCatalog_StatusMessage(ByVal pMsg As String, ByVal pPercent As Integer)
        ProgressBar.Value = pPercent
        ProgressBar.Refresh()
        lblStatus.Text = pMsg
        lblStatus.Refresh()
    End Sub

    Private Sub chkPrintGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintGrid.CheckedChanged
        SetDocumentSelection()
    End Sub
    Private Sub chkPrintTextBounds_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintTextBounds.CheckedChanged
        SetDocumentSelection()
    End Sub

    Private Sub txtTitle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.Leave
        SetDocumentSelection()
    End Sub
    ''' <summary>
    ''' Only the newly checked radio acts. The button being cleared also raises CheckedChanged, but
    ''' it is ignored here.
    ''' </summary>
    Private Sub rdoCatalog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCatalog.CheckedChanged
        If rdoCatalog.Checked Then RadioChange(True)
    End Sub
    Private Sub rdoSampleSheets_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSampleSheets.CheckedChanged
        If rdoSampleSheets.Checked Then RadioChange(True)
    End Sub
    Private Sub cboCharacterSet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCharacterSet.SelectedIndexChanged
        SetDocumentSelection()
    End Sub
    ''' <summary>
    ''' The preview control asks for a rebuild, which discards and recreates the current print
    ''' object.
    ''' </summary>
    Private Sub ctlPrintPreview_RefreshPreview() Handles ctlPrintPreview.RefreshPreview
        SetDocumentSelection()
    End Sub

    Private Sub lnkBug_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBug.LinkClicked
        LaunchURL(oGlobal.UrlGdiPrintPreviewBugLink)
    End Sub

    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptions.Click
        Dim f As New frmOptions
        Dim dr As System.Windows.Forms.DialogResult

        'set the form mode 
        f.pOptionsMode = frmOptions.eOptionsMode.FontCatalog 'this should probably be in the design

        dr = f.ShowDialog(CType(Me, System.Windows.Forms.IWin32Window))
        f.Dispose()
        ' The dialog result is read into dr before Dispose, so disposing the options form first is
        ' harmless.
        If dr = Windows.Forms.DialogResult.OK Then
            'it is possible the user changed the page header/footer settings; re-set the document page 
            Me.SetDocumentSelection()
        End If
    End Sub

    ''' <summary>
    ''' Paints the status panel with the visual-style tab-page background, and only when visual
    ''' styles are available.
    ''' </summary>
    Private Sub pnlStatus_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlStatus.Paint
        If VisualStyles.VisualStyleRenderer.IsSupported Then
            Windows.Forms.TabRenderer.DrawTabPage(e.Graphics, pnlStatus.ClientRectangle)
        End If
    End Sub

    ''' <summary>
    ''' A radio switch raises CheckedChanged on both the cleared button and the set one, so a single
    ''' click can sort and rebuild twice.
    ''' </summary>
    Private Sub Sort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAsc.CheckedChanged, rdoDesc.CheckedChanged, rdoPath.CheckedChanged, rdoFaceName.CheckedChanged, rdoFullName.CheckedChanged, chkGroupby.CheckedChanged
        SortFonts()
    End Sub
#End Region

#Region "Private Methods"
    'load the character map for each font
    'will be consisted of the headdll's map for the selected character set and the 1252 (Roman) map

    Private Sub BuildCharacterMapForFonts()
        ' Each font is selected into a screen device context from pnlCharSet. For codes 1 to 255,
        ' the character from the chosen set's table (or from the 1252 table for symbol fonts) is
        ' tested with GetGlyphIndicesW, and glyph index 0 marks that code as missing in the font's
        ' pCharacterMap.
        Dim l As Integer = pFontsToPrint.Count
        ' The combobox value is a GDI set code, such as 204 for Cyrillic. It becomes an
        ' eCharacterSet and is mapped to its code-page table.
        Dim cs As eCharacterSet = CType(CByte(cboCharacterSet.SelectedValue()), eCharacterSet)
        Dim cs_map As eCharacterMap = mCharacterMap.CharacterSetToMap(cs)
        Dim rs_map As eCharacterMap = eCharacterMap.western_1252
        ' Index 0 of both tables is never read, because the loop starts at 1.
        Dim cs_chars(255) As cUnicodeMap
        Dim rs_chars(255) As cUnicodeMap
        Dim g As Graphics = Me.pnlCharSet.CreateGraphics
        Dim h As IntPtr = g.GetHdc()
        Dim p_hFont As Integer
        Dim p_hFontPrev As Integer
        Dim p_hFRet As Integer

        Dim c As String = ""

        'load the charsets if necessary
        mCharacterMap.LoadCharacterMap(cs_map, cs, cs_chars)
        ' The 1252 table is loaded every time because symbol fonts are always tested against it.
        mCharacterMap.LoadCharacterMap(rs_map, eCharacterSet.ANSI_CHARSET, rs_chars)

        ' Receives the glyph index of only the first character of c.
        Dim x(0) As Integer

        Dim i As Integer
        For i = 0 To l - 1
            Dim p_fam As cFontFamily = pFontsToPrint.Item(i)
            ' A GDI font is created from each font's ENUMLOGFONT and selected. After the inner
            ' loop the previous font is reselected and the new one deleted, so no handle outlives
            ' one pass.
            p_hFont = CreateFontIndirect(p_fam.tENUMLOGFONT)
            p_hFontPrev = SelectObject(h, p_hFont)

            Dim j As Integer
            For j = 1 To 255
                Dim o As New cUnicodeMap
                ' lfCharSet 2 is the GDI symbol set. Such fonts are mapped through 1252 whatever
                ' set the user picked.
                If (p_fam.tENUMLOGFONT.elfLogFont.lfCharSet = 2) Then
                    'treat symbol special
                    o.pIndex = j
                    o.pHex = rs_chars(j).pHex
                    o.pDesc = rs_chars(j).pDesc
                    c = rs_chars(j).sCharacter
                Else
                    'use the selected character set
                    o.pIndex = j
                    o.pHex = cs_chars(j).pHex
                    o.pDesc = cs_chars(j).pDesc
                    c = cs_chars(j).sCharacter
                End If

                GetGlyphIndicesW(h, c, c.Length, x(0))
                'a returned value of 0 means the glyphs is not in the font.
                'Meaning: "Character does not exist in font and default character is used."

                If c.Length > 0 Then
                    If x(0) = 0 Then
                        o.pHasGlyph = False
                    Else
                        o.pHasGlyph = True
                    End If
                End If
                ' For example, with Cyrillic chosen and a font that lacks the character at code
                ' 200, x(0) comes back 0 and entry 200 is stored with pHasGlyph False.
                pFontsToPrint.Item(i).pCharacterMap(j) = New cUnicodeMap(j, o.pHex, o.pDesc, o.pHasGlyph)
            Next
            p_hFRet = SelectObject(h, p_hFontPrev)
            p_hFRet = DeleteObject(p_hFont)
        Next
        ' The HDC is released before the Graphics that supplied it is disposed.
        g.ReleaseHdc(h)
        g.Dispose()
        ' Records which set these maps match, so SetDocumentSelection skips the rebuild until the
        ' user picks another set.
        _MapCharacterSet = CInt(cs)
    End Sub

    ''' <summary>
    ''' Adds one list item per font and adds TrueType fonts that are neither installed nor recently
    ''' installed to the shared oPFC collection. It then stores, for each font, the index in oPFC of
    ''' the family named by its face name.
    ''' </summary>
    Private Sub LoadFonts()
        Dim RecentlyInstalledCounter As Integer = -1
        Dim l As Integer = -1
        Dim i As Integer = -1
        Dim KeyString As String = ""
        Dim bTempInstall As Boolean = False

        l = pFontsToPrint.Count
        ' With an empty collection l is 0, the array has no slots, and nothing is added to the
        ' list.
        Dim FontItems(l - 1) As ListViewItem
        For i = 0 To l - 1
            Dim oFontFamily As cFontFamily = pFontsToPrint.Item(i)
            oFontFamily.bRecentlyInstalled = oRecentlyInstalled.IsRecent(oFontFamily.sFontFile)
            Dim lvi As New ListViewItem(oFontFamily.sFullName, oFontFamily.nIcon)
            FontItems(i) = lvi
            If oFontFamily.nOutlineType = FontOutlineType.TrueType Then
                ' Or on two Booleans gives True when either flag is set, so only fonts with both
                ' flags False are loaded from file.
                If (oFontFamily.bInstalled Or oFontFamily.bRecentlyInstalled) = False Then
                    RecentlyInstalledCounter = AddFontToPFC(oPFC, oFontFamily.sFontFile)
                    bTempInstall = True
                End If
            End If
        Next
        lstFonts.Items.AddRange(FontItems)

        'find the index in Global.PFC containing the font
        Dim h As New Hashtable
        Dim ii As Integer
        ' Family names must be unique in oPFC, because Hashtable.Add throws on a repeated key.
        For ii = 0 To oPFC.Families.Length - 1
            h.Add(oPFC.Families(ii).Name, ii)
        Next
        For i = 0 To l - 1
            Dim oFontFamily As cFontFamily = pFontsToPrint.Item(i)
            KeyString = oFontFamily.sFaceName
            ' A face name not found in h yields Nothing, which CInt turns into 0.
            oFontFamily.nPfcIndex = CInt(h.Item(KeyString))
        Next

        ' For example, l = 1 gives "1 font to print" and l = 3 gives "3 fonts to print".
        lblFontCount.Text = CStr(l) & " font" & IIf(l > 1, "s ", " ") & "to print"

        h.Clear()
        h = Nothing

        ' Shows the warning panel whenever any font was loaded from file here, even when the list
        ' is the installed-fonts list.
        If bTempInstall = True Then
            pnlBug.Visible = True
        End If
    End Sub

    'This routine will set the current print preview and print document selection based on what the user selected as options
    Private Sub SetDocumentSelection()
        ' While bLoading is True, control changes made during Load return here without building
        ' anything.
        If bLoading = True Then Exit Sub
        Dim icharset As eCharacterSet = eCharacterSet.ANSI_CHARSET

        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the slow rebuild starts.
        Application.DoEvents()

        icharset = CType(CByte(cboCharacterSet.SelectedValue()), eCharacterSet)

        'Set up the dialog with stuff that should remain the same
        If Not oCurrentSample Is Nothing Then
            ' The preview's document came from the old print object, so it is released before that
            ' object. The handlers are removed so the discarded object no longer updates this
            ' form.
            If Not IsNothing(Me.ctlPrintPreview.ppMain.Document) Then

                Me.ctlPrintPreview.ppMain.Document.Dispose()
                Me.ctlPrintPreview.ppMain.Document = Nothing
            End If
            RemoveHandler oCurrentSample.StatusMessage, AddressOf oCurrentSample_StatusMessage
            RemoveHandler oCurrentSample.EndPrint, AddressOf oCurrentSample_EndPrint
            oCurrentSample.Dispose()
            oCurrentSample = Nothing
        End If

        If Not oCurrentCatalog Is Nothing Then
            If Not IsNothing(Me.ctlPrintPreview.ppMain.Document) Then
                Me.ctlPrintPreview.ppMain.Document.Dispose()
                Me.ctlPrintPreview.ppMain.Document = Nothing
            End If
            RemoveHandler oCurrentCatalog.StatusMessage, AddressOf oCurrentCatalog_StatusMessage
            RemoveHandler oCurrentCatalog.EndPrint, AddressOf ocurrentcatalog_endprint
            oCurrentCatalog.Dispose()
            oCurrentCatalog = Nothing
        End If
        ' Hidden by default. Only the sample-sheet branch with no sheet selected shows it again,
        ' and cmdPrint's enabled state follows it.
        Me.ctlPrintPreview.pnlPleaseSelect.Visible = False


        If rdoCatalog.Checked Then
            oCurrentCatalog = New cPrintCatalog
            oCurrentCatalog.pFontsToPrint = pFontsToPrint
            oCurrentCatalog.pPrintGrid = chkPrintGrid.Checked
            oCurrentCatalog.pPrintTextBounds = chkPrintTextBounds.Checked
            oCurrentCatalog.Style = CType(cboStyle.SelectedItem, cFontSheet)
            ' A new document and the built maps are compared with the chosen set. The character maps
            ' are rebuilt first because the page drawing reads them.
            If oCurrentCatalog.pPageOptions.CharacterSet <> icharset Or _MapCharacterSet <> CInt(icharset) Then
                BuildCharacterMapForFonts()
                oCurrentCatalog.pPageOptions.CharacterSet = icharset
            End If

            oCurrentCatalog.pPrintWatermark = True
            oCurrentCatalog.Title = txtTitle.Text

            ' Group titles apply only when the checkbox is enabled, which SortFonts allows for
            ' face-name and path sorting. Comparing _b with each radio picks the break that
            ' matches the sort key.
            If chkGroupby.Enabled = True And chkGroupby.Checked = True Then
                Dim _b As Boolean = True
                If _b = rdoFaceName.Checked Then
                    oCurrentCatalog.pPageOptions.CatalogBreak = CatalogBreakType.BreakOnFontFamily
                ElseIf _b = rdoPath.Checked Then
                    oCurrentCatalog.pPageOptions.CatalogBreak = CatalogBreakType.BreakOnPath
                End If
            Else
                oCurrentCatalog.pPageOptions.CatalogBreak = CatalogBreakType.NoBreak
            End If
            AddHandler oCurrentCatalog.StatusMessage, AddressOf oCurrentCatalog_StatusMessage
            AddHandler oCurrentCatalog.EndPrint, AddressOf ocurrentcatalog_endprint
            Me.ctlPrintPreview.ppMain.Document = oCurrentCatalog.Document
        End If
        If rdoSampleSheets.Checked Then
            ' With SelectedCount 0 no sample object is made, the preview is emptied, and the
            ' please-select panel appears.
            If oSampleSheets.SelectedCount > 0 Then
                'First, reset all the prints flags to false - they will be reset to force the sample sheets to print in the order displayed in the listbox
                oSampleSheets.ResetPrintFlags()

                oCurrentSample = New cPrintSample
                oCurrentSample.pFontsToPrint = pFontsToPrint
                oCurrentSample.pPrintGrid = chkPrintGrid.Checked
                oCurrentSample.pPrintTextBounds = chkPrintTextBounds.Checked
                ' This is the same test as in the catalog branch: a mismatch in either the page
                ' options or _MapCharacterSet rebuilds the maps before the object is used.
                If oCurrentSample.pPageOptions.CharacterSet <> icharset Or _MapCharacterSet <> CInt(icharset) Then
                    BuildCharacterMapForFonts()
                    oCurrentSample.pCharacterSet = icharset
                End If
                oCurrentSample.pPrintWatermark = True


                'must be set LAST for printing and preview to work together.  Call to InvalidatePreview will call
                'SetPrintText() which is when the document text is set (if you set before, SetPrintText will overwrite document text)
                oCurrentSample.pPrintSelection = oSampleSheets 'set the selected catalog for printing 
                AddHandler oCurrentSample.StatusMessage, AddressOf oCurrentSample_StatusMessage
                AddHandler oCurrentSample.EndPrint, AddressOf oCurrentSample_EndPrint
                Me.ctlPrintPreview.ppMain.Document = oCurrentSample.Document
            Else
                Me.ctlPrintPreview.ppMain.Document = Nothing
                Me.ctlPrintPreview.pnlPleaseSelect.Visible = True
            End If
        End If

        ' Forces the preview to re-render from whichever document is now attached, or to clear
        ' when none is.
        Me.ctlPrintPreview.ppMain.InvalidatePreview()
        ' Printing is allowed only when the please-select panel is hidden, which means a document
        ' is attached.
        cmdPrint.Enabled = IIf(Me.ctlPrintPreview.pnlPleaseSelect.Visible = True, False, True)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub RadioChange(ByVal pSetDocument As Boolean)
        ' Catalog mode enables the title and style controls and disables the sheet list. Sample
        ' mode does the reverse.
        If rdoCatalog.Checked Then 'show options that are unique to catalogs
            txtTitle.Enabled = True
            cboStyle.Enabled = True
            lstSampleSheets.Enabled = False
        End If

        If rdoSampleSheets.Checked Then 'show options that are unique to sample sheets
            txtTitle.Enabled = False
            cboStyle.Enabled = False
            lstSampleSheets.Enabled = True
        End If

        If pSetDocument Then SetDocumentSelection()

    End Sub
    Private Function CountSelectedSampleSheets() As Integer
        Dim c As Integer = 0
        c = lstSampleSheets.CheckedItems.Count
        Return c
    End Function

    Private Sub SaveSettings()
        ' Saves the title and window placement under the same keys RestoreSettings reads, so the
        ' next opening starts where this one ended.
        With oGlobal.Settings
            .SetValue(SettingKey.InventoryTitle, txtTitle.Text)

            'Save the window state
            SettingsUtility.SaveWindowLocation(Me, SettingKey.PrintWindowPlacement)
        End With
    End Sub
    Private Sub RestoreSettings()
        With oGlobal.Settings
            'Reset
            txtTitle.Text = .GetString(SettingKey.InventoryTitle)

            'Get the window state
            SettingsUtility.RestoreWindowLocation(Me, SettingKey.PrintWindowPlacement)
        End With
    End Sub
    Private Sub ReadSheets()
        Dim p As String = ""
        Dim sPath As String = ""
        Dim b_a4 As Boolean = False
        ' When running from a bin folder, the pdl folder is looked for one level up. For example,
        ' a startup path ending in \App\bin gives \App\bin\..\pdl\.
        If Application.StartupPath.IndexOf("\bin") > 0 Then
            sPath = Application.StartupPath & "\..\pdl\"
        Else
            sPath = Application.StartupPath & "\pdl\"
        End If

        ' The A4 variants are used only when the printer's default paper is named exactly "A4".
        ' Sample sheets have a single version for all paper sizes.
        b_a4 = (oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.PaperName = "A4")

        ' Clearing first keeps a repeated call from duplicating entries.
        oCatalogs.Clear()
        If b_a4 = True Then
            p = Path.Combine(sPath, "catalog1-singleA4.xml")
        Else
            p = Path.Combine(sPath, "catalog1-single.xml")
        End If
        oCatalogs.Add(New cFontSheet("Single Column - 1 Line", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "catalog1-doubleA4.xml")
        Else
            p = Path.Combine(sPath, "catalog1-double.xml")
        End If
        oCatalogs.Add(New cFontSheet("Single Column - 2 Line", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "catalog1-tripleA4.xml")
        Else
            p = Path.Combine(sPath, "catalog1-triple.xml")
        End If
        oCatalogs.Add(New cFontSheet("Single Column - 3 Line", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "2columnA4.xml")
        Else
            p = Path.Combine(sPath, "2column.xml")
        End If
        oCatalogs.Add(New cFontSheet("Two Columns", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "3columnA4.xml")
        Else
            p = Path.Combine(sPath, "3column.xml")
        End If
        oCatalogs.Add(New cFontSheet("Three Columns", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "4columnA4.xml")
        Else
            p = Path.Combine(sPath, "4column.xml")
        End If
        oCatalogs.Add(New cFontSheet("Four Columns", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "catalog-keyboardA4.xml")
        Else
            p = Path.Combine(sPath, "catalog-keyboard.xml")
        End If
        oCatalogs.Add(New cFontSheet("Keyboard Layout", "Something cool", p))

        If b_a4 = True Then
            p = Path.Combine(sPath, "catalog2A4.xml")
        Else
            p = Path.Combine(sPath, "catalog2.xml")
        End If
        oCatalogs.Add(New cFontSheet("Catalog 2", "Something cool", p))


        If b_a4 = True Then
            p = Path.Combine(sPath, "catalog3upA4.xml")
        Else
            p = Path.Combine(sPath, "catalog3up.xml")
        End If
        oCatalogs.Add(New cFontSheet("Catalog - 3 Up", "Something cool", p))


        oSampleSheets.Clear()

        p = Path.Combine(sPath, "sample1.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 1", "Something cool", p))
        p = Path.Combine(sPath, "sample2.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 2", "Something cool", p))
        p = Path.Combine(sPath, "sample3.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 3", "Something cool", p))
        p = Path.Combine(sPath, "sample4.xml")
        oSampleSheets.Add(New cFontSheet("Sample Sheet 4", "Something cool", p))

        p = Path.Combine(sPath, "fontinfo.xml")
        oSampleSheets.Add(New cFontSheet("Font Information Sheet", "Something cool", p))
        p = Path.Combine(sPath, "72pointset.xml")
        oSampleSheets.Add(New cFontSheet("72 Point Set", "Something cool", p))
        p = Path.Combine(sPath, "keyboard.xml")
        oSampleSheets.Add(New cFontSheet("Keyboard Chart", "Something cool", p))
        p = Path.Combine(sPath, "charset1.xml")
        oSampleSheets.Add(New cFontSheet("Character Set 1", "Something cool", p))
        p = Path.Combine(sPath, "charset2.xml")
        oSampleSheets.Add(New cFontSheet("Character Set 2", "Something cool", p))

    End Sub

    Private Sub SortFonts()
        ' One comparer is chosen from the sort-key and direction radios. If no pair matches,
        ' comparer stays Nothing and is passed to Sort as it is.
        Dim comparer As IComparer = Nothing

        Select Case True
            Case rdoFullName.Checked And rdoAsc.Checked
                comparer = New cFontFamily.SortFullNameAscendingHelper
            Case rdoFullName.Checked And rdoDesc.Checked
                comparer = New cFontFamily.SortFullNameDescendingHelper
            Case rdoFaceName.Checked And rdoAsc.Checked
                comparer = New cFontFamily.SortFaceNameAscendingHelper
            Case rdoFaceName.Checked And rdoDesc.Checked
                comparer = New cFontFamily.SortFaceNameDescendingHelper
            Case rdoPath.Checked And rdoAsc.Checked
                comparer = New cFontFamily.SortFilePathAscendingHelper
            Case rdoPath.Checked And rdoDesc.Checked
                comparer = New cFontFamily.SortFilePathDecendingHelper
        End Select

        ' Group titles apply only to face-name and path sorting, so full-name sorting disables the
        ' checkbox. SetDocumentSelection then treats a disabled checkbox as NoBreak.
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


        'Sort
        _FontsToPrint.Sort(comparer)


        ' The rebuild gives the reordered pFontsToPrint to a new print object.
        SetDocumentSelection()
        Me.ctlPrintPreview.ppMain.InvalidatePreview()
        'Display the change
    End Sub

    ' ---------- FONT INSTALLATION ROUTINES
    'pre-installes type1/openType CFF fonts so that they are available for us when we need them
    'at this point we know that they are monitored for changes and have been rescanned
    Private Sub InstallType1Fonts()
        ' Type 1 fonts, and OpenType fonts with PostScript outlines, are added as private
        ' resources. When both a metric file and a font file exist, their names are joined with a
        ' pipe, metric file first.
        Dim rc As Integer
        Dim b As Boolean = False
        Dim c As Integer = pFontsToPrint.Count
        Dim i As Integer
        Dim sMetricFile As String = ""
        Dim sFontFile As String = ""
        For i = 0 To c - 1
            With pFontsToPrint.Item(i)
                'load format lookalike fonts that do not have a valid TTF or OTF structure (type1 and openType cff)
                b = (.nFontType = FontType.Type1) Or (.nFontType = FontType.OpenType And .nOutlineType = FontOutlineType.Postscript)

                'With Type1 fonts there are two files per face name, an PFB/PFM and a PFB/INF
                'so, we simply need to load them and request that .Net build the font name enum
                sMetricFile = .sMetricFile
                sFontFile = .sFontFile

                If b Then
                    'remember that this is a private font
                    If sMetricFile.Length > 0 And sFontFile.Length > 0 Then
                        ' For example, metric file a.pfm and font file a.pfb give the string
                        ' a.pfm|a.pfb.
                        Dim sReference As String = sMetricFile & "|" & sFontFile
                        rc = AddFontResourceEx(sReference, FR_PRIVATE, IntPtr.Zero)
                    Else
                        ' With only one file name, as for an OpenType CFF file, that name alone is
                        ' passed.
                        rc = AddFontResourceEx(sFontFile, FR_PRIVATE, IntPtr.Zero)
                    End If
                End If
            End With
        Next
    End Sub
    Private Sub RemoveType1Fonts()
        ' Mirrors InstallType1Fonts, using the same type test and the same file string, so each
        ' RemoveFontResourceEx call matches an earlier add with the FR_PRIVATE flag.
        Dim rc As Integer
        Dim b As Boolean = False
        Dim c As Integer = pFontsToPrint.Count
        Dim i As Integer
        Dim sMetricFile As String = ""
        Dim sFontFile As String = ""
        For i = 0 To c - 1
            With pFontsToPrint.Item(i)
                'unload format lookalike fonts that do not have a valid TTF or OTF structure (type1 and openType cff)
                b = (.nFontType = FontType.Type1) Or (.nFontType = FontType.OpenType And .nOutlineType = FontOutlineType.Postscript)

                'With Type1 fonts there are two files per face name, an PFB/PFM and a PFB/INF
                sMetricFile = .sMetricFile
                sFontFile = .sFontFile

                If b Then
                    'remember that this is a private font
                    If sMetricFile.Length > 0 And sFontFile.Length > 0 Then
                        Dim sReference As String = sMetricFile & "|" & sFontFile
                        rc = RemoveFontResourceEx(sReference, FR_PRIVATE, IntPtr.Zero)
                    Else
                        rc = RemoveFontResourceEx(sFontFile, FR_PRIVATE, IntPtr.Zero)
                    End If
                End If
            End With
        Next
    End Sub

#End Region

End Class 'frmPrint
End Namespace
