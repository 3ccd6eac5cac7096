' Shows an options dialog in which a list on the left picks one of eight settings pages, each a
' user control placed at the same spot, with one page shown at a time. On load the page controls
' are filled from oGlobal.Settings, laid out and hidden, and then the list is built for the
' current pOptionsMode. Picking a list entry swaps the visible page through ShowNewPage.
' _CurrentControl and _CurrentPage record the visible page and are shared by that handler and the
' pCurrentPage property. OK writes every page's controls back to the settings store, Cancel writes
' nothing, and pOptionsMode must be set before the form loads because the list is built only once,
' during Load.
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class frmOptionsNew

#Region " Private Variables "

    Private nDialogResult As System.Windows.Forms.DialogResult
    ''' <summary>
    ''' Read only by InitOptionsList during Load, so a change made after the form has loaded does
    ''' not alter which entries the list holds.
    ''' </summary>
    Private _OptionsMode As eOptionsMode = eOptionsMode.General
    ''' <summary>
    ''' Kept in step with _CurrentControl by both the pCurrentPage setter and ShowNewPage, so it
    ''' always names the page whose control was last made visible.
    ''' </summary>
    Private _CurrentPage As eOptionsPage = eOptionsPage.General
    ''' <summary>
    ''' The page control that is currently visible; the pCurrentPage setter and ShowNewPage hide it
    ''' before showing another, so at most one page is visible through those paths.
    ''' </summary>
    Private _CurrentControl As System.Windows.Forms.Control = ctlTabUI

#End Region

#Region " Properties"

    ''' <summary>
    ''' Setting this switches pages directly without going through the list: it hides the visible
    ''' control, maps the enum value to its page control, shows that control and records both. The
    ''' list's selected entry is not changed here, so the list highlight can differ from the page
    ''' shown.
    ''' </summary>
    Public Property pCurrentPage() As eOptionsPage
        Get
            Return _CurrentPage
        End Get
        Set(ByVal Value As eOptionsPage)
            Dim nCurPage As System.Windows.Forms.Control = Nothing
            _CurrentControl.Visible = False
            Select Case Value
                Case eOptionsPage.General
                    nCurPage = ctlTabUI
                Case eOptionsPage.FontViewing
                    nCurPage = ctlTabFontViewing
                Case eOptionsPage.MenuColor
                    nCurPage = ctlTabColors
                Case eOptionsPage.Fontfiles
                    nCurPage = ctlFontFiles
                Case eOptionsPage.FontCatalogs
                    nCurPage = ctlFontCatalog
                Case eOptionsPage.SampleSheets
                    nCurPage = ctlSampleSheets
                Case eOptionsPage.SampleParagraphs
                    nCurPage = CtlSampleParagraphs
                Case eOptionsPage.SampleText
                    nCurPage = ctlSampleText
            End Select
            nCurPage.Visible = True
            _CurrentPage = Value
            _CurrentControl = nCurPage
        End Set
    End Property

    Public Property pOptionsMode() As eOptionsMode
        Get
            Return _OptionsMode
        End Get
        Set(ByVal Value As eOptionsMode)
            _OptionsMode = Value
        End Set
    End Property

#End Region

#Region " Private Subs "

    ''' <summary>
    ''' Load order matters: controls are filled before they are laid out and hidden, and the list
    ''' comes last because selecting its first entry fires SelectedIndexChanged, which shows exactly
    ''' one page on top of the hidden set.
    ''' </summary>
    Private Sub frmOptionsNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlOptions.BorderStyle = BorderStyle.None
        SetFormFont(Me)
        Try
            ' One Font is built from the form's font name and the catalog page title's size and
            ' style, and that single instance is shared by all eight page titles so they look the
            ' same. If creating or assigning it throws, the titles keep whatever font they already
            ' had.
            Dim sfnt As New Font(Me.Font.Name, ctlFontCatalog.lblTitle.Font.Size, ctlFontCatalog.lblTitle.Font.Style, GraphicsUnit.Point)
            ctlFontCatalog.lblTitle.Font = sfnt
            ctlFontFiles.lblTitle.Font = sfnt
            CtlSampleParagraphs.lblTitle.Font = sfnt
            ctlSampleSheets.lblTitle.Font = sfnt
            ctlSampleText.lblTitle.Font = sfnt
            ctlTabColors.lblTitle.Font = sfnt
            ctlTabFontViewing.lblTitle.Font = sfnt
            ctlTabUI.lblTitle.Font = sfnt
        Catch ex As Exception

        End Try
        RestoreSettings()
        InitAllPages()
        HideAllPages()
        InitOptionsList()
    End Sub

    ''' <summary>
    ''' Fires whenever InitOptionsList sets the initial index and whenever the user picks an entry;
    ''' the selected item carries both the page enum and the control to show.
    ''' </summary>
    Private Sub lstOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOptions.SelectedIndexChanged
        Dim pLI As cOptionsListItem = lstOptions.SelectedItem
        ShowNewPage(pLI)
    End Sub

    ''' <summary>
    ''' Settings are written before DialogResult is set, because setting DialogResult on a modal
    ''' form closes it.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SaveSettings()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Nothing is saved, so edits made on any page are dropped; the stored values stay as they were
    ''' when the form loaded.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Hides the previous page when there is one, then takes both the control and the page enum
    ''' from the list item, so _CurrentPage always matches the control being shown.
    ''' </summary>
    Private Sub ShowNewPage(ByVal pLI As cOptionsListItem)
        If Not IsNothing(_CurrentControl) Then
            _CurrentControl.Visible = False
        End If
        _CurrentControl = pLI.pControl
        _CurrentPage = pLI.pPage
        _CurrentControl.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the list for the current mode: General lists all eight pages, while the two catalog
    ''' modes list only the four catalog and sample pages. The starting index is 0 in General and
    ''' FontCatalog modes and 1 in FontCatalogProperties mode, which for the four-entry list is
    ''' Sample Sheets.
    ''' </summary>
    Private Sub InitOptionsList()
        ' Held as Object starting at -1, so a mode with no matching Case leaves the list empty,
        ' skips the selection below and shows no page.
        Dim pInitialSelection As Object = -1
        Dim nItem As cOptionsListItem

        'populate list
        Select Case pOptionsMode
            Case eOptionsMode.General
                nItem = New cOptionsListItem("General Options", eOptionsPage.General, ctlTabUI)
                lstOptions.Items.Add(nItem)
                pInitialSelection = 0

                nItem = New cOptionsListItem("Font Viewing", eOptionsPage.FontViewing, ctlTabFontViewing)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Menus & Colors", eOptionsPage.MenuColor, ctlTabColors)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Font Files", eOptionsPage.Fontfiles, ctlFontFiles)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Font Catalogs", eOptionsPage.FontCatalogs, ctlFontCatalog)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Sheets", eOptionsPage.SampleSheets, ctlSampleSheets)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Paragraphs", eOptionsPage.SampleParagraphs, CtlSampleParagraphs)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Text", eOptionsPage.SampleText, ctlSampleText)
                lstOptions.Items.Add(nItem)
            Case eOptionsMode.FontCatalog
                nItem = New cOptionsListItem("Font Catalogs", eOptionsPage.FontCatalogs, ctlFontCatalog)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Sheets", eOptionsPage.SampleSheets, ctlSampleSheets)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Paragraphs", eOptionsPage.SampleParagraphs, CtlSampleParagraphs)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Text", eOptionsPage.SampleText, ctlSampleText)
                lstOptions.Items.Add(nItem)
                pInitialSelection = 0
            Case eOptionsMode.FontCatalogProperties
                nItem = New cOptionsListItem("Font Catalogs", eOptionsPage.FontCatalogs, ctlFontCatalog)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Sheets", eOptionsPage.SampleSheets, ctlSampleSheets)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Paragraphs", eOptionsPage.SampleParagraphs, CtlSampleParagraphs)
                lstOptions.Items.Add(nItem)

                nItem = New cOptionsListItem("Sample Text", eOptionsPage.SampleText, ctlSampleText)
                lstOptions.Items.Add(nItem)

                pInitialSelection = 1
        End Select

        ' The list rows are drawn by lstOptions_DrawItem, which reads pText itself, so
        ' DisplayMember decides the text only if the list is drawn in the normal way.
        lstOptions.ValueMember = "pPage"
        lstOptions.DisplayMember = "pText"
        ' Setting SelectedIndex raises SelectedIndexChanged, which is what makes the first page
        ' visible once the dialog opens.
        If pInitialSelection > -1 Then
            lstOptions.SelectedIndex = pInitialSelection
        End If

    End Sub

    ''' <summary>
    ''' Every page is placed at the panel's top-left corner so they all overlap, and visibility
    ''' alone decides which one is seen. The 375 by 460 minimum keeps each page at least that large,
    ''' and anchoring to left and right lets a page widen with the panel while its top edge stays
    ''' fixed.
    ''' </summary>
    Private Sub InitAllPages()
        Dim nPoint As System.Drawing.Point = New System.Drawing.Point(0, 0)
        Dim nSize As System.Drawing.Size = New System.Drawing.Size(375, 460)

        ctlTabUI.Location = nPoint
        ctlTabUI.MinimumSize = nSize
        ctlTabUI.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ctlTabColors.Location = nPoint
        ctlTabColors.MinimumSize = nSize
        ctlTabColors.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ctlFontCatalog.Location = nPoint
        ctlFontCatalog.MinimumSize = nSize
        ctlFontCatalog.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ctlFontFiles.Location = nPoint
        ctlFontFiles.MinimumSize = nSize
        ctlFontFiles.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        CtlSampleParagraphs.Location = nPoint
        CtlSampleParagraphs.MinimumSize = nSize
        CtlSampleParagraphs.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ctlSampleSheets.Location = nPoint
        ctlSampleSheets.MinimumSize = nSize
        ctlSampleSheets.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ctlSampleText.Location = nPoint
        ctlSampleText.MinimumSize = nSize
        ctlSampleText.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ctlTabFontViewing.Location = nPoint
        ctlTabFontViewing.MinimumSize = nSize
        ctlTabFontViewing.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    ''' <summary>
    ''' Called after layout and before the list is built, so the page chosen by InitOptionsList is
    ''' the only one visible when the dialog first shows.
    ''' </summary>
    Private Sub HideAllPages()
        ctlFontCatalog.Visible = False
        ctlFontFiles.Visible = False
        CtlSampleParagraphs.Visible = False
        ctlSampleSheets.Visible = False
        ctlSampleText.Visible = False
        ctlTabColors.Visible = False
        ctlTabUI.Visible = False
        ctlTabFontViewing.Visible = False
    End Sub

    ''' <summary>
    ''' Copies every page's controls into the settings store, including pages that were never
    ''' opened, since RestoreSettings filled all of them at load. Checkbox states are passed as
    ''' Booleans, combo boxes as either SelectedValue or Text, and colors as ARGB integers.
    ''' </summary>
    Private Sub SaveSettings()
        Dim nSet As Settings = oGlobal.Settings

        nSet.SetValue(SettingKey.TabOrder, ctlTabUI.GetTabOrderString)
        nSet.SetValue(SettingKey.MinimizeToTray, ctlTabUI.chkMinimizeToTray.Checked)
        nSet.SetValue(SettingKey.OptionVisualStyles, ctlTabUI.chkVisualStyles.Checked)
        nSet.SetValue(SettingKey.Windows7ShowHiddenFonts, ctlTabUI.chkShowHiddenFonts.Checked)
        nSet.SetValue(SettingKey.ProtectSystemFonts, ctlTabUI.chkProtect.Checked)
        ' Selection mode is stored as the text "0" or "1" and read back in RestoreSettings with
        ' GetInt, where it is compared with the eLvSelectionMode members.
        If ctlTabUI.rdoSelectClassic.Checked Then
            nSet.SetValue(SettingKey.SelectionMode, "0")
        Else
            nSet.SetValue(SettingKey.SelectionMode, "1")
        End If

        'View Page
        nSet.SetValue(SettingKey.ShowFullPath, ctlTabFontViewing.chkDisplayFullPath.Checked)
        nSet.SetValue(SettingKey.OptionShowAnsi, ctlTabFontViewing.chkDisplayANSI.Checked)
        nSet.SetValue(SettingKey.OptionShowUnicode, ctlTabFontViewing.chkDisplayUnicode.Checked)
        nSet.SetValue(SettingKey.OptionShowDropShadow, ctlTabFontViewing.chkDropShadow.Checked)

        ' This value is saved from the combo's Text, while the next three combos save their
        ' SelectedValue; RestoreSettings writes it back into Text from an integer.
        nSet.SetValue(SettingKey.OptionGridValueSize, ctlTabFontViewing.cboCharacterSetValueSize.Text)
        nSet.SetValue(SettingKey.OptionGridSize, ctlTabFontViewing.cboGridSize.SelectedValue)
        nSet.SetValue(SettingKey.OptionCharacterSet, ctlTabFontViewing.cboCharacterSet.SelectedValue)
        nSet.SetValue(SettingKey.OptionSubRange, ctlTabFontViewing.cboSubrange.SelectedValue)

        'Colors page
        nSet.SetValue(SettingKey.MenuStyle, ctlTabColors.cboMenuStyle.SelectedValue)
        nSet.SetValue(SettingKey.ToolbarStyle, ctlTabColors.cboToolbarStyle.SelectedValue)
        nSet.SetValue(SettingKey.UserInterfaceIcons, ctlTabColors.cboToolbarIcons.SelectedValue)

        ' ToArgb packs alpha and RGB into one Integer, and RestoreSettings turns it back into a
        ' Color with Color.FromArgb.
        nSet.SetValue(SettingKey.PaneCaptionColor1, ctlTabColors.cmdColor1.pSelectedColor.ToArgb)
        nSet.SetValue(SettingKey.PaneCaptionColor2, ctlTabColors.cmdColor2.pSelectedColor.ToArgb)
        nSet.SetValue(SettingKey.PaneCaptionColorText, ctlTabColors.cmdColorText.pSelectedColor.ToArgb)

        'Font Files Page
        oGlobal.FontGroupFolder = ctlFontFiles.txtFolder.Text
        nSet.SetValue(SettingKey.RefreshFontCache, ctlFontFiles.chkRebuildCache.Checked)

        'Sample Sheet Page
        nSet.SetValue(SettingKey.SampleSheetPrintFontName, ctlSampleSheets.chkPrintFontName.Checked)
        nSet.SetValue(SettingKey.SampleSheetPrintFontType, ctlSampleSheets.chkPrintFontType.Checked)
        nSet.SetValue(SettingKey.SampleSheetPrintFileName, ctlSampleSheets.chkPrintFileName.Checked)
        nSet.SetValue(SettingKey.SampleSheetPrintFileSize, ctlSampleSheets.chkPrintFileSize.Checked)
        nSet.SetValue(SettingKey.SampleSheetPrintFullPath, ctlSampleSheets.chkPrintFullPath.Checked)
        nSet.SetValue(SettingKey.SampleSheetPrintPageNumbers, ctlSampleSheets.chkPrintPageNumbers.Checked)

        nSet.SetValue(SettingKey.SampleText1, ctlSampleSheets.cboSampleText1.Text)
        nSet.SetValue(SettingKey.SampleText2, ctlSampleSheets.cboSampleText2.Text)
        nSet.SetValue(SettingKey.SampleText3, ctlSampleSheets.cboSampleText3.Text)
        nSet.SetValue(SettingKey.SampleText4, ctlSampleSheets.cboSampleText4.Text)

        nSet.SetValue(SettingKey.SampleSheetLeftFooter, ctlSampleSheets.txtFooterLeft.Text)
        nSet.SetValue(SettingKey.SampleSheetRightFooter, ctlSampleSheets.txtFooterRight.Text)

        With ctlFontCatalog
            nSet.SetValue(SettingKey.InventoryPrintFontName, .chkPrintFontName.Checked)
            nSet.SetValue(SettingKey.InventoryPrintFontType, .chkPrintFontType.Checked)
            nSet.SetValue(SettingKey.InventoryPrintFileName, .chkPrintFileName.Checked)
            nSet.SetValue(SettingKey.InventoryPrintFileSize, .chkPrintFileSize.Checked)
            nSet.SetValue(SettingKey.InventoryPrintFullPath, .chkPrintFullPath.Checked)
            nSet.SetValue(SettingKey.InventoryPrintPageNumbers, .chkPrintPageNumbers.Checked)

            nSet.SetValue(SettingKey.InventoryFontSize, .cboFontSize.Text)
            nSet.SetValue(SettingKey.InventoryInfoSize, .cboInfoFontSize.Text)

            nSet.SetValue(SettingKey.InventorySampleText1, .cboSampleText1.Text)
            nSet.SetValue(SettingKey.InventorySampleText2, .cboSampleText2.Text)
            nSet.SetValue(SettingKey.InventorySampleText3, .cboSampleText3.Text)
            nSet.SetValue(SettingKey.InventorySampleText4, .cboSampleText4.Text)

            nSet.SetValue(SettingKey.InventoryLeftFooter, .txtFooterLeft.Text)
            nSet.SetValue(SettingKey.InventoryRightFooter, .txtFooterRight.Text)
        End With

        'Sample Paragraphs
        Dim sP As String
        ' Line breaks are swapped for the token "@cr" so a paragraph of several lines is stored as
        ' one value. For example "A" CRLF "B" is saved as "A@crB", and RestoreSettings turns "@cr"
        ' back into CRLF.
        sP = CtlSampleParagraphs.txtParagraph1.Text.Replace(vbCrLf, "@cr")
        nSet.SetValue(SettingKey.SampleParagraph1, sP)
        sP = CtlSampleParagraphs.txtParagraph2.Text.Replace(vbCrLf, "@cr")
        nSet.SetValue(SettingKey.SampleParagraph2, sP)

        'Sample Text
        nSet.SetValue(SettingKey.UserQuote1, ctlSampleText.txtSample1.Text)
        nSet.SetValue(SettingKey.UserQuote2, ctlSampleText.txtSample2.Text)
        nSet.SetValue(SettingKey.UserQuote3, ctlSampleText.txtSample3.Text)
        nSet.SetValue(SettingKey.UserQuote4, ctlSampleText.txtSample4.Text)
        nSet.SetValue(SettingKey.UserQuote5, ctlSampleText.txtSample5.Text)
        nSet.SetValue(SettingKey.UserQuote6, ctlSampleText.txtSample6.Text)
        nSet.SetValue(SettingKey.UserQuote7, ctlSampleText.txtSample7.Text)
        nSet.SetValue(SettingKey.UserQuote8, ctlSampleText.txtSample8.Text)
    End Sub

    ''' <summary>
    ''' Loads every stored value into the page controls at startup, so whichever page is opened
    ''' already shows the saved state. Where a default is passed to GetBool or GetInt, that default
    ''' applies when the key is absent; for example a missing ProtectSystemFonts leaves the box
    ''' checked.
    ''' </summary>
    Private Sub RestoreSettings()
        Dim nSet As Settings = oGlobal.Settings
        Dim nGridSize As Integer = 0
        Dim nValue As Integer = 0
        Dim nClr As Color = Nothing
        Dim nSelectionMode As eLvSelectionMode = eLvSelectionMode.Classic

        'UI Page
        ctlTabUI.chkMinimizeToTray.Checked = nSet.GetBool(SettingKey.MinimizeToTray)
        ctlTabUI.chkVisualStyles.Checked = nSet.GetBool(SettingKey.OptionVisualStyles)

        ctlTabUI.chkShowHiddenFonts.Checked = nSet.GetBool(SettingKey.Windows7ShowHiddenFonts, False)
        ctlTabUI.chkProtect.Checked = nSet.GetBool(SettingKey.ProtectSystemFonts, True)

        nSelectionMode = nSet.GetInt(SettingKey.SelectionMode)
        ' A stored value that matches neither member leaves both radio buttons as they were before
        ' this call.
        Select Case nSelectionMode
            Case eLvSelectionMode.Classic
                ctlTabUI.rdoSelectClassic.Checked = True
            Case eLvSelectionMode.CheckBox
                ctlTabUI.rdoSelectCheckbox.Checked = True
        End Select
        ' Called after the checkboxes are set, so the tab list shown on the UI page is filled from
        ' the settings at load, the same data SaveSettings writes back through GetTabOrderString.
        ctlTabUI.InitTabList()

        'View Page
        nGridSize = nSet.GetInt(SettingKey.OptionGridSize, 4)
        If nGridSize < 2 Then nGridSize = 4

        ctlTabFontViewing.cboGridSize.SelectedValue = nGridSize
        ctlTabFontViewing.chkDisplayFullPath.Checked = nSet.GetBool(SettingKey.ShowFullPath)
        ctlTabFontViewing.chkDisplayANSI.Checked = nSet.GetBool(SettingKey.OptionShowAnsi)
        ctlTabFontViewing.chkDisplayUnicode.Checked = nSet.GetBool(SettingKey.OptionShowUnicode)
        ctlTabFontViewing.chkDropShadow.Checked = nSet.GetBool(SettingKey.OptionShowDropShadow)

        ctlTabFontViewing.cboCharacterSetValueSize.Text = nSet.GetInt(SettingKey.OptionGridValueSize)
        ctlTabFontViewing.cboCharacterSet.SelectedValue = nSet.GetInt(SettingKey.OptionCharacterSet)
        ctlTabFontViewing.cboSubrange.SelectedValue = nSet.GetInt(SettingKey.OptionSubRange)

        'Colors page

        nValue = nSet.GetInt(SettingKey.MenuStyle, eToolstripStyle.System)
        ctlTabColors.MenuStrip1.RenderMode = nValue
        ctlTabColors.cboMenuStyle.SelectedValue = nValue

        nValue = nSet.GetInt(SettingKey.ToolbarStyle, eToolstripStyle.System)
        ctlTabColors.tsSample.RenderMode = nValue
        ctlTabColors.cboToolbarStyle.SelectedValue = nValue

        nValue = GetIconStyle()
        ctlTabColors.cboToolbarIcons.SelectedValue = nValue
        ctlTabColors.SetIcons(nValue)

        Dim nColor1, nColor2, nColorText As System.Drawing.Color
        ' Default caption colors, used when no color has been saved, are RGB 90,135,215 for the
        ' first, 3,55,145 for the second and white for the text.
        nColor1 = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.PaneCaptionColor1, Color.FromArgb(90, 135, 215).ToArgb))
        nColor2 = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.PaneCaptionColor2, Color.FromArgb(3, 55, 145).ToArgb))
        nColorText = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.PaneCaptionColorText, Color.White.ToArgb))

        ctlTabColors.cmdColor1.pSelectedColor = nColor1
        ctlTabColors.cmdColor2.pSelectedColor = nColor2
        ctlTabColors.cmdColorText.pSelectedColor = nColorText
        ' Called after all three color buttons hold their values, since it reads them to paint the
        ' caption preview.
        ctlTabColors.SetPaneCaptionColors()

        'Font File Page
        ctlFontFiles.txtFolder.Text = oGlobal.FontGroupFolder
        ' The index path is shown here but is not written back in SaveSettings.
        ctlFontFiles.txtFontIndex.Text = oGlobal.pFontIndexer.pIndexPath
        ctlFontFiles.chkRebuildCache.Checked = oGlobal.Settings.GetBool(SettingKey.RefreshFontCache)
        'Sample Sheet Page
        ctlSampleSheets.chkPrintFontName.Checked = nSet.GetBool(SettingKey.SampleSheetPrintFontName)
        ctlSampleSheets.chkPrintFontType.Checked = nSet.GetBool(SettingKey.SampleSheetPrintFontType)
        ctlSampleSheets.chkPrintFileName.Checked = nSet.GetBool(SettingKey.SampleSheetPrintFileName)
        ctlSampleSheets.chkPrintFileSize.Checked = nSet.GetBool(SettingKey.SampleSheetPrintFileSize)
        ctlSampleSheets.chkPrintFontName.Checked = nSet.GetBool(SettingKey.SampleSheetPrintFontName)
        ctlSampleSheets.chkPrintFullPath.Checked = nSet.GetBool(SettingKey.SampleSheetPrintFullPath)
        ctlSampleSheets.chkPrintPageNumbers.Checked = nSet.GetBool(SettingKey.SampleSheetPrintPageNumbers)

        ctlSampleSheets.cboSampleText1.Text = nSet.GetString(SettingKey.SampleText1)
        ctlSampleSheets.cboSampleText2.Text = nSet.GetString(SettingKey.SampleText2)
        ctlSampleSheets.cboSampleText3.Text = nSet.GetString(SettingKey.SampleText3)
        ctlSampleSheets.cboSampleText4.Text = nSet.GetString(SettingKey.SampleText4)

        ctlSampleSheets.txtFooterLeft.Text = nSet.GetString(SettingKey.SampleSheetLeftFooter)
        ctlSampleSheets.txtFooterRight.Text = nSet.GetString(SettingKey.SampleSheetRightFooter)

        CtlSampleParagraphs.txtParagraph1.Text = nSet.GetString(SettingKey.SampleParagraph1).Replace("@cr", vbCrLf)
        CtlSampleParagraphs.txtParagraph2.Text = nSet.GetString(SettingKey.SampleParagraph2).Replace("@cr", vbCrLf)

        With ctlFontCatalog
            .chkPrintFontName.Checked = nSet.GetBool(SettingKey.InventoryPrintFontName)
            .chkPrintFontType.Checked = nSet.GetBool(SettingKey.InventoryPrintFontType)
            .chkPrintFileName.Checked = nSet.GetBool(SettingKey.InventoryPrintFileName)
            .chkPrintFileSize.Checked = nSet.GetBool(SettingKey.InventoryPrintFileSize)
            .chkPrintFontName.Checked = nSet.GetBool(SettingKey.InventoryPrintFontName)
            .chkPrintFullPath.Checked = nSet.GetBool(SettingKey.InventoryPrintFullPath)
            .chkPrintPageNumbers.Checked = nSet.GetBool(SettingKey.InventoryPrintPageNumbers)

            nValue = nSet.GetInt(SettingKey.InventoryFontSize)
            ' FindStringExact matches a whole item while FindString below matches any item that
            ' starts with the text. For example a stored 1 would match an item "10" with
            ' FindString but not with FindStringExact. When nothing matches, both return -1, which
            ' leaves the combo with no selection.
            .cboFontSize.SelectedIndex = .cboFontSize.FindStringExact(nValue)
            nValue = nSet.GetInt(SettingKey.InventoryInfoSize)
            .cboInfoFontSize.SelectedIndex = .cboInfoFontSize.FindString(nValue)

            .cboSampleText1.Text = nSet.GetString(SettingKey.InventorySampleText1)
            .cboSampleText2.Text = nSet.GetString(SettingKey.InventorySampleText2)
            .cboSampleText3.Text = nSet.GetString(SettingKey.InventorySampleText3)
            .cboSampleText4.Text = nSet.GetString(SettingKey.InventorySampleText4)

            .txtFooterLeft.Text = nSet.GetString(SettingKey.InventoryLeftFooter)
            .txtFooterRight.Text = nSet.GetString(SettingKey.InventoryRightFooter)
        End With

        'Sample Text Page
        ctlSampleText.txtSample1.Text = nSet.GetString(SettingKey.UserQuote1)
        ctlSampleText.txtSample2.Text = nSet.GetString(SettingKey.UserQuote2)
        ctlSampleText.txtSample3.Text = nSet.GetString(SettingKey.UserQuote3)
        ctlSampleText.txtSample4.Text = nSet.GetString(SettingKey.UserQuote4)
        ctlSampleText.txtSample5.Text = nSet.GetString(SettingKey.UserQuote5)
        ctlSampleText.txtSample6.Text = nSet.GetString(SettingKey.UserQuote6)
        ctlSampleText.txtSample7.Text = nSet.GetString(SettingKey.UserQuote7)
        ctlSampleText.txtSample8.Text = nSet.GetString(SettingKey.UserQuote8)
    End Sub

    ''' <summary>
    ''' Paints one list row: a highlight fill with highlight text when the row is selected, the
    ''' normal background and window text otherwise, with the text indented 10 pixels and centred
    ''' vertically. The brushes it creates are disposed before it returns.
    ''' </summary>
    Private Sub lstOptions_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstOptions.DrawItem
        Dim nGraphics As Graphics = e.Graphics
        Dim nText As String = CType(lstOptions.Items(e.Index), cOptionsListItem).pText
        Dim nSelected As Boolean = (e.State And DrawItemState.Selected) <> 0
        Dim nFont As Font = lstOptions.Font
        Dim sfText As New StringFormat(StringFormat.GenericTypographic)
        Dim nBounds As Rectangle = New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)

        Dim nTextBrush As SolidBrush = Nothing, nBgBrush As SolidBrush = Nothing
        Dim nMaxHeight As Integer
        Dim sfSize As SizeF = nGraphics.MeasureString(nText, nFont)

        ' The measured height is rounded to an Integer here and used below to centre the text in
        ' the row.
        nMaxHeight = sfSize.Height

        If nSelected Then
            'Draw BG
            nTextBrush = New SolidBrush(SystemColors.HighlightText)
            nBgBrush = New SolidBrush(SystemColors.Highlight)
        Else
            nTextBrush = New SolidBrush(SystemColors.WindowText)
        End If

        If nSelected Then
            nGraphics.FillRectangle(nBgBrush, nBounds)
        Else
            e.DrawBackground()
        End If

        Dim xPos, yPos As Integer

        ' The vertical position is the row's middle minus half the text height. For example a row
        ' at Top 40 with Height 24 and text 15 high gives 40 + 12 - 7.5 = 44.5, which VB rounds to
        ' the even 44 when assigning to an Integer.
        yPos = e.Bounds.Top + e.Bounds.Height / 2 - nMaxHeight / 2
        xPos = e.Bounds.X + 10
        nGraphics.DrawString(nText, nFont, nTextBrush, xPos, yPos)
        nTextBrush.Dispose()
        ' Only selected rows create a background brush, so it is disposed only when one exists.
        If nBgBrush IsNot Nothing Then nBgBrush.Dispose()
        sfText.Dispose()
    End Sub

    ''' <summary>
    ''' Fills a rounded rectangle by drawing a pie of diameter d in each corner and then three
    ''' rectangles between them: a top strip and a bottom strip each d/2 high, and a full-width
    ''' middle band. For example r = (0,0,100,50) with d = 20 gives strips at x 10 with width 80 and
    ''' height 10 at y 0 and y 40, and a band at y 10 with width 100 and height 30.
    ''' </summary>
    Sub xFillRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal b As Brush)

        Dim oldMode As SmoothingMode = g.SmoothingMode
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
        ' GDI+ measures angles clockwise from the positive x axis, so 180 to 270 is the top-left
        ' quarter, 270 to 360 the top-right, 90 to 180 the bottom-left and 0 to 90 the
        ' bottom-right.
        g.FillPie(b, r.X, r.Y, d, d, 180, 90)

        g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90)

        g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90)

        g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)

        ' d / 2 is floating division, and CInt rounds halves to the even number, so an odd d such
        ' as 5 gives a strip 2 pixels high.
        g.FillRectangle(b, CInt(r.X + d / 2), r.Y, r.Width - d, CInt(d / 2))

        g.FillRectangle(b, r.X, CInt(r.Y + d / 2), r.Width, r.Height - d)

        g.FillRectangle(b, CInt(r.X + d / 2), CInt(r.Y + r.Height - d / 2), r.Width - d, CInt(d / 2))

        ' The caller's smoothing mode is put back so that later drawing on the same Graphics
        ' object is not affected.
        g.SmoothingMode = oldMode

    End Sub

#End Region

#Region " Classes "
    ''' <summary>
    ''' Holds one list entry: the label that lstOptions_DrawItem paints, the page enum that
    ''' ShowNewPage records, and the page control that ShowNewPage shows. The item stores a
    ''' reference to the control; it does not create it.
    ''' </summary>
    Private Class cOptionsListItem
        Private _Control As System.Windows.Forms.Control = Nothing
        Private _Text As String = ""
        Private _Page As eOptionsPage = eOptionsPage.General

        Public Sub New(ByVal pText As String, ByVal pPage As eOptionsPage, ByVal pCtl As Windows.Forms.Control)
            _Text = pText
            _Page = pPage
            _Control = pCtl
        End Sub

        Public Property pText() As String
            Get
                Return _Text
            End Get
            Set(ByVal Value As String)
                _Text = Value
            End Set
        End Property

        Public Property pPage() As eOptionsPage
            Get
                Return _Page
            End Get
            Set(ByVal Value As eOptionsPage)
                _Page = Value
            End Set
        End Property

        Public Property pControl() As System.Windows.Forms.Control
            Get
                Return (_Control)
            End Get
            Set(ByVal Value As Windows.Forms.Control)
                _Control = Value
            End Set
        End Property
    End Class
#End Region

End Class
End Namespace
