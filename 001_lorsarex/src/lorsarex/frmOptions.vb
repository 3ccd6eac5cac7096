' Runs the options dialog. A list on the left picks one of eight page controls hosted in
' pnlOptions, and only the chosen page is shown. On Load the pages get their fonts and layout,
' RestoreSettings fills every page from oGlobal.Settings, all pages are hidden, and
' InitOptionsList builds the list for pOptionsMode. Selecting an item in that list raises
' SelectedIndexChanged, which shows the page through ShowNewPage. _CurrentControl and _CurrentPage
' record the visible page and are written both by ShowNewPage and by the pCurrentPage setter. OK
' saves every page through SaveSettings, including pages the mode left out of the list, while
' Cancel writes nothing.
Namespace lorsarex
Public Class frmOptions
    Private nDialogResult As DialogResult

    ''' <summary>
    ''' Chooses which entries InitOptionsList adds and which one it selects. It is read only during
    ''' Load, so it must be set before the form is shown.
    ''' </summary>
    Private _OptionsMode As eOptionsMode = eOptionsMode.General
    ''' <summary>
    ''' Switches the visible page directly from a page enum value, without going through the list.
    ''' It does not change lstOptions' selection. A value set before Load also survives as
    ''' _CurrentPage, which General mode uses to pick the first selected list item.
    ''' </summary>
    Public Property pCurrentPage() As eOptionsPage
        Get
            Return _CurrentPage
        End Get
        Set(ByVal value As eOptionsPage)
            ' The control for the requested page is looked up first and only then shown, so the
            ' previous page is already hidden when the new one appears.
            Dim cC As Control = Nothing
            If Not IsNothing(_CurrentControl) Then _CurrentControl.Visible = False
            Select Case value
                Case eOptionsPage.General
                    cC = ctlTabUI
                Case eOptionsPage.FontViewing
                    cC = ctlTabFontViewing
                Case eOptionsPage.MenuColor
                    cC = ctlTabColors
                Case eOptionsPage.Fontfiles
                    cC = ctlFontFiles
                Case eOptionsPage.FontCatalogs
                    cC = ctlFontCatalog
                Case eOptionsPage.SampleSheets
                    cC = ctlSampleSheets
                Case eOptionsPage.SampleParagraphs
                    cC = ctlSampleParagraphs
                Case eOptionsPage.SampleText
                    cC = ctlSampleText
            End Select
            ' The new page becomes visible before the fields are updated, so _CurrentControl
            ' always names the control that was made visible.
            cC.Visible = True
            _CurrentPage = value
            _CurrentControl = cC
        End Set
    End Property
    ''' <summary>
    ''' The page enum of the visible page. In General mode InitOptionsList turns it straight into a
    ''' list index with CInt.
    ''' </summary>
    Private _CurrentPage As eOptionsPage = eOptionsPage.General
    ''' <summary>
    ''' The page control currently visible. Both page-switch paths hide this control before they
    ''' show another one.
    ''' </summary>
    Private _CurrentControl As Control = ctlTabUI

    ''' <summary>
    ''' Only InitOptionsList reads this value, and it does so once during Load, so changing it
    ''' afterwards does not rebuild the list.
    ''' </summary>
    Public Property pOptionsMode() As eOptionsMode
        Get
            Return _OptionsMode
        End Get
        Set(ByVal value As eOptionsMode)
            _OptionsMode = value
        End Set
    End Property

    ''' <summary>
    ''' Getting the load order right matters. Fonts and the caption-band change come first, then
    ''' settings are restored into the pages. Sizing and hiding follow, and the list is built last,
    ''' so that the first selection is the only thing that makes a page visible.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Force the container font on every control
        SetContainerFont(ctlTabUI)
        SetContainerFont(ctlTabFontViewing)
        SetContainerFont(ctlTabColors)
        SetContainerFont(ctlFontFiles)
        SetContainerFont(ctlFontCatalog)
        SetContainerFont(ctlSampleSheets)
        SetContainerFont(ctlSampleParagraphs)
        SetContainerFont(ctlSampleText)
        Try
            ' One bold 10-point font, built from the system icon-title font's name, is shared by
            ' all eight title labels. If building it throws, the labels keep their designer font
            ' and loading continues.
            Dim f As New System.Drawing.Font(SystemFonts.IconTitleFont.Name, 10, FontStyle.Bold, GraphicsUnit.Point)
            ctlTabUI.lblTitle.Font = f
            ctlTabFontViewing.lblTitle.Font = f
            ctlTabColors.lblTitle.Font = f
            ctlFontFiles.lblTitle.Font = f
            ctlFontCatalog.lblTitle.Font = f
            ctlSampleSheets.lblTitle.Font = f
            ctlSampleParagraphs.lblTitle.Font = f
            ctlSampleText.lblTitle.Font = f
            Me.lstOptions.Font = SystemFonts.IconTitleFont
        Catch ex As Exception

        End Try
        ' The loop below casts every child of pnlOptions to ctlOptionsTabBase. Any other kind of
        ' control placed in the panel would throw InvalidCastException during Load.
        pnlOptions.BorderStyle = BorderStyle.None
        ' The pages carry their own lblTitle at the top; the base class's caption band would cover it.
        For Each oPage As ctlOptionsTabBase In pnlOptions.Controls : oPage.AlphaGradientPanel1.Visible = False : Next
        ' Pages are filled before the list is built because setting SelectedIndex in
        ' InitOptionsList raises SelectedIndexChanged and shows a page at once. HideAllPages must
        ' also run first, or every page would stay visible under the selected one. Under Mono each
        ' page's Load (BorderStyle) recreates its window later; a page hidden by then stays blank.
        Application.DoEvents()
        ' RestoreSettings fills every page, not only the pages that the current mode lists,
        ' because SaveSettings later writes back all of them.
        RestoreSettings()
        InitAllPages()
        HideAllPages()
        InitOptionsList()
    End Sub

    Private Sub frmOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The area around the OK button is drawn by the shared helper on each repaint of the form.
        PaintDialogButtonArea(e, Me, cmdOK)
    End Sub

    Private Sub lstOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstOptions.SelectedIndexChanged
        ' Each list item is a cOptionsListItem, so the selected item already carries the page
        ' control to show.
        Dim oLI As cOptionsListItem = CType(lstOptions.SelectedItem, cOptionsListItem)
        ShowNewPage(oLI)
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Settings are saved before DialogResult is set, because setting DialogResult on a modal
        ' form closes it.
        SaveSettings()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Nothing is written to the settings, so edits on any page are dropped.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Hides the page recorded in _CurrentControl, then records and shows the page carried by the
    ''' list item. The page is moved back to the panel origin each time, in case anything has
    ''' shifted it since InitAllPages.
    ''' </summary>
    Private Sub ShowNewPage(ByVal pLI As cOptionsListItem)
        If Not IsNothing(_CurrentControl) Then _CurrentControl.Visible = False
        _CurrentControl = pLI.pControl
        _CurrentPage = pLI.pPage
        _CurrentControl.Location = New Point(0, 0)
        _CurrentControl.Visible = True
    End Sub
    ''' <summary>
    ''' Builds the list for the current mode and selects its first page. General mode lists all
    ''' eight pages in enum order. FontCatalog and FontSampleSheet modes list only the four catalog
    ''' and sample pages. Any other mode leaves nSet at -1, so no page is selected.
    ''' </summary>
    Private Sub InitOptionsList()
        Dim oLI As cOptionsListItem
        Dim nSet As Object = -1
        'Initialize the options page selector
        Select Case pOptionsMode
            Case eOptionsMode.General
                oLI = New cOptionsListItem("General Options", eOptionsPage.General, ctlTabUI)
                lstOptions.Items.Add(oLI)
                ' This index is valid only because the eight items are added in the same order as
                ' the eSelection numbering of eOptionsPage. For example, FontCatalogs is added
                ' fifth, so its enum value must convert to 4. Reordering either the enum or the
                ' items would select the wrong page.
                nSet = CInt(_CurrentPage)
                oLI = New cOptionsListItem("Font Viewing", eOptionsPage.FontViewing, ctlTabFontViewing)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Menus & Colors", eOptionsPage.MenuColor, ctlTabColors)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Font Files", eOptionsPage.Fontfiles, ctlFontFiles)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Font Catalogs", eOptionsPage.FontCatalogs, ctlFontCatalog)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Sheets", eOptionsPage.SampleSheets, ctlSampleSheets)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Paragraphs", eOptionsPage.SampleParagraphs, ctlSampleParagraphs)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Text", eOptionsPage.SampleText, ctlSampleText)
                lstOptions.Items.Add(oLI)
            Case eOptionsMode.FontCatalog
                oLI = New cOptionsListItem("Font Catalogs", eOptionsPage.FontCatalogs, ctlFontCatalog)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Sheets", eOptionsPage.SampleSheets, ctlSampleSheets)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Paragraphs", eOptionsPage.SampleParagraphs, ctlSampleParagraphs)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Text", eOptionsPage.SampleText, ctlSampleText)
                lstOptions.Items.Add(oLI)
                nSet = 0

            Case eOptionsMode.FontSampleSheet
                oLI = New cOptionsListItem("Font Catalogs", eOptionsPage.FontCatalogs, ctlFontCatalog)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Sheets", eOptionsPage.SampleSheets, ctlSampleSheets)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Paragraphs", eOptionsPage.SampleParagraphs, ctlSampleParagraphs)
                lstOptions.Items.Add(oLI)
                oLI = New cOptionsListItem("Sample Text", eOptionsPage.SampleText, ctlSampleText)
                lstOptions.Items.Add(oLI)
                nSet = 1
        End Select
        ' These strings name properties of cOptionsListItem, so renaming pPage or pText there
        ' would break the list binding without a compile error.
        lstOptions.ValueMember = "pPage"
        lstOptions.DisplayMember = "pText"
        ' nSet is an Object, so this comparison is late bound. General mode selects the page set in
        ' pCurrentPage (General Options unless the caller asks for another), FontCatalog mode selects
        ' Font Catalogs, and FontSampleSheet mode selects Sample Sheets at index 1.
        If nSet > -1 Then
            lstOptions.SelectedIndex = CInt(nSet)
        End If
    End Sub
    ''' <summary>
    ''' Places every page at the panel origin at the panel's current size. Anchoring a page on all
    ''' four sides makes it grow and shrink with pnlOptions when the dialog is resized.
    ''' </summary>
    Private Sub InitAllPages()
        Dim lPt As Point, lSz As Size, lpSz As Size
        lPt = New Point(0, 0)
        lSz = New Size(375, 460)
        lpSz = pnlOptions.Size
        ctlTabUI.Location = lPt
        ctlTabUI.Size = lpSz
        ctlTabUI.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlTabColors.Location = lPt
        ctlTabColors.Size = lpSz
        ctlTabColors.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlFontCatalog.Location = lPt
        ctlFontCatalog.Size = lpSz
        ctlFontCatalog.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlFontFiles.Location = lPt
        ctlFontFiles.Size = lpSz
        ctlFontFiles.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlSampleParagraphs.Location = lPt
        ctlSampleParagraphs.Size = lpSz
        ctlSampleParagraphs.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlSampleSheets.Location = lPt
        ctlSampleSheets.Size = lpSz
        ctlSampleSheets.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlSampleText.Location = lPt
        ctlSampleText.Size = lpSz
        ctlSampleText.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        ctlTabFontViewing.Location = lPt
        ctlTabFontViewing.Size = lpSz
        ctlTabFontViewing.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
    End Sub
    ''' <summary>
    ''' Hides all eight pages so that the selection made by InitOptionsList leaves exactly one page
    ''' visible.
    ''' </summary>
    Private Sub HideAllPages()
        ctlFontCatalog.Visible = False
        ctlFontFiles.Visible = False
        ctlSampleParagraphs.Visible = False
        ctlSampleSheets.Visible = False
        ctlSampleText.Visible = False
        ctlTabColors.Visible = False
        ctlTabUI.Visible = False
        ctlTabFontViewing.Visible = False
    End Sub
    ''' <summary>
    ''' Writes the controls of all eight pages, whichever pages the mode listed. Pages the user
    ''' never saw still hold the values RestoreSettings put there, so those settings are written
    ''' back unchanged. Bound combo boxes are saved by SelectedValue, and editable ones by Text.
    ''' </summary>
    Private Sub SaveSettings()
        With oGlobal.Settings
            Dim s As String = ""
            ' The tab order is read back from the UI page as one string that it builds itself.
            s = ctlTabUI.GetTabOrderString()
            .SetValue(SettingKey.TabOrder, s)

            .SetValue(SettingKey.MinimizeToTray, ctlTabUI.chkMinimizeToTray.Checked)
            .SetValue(SettingKey.Windows7ShowHiddenFonts, ctlTabUI.chkShowHiddenFonts.Checked)
            .SetValue(SettingKey.ProtectSystemFonts, ctlTabUI.chkProtect.Checked)
            ' The selection mode is stored as "0" when the Classic radio button is checked and as
            ' "1" in every other case. RestoreSettings reads it back as an integer.
            If ctlTabUI.rdoSelectClassic.Checked = True Then
                .SetValue(SettingKey.SelectionMode, "0")
            Else
                .SetValue(SettingKey.SelectionMode, "1")
            End If

            .SetValue(SettingKey.ShowFullPath, ctlTabFontViewing.chkDisplayFullPath.Checked)
            .SetValue(SettingKey.OptionShowAnsi, ctlTabFontViewing.chkDisplayANSI.Checked)
            .SetValue(SettingKey.OptionShowUnicode, ctlTabFontViewing.chkDisplayUnicode.Checked)
            .SetValue(SettingKey.OptionShowDropShadow, ctlTabFontViewing.chkDropShadow.Checked)
            .SetValue(SettingKey.OptionSingleCharacterValueSize, ctlTabFontViewing.cboSingleCharacterValueSize.Text)
            .SetValue(SettingKey.OptionGridValueSize, ctlTabFontViewing.cboCharacterSetValueSize.Text)
            .SetValue(SettingKey.OptionGridSize, ctlTabFontViewing.cboGridSize.SelectedValue)
            .SetValue(SettingKey.OptionCharacterSet, ctlTabFontViewing.cboCharacterSet.SelectedValue)
            .SetValue(SettingKey.OptionSubRange, ctlTabFontViewing.cboSubrange.SelectedValue)

            .SetValue(SettingKey.MenuStyle, ctlTabColors.cboMenuStyle.SelectedValue)
            .SetValue(SettingKey.ToolbarStyle, ctlTabColors.cboToolbarStyle.SelectedValue)
            .SetValue(SettingKey.UserInterfaceIcons, ctlTabColors.cboToolbarIcons.SelectedValue)
            ' Colors are stored as packed ARGB integers, and RestoreSettings rebuilds them with
            ' Color.FromArgb.
            .SetValue(SettingKey.PaneCaptionColor1, ctlTabColors.cmdColor1.pSelectedColor.ToArgb)
            .SetValue(SettingKey.PaneCaptionColor2, ctlTabColors.cmdColor2.pSelectedColor.ToArgb)
            .SetValue(SettingKey.PaneCaptionColorText, ctlTabColors.cmdColorText.pSelectedColor.ToArgb)

            ' The font folder is assigned to a property of oGlobal rather than written to
            ' Settings. The index path shown on the same page is not written back here.
            oGlobal.FontGroupFolder = ctlFontFiles.txtFolder.Text

            .SetValue(SettingKey.SampleSheetPrintFontName, ctlSampleSheets.chkPrintFontName.Checked)
            .SetValue(SettingKey.SampleSheetPrintFontType, ctlSampleSheets.chkPrintFontType.Checked)
            .SetValue(SettingKey.SampleSheetPrintFileName, ctlSampleSheets.chkPrintFileName.Checked)
            .SetValue(SettingKey.SampleSheetPrintFileSize, ctlSampleSheets.chkPrintFileSize.Checked)
            .SetValue(SettingKey.SampleSheetPrintFullPath, ctlSampleSheets.chkPrintFullPath.Checked)
            .SetValue(SettingKey.SampleSheetPrintPageNumbers, ctlSampleSheets.chkPrintPageNumbers.Checked)
            .SetValue(SettingKey.SampleSheetInformationFont, ctlSampleSheets.txtSamplePageInformationFont.Text)
            .SetValue(SettingKey.SampleText1, ctlSampleSheets.cboSampleText1.Text)
            .SetValue(SettingKey.SampleText2, ctlSampleSheets.cboSampleText2.Text)
            .SetValue(SettingKey.SampleText3, ctlSampleSheets.cboSampleText3.Text)
            .SetValue(SettingKey.SampleText4, ctlSampleSheets.cboSampleText4.Text)
            .SetValue(SettingKey.SampleSheetLeftFooter, ctlSampleSheets.txtFooterLeft.Text)
            .SetValue(SettingKey.SampleSheetRightFooter, ctlSampleSheets.txtFooterRight.Text)

            .SetValue(SettingKey.InventoryPrintFontName, ctlFontCatalog.chkPrintFontName.Checked)
            .SetValue(SettingKey.InventoryPrintFontType, ctlFontCatalog.chkPrintFontType.Checked)
            .SetValue(SettingKey.InventoryPrintFileName, ctlFontCatalog.chkPrintFileName.Checked)
            .SetValue(SettingKey.InventoryPrintFileSize, ctlFontCatalog.chkPrintFileSize.Checked)
            .SetValue(SettingKey.InventoryPrintFullPath, ctlFontCatalog.chkPrintFullPath.Checked)
            .SetValue(SettingKey.InventoryPrintPageNumbers, ctlFontCatalog.chkPrintPageNumbers.Checked)
            .SetValue(SettingKey.InventoryInformationFont, ctlFontCatalog.txtCatalogInformationFont.Text)
            .SetValue(SettingKey.InventoryFontSize, ctlFontCatalog.cboFontSize.Text)
            .SetValue(SettingKey.InventoryInfoSize, ctlFontCatalog.cboInfoFontSize.Text)
            .SetValue(SettingKey.InventorySampleText1, ctlFontCatalog.cboSampleText1.Text)
            .SetValue(SettingKey.InventorySampleText2, ctlFontCatalog.cboSampleText2.Text)
            .SetValue(SettingKey.InventorySampleText3, ctlFontCatalog.cboSampleText3.Text)
            .SetValue(SettingKey.InventorySampleText4, ctlFontCatalog.cboSampleText4.Text)
            .SetValue(SettingKey.InventoryLeftFooter, ctlFontCatalog.txtFooterLeft.Text)
            .SetValue(SettingKey.InventoryRightFooter, ctlFontCatalog.txtFooterRight.Text)

            ' A multi-line paragraph has each CRLF replaced by the token @cr, so the paragraph is
            ' stored as one line of text. For example, "Line1" CRLF "Line2" is saved as
            ' "Line1@crLine2", and RestoreSettings reverses the replacement.
            s = ctlSampleParagraphs.txtParagraph1.Text.Replace(vbCrLf, "@cr")
            .SetValue(SettingKey.SampleParagraph1, s)
            s = ctlSampleParagraphs.txtParagraph2.Text.Replace(vbCrLf, "@cr")
            .SetValue(SettingKey.SampleParagraph2, s)

            .SetValue(SettingKey.UserQuote1, ctlSampleText.txtSample1.Text)
            .SetValue(SettingKey.UserQuote2, ctlSampleText.txtSample2.Text)
            .SetValue(SettingKey.UserQuote3, ctlSampleText.txtSample3.Text)
            .SetValue(SettingKey.UserQuote4, ctlSampleText.txtSample4.Text)
            .SetValue(SettingKey.UserQuote5, ctlSampleText.txtSample5.Text)
            .SetValue(SettingKey.UserQuote6, ctlSampleText.txtSample6.Text)
            .SetValue(SettingKey.UserQuote7, ctlSampleText.txtSample7.Text)
            .SetValue(SettingKey.UserQuote8, ctlSampleText.txtSample8.Text)
        End With
    End Sub
    ''' <summary>
    ''' Copies every stored value into the page controls. It must run before the list selects a
    ''' page, and SaveSettings reads the same controls back.
    ''' </summary>
    Private Sub RestoreSettings()
        With oGlobal.Settings
            Dim nC As Color = Nothing
            Dim nVal As Integer = 0, nColor As Integer = 0
            Dim nEnum As eLvSelectionMode = Nothing

            ctlTabUI.chkMinimizeToTray.Checked = .GetBool(SettingKey.MinimizeToTray)
            ' Some reads pass a second argument, False or True here, which these two checkboxes
            ' receive when the setting has no stored value. The other reads have no such argument.
            ctlTabUI.chkShowHiddenFonts.Checked = .GetBool(SettingKey.Windows7ShowHiddenFonts, False)
            ctlTabUI.chkProtect.Checked = .GetBool(SettingKey.ProtectSystemFonts, True)
            ' If the stored integer matches neither Classic nor Checkbox, neither radio button is
            ' set by this code and both keep their designer state.
            nEnum = CType(.GetInt(SettingKey.SelectionMode), eLvSelectionMode)
            Select Case nEnum
                Case eLvSelectionMode.Classic
                    ctlTabUI.rdoSelectClassic.Checked = True
                Case eLvSelectionMode.Checkbox
                    ctlTabUI.rdoSelectCheckbox.Checked = True
            End Select
            ' The tab list is built after the UI checkboxes are restored. SaveSettings later reads
            ' it back with GetTabOrderString.
            ctlTabUI.InitTabList()

            ' A stored grid size below 2 is replaced with 4. For example, a stored 0 or 1 is shown
            ' as 4 and saved as 4 on OK.
            nVal = .GetInt(SettingKey.OptionGridSize, 4)
            If nVal < 2 Then nVal = 4
            ctlTabFontViewing.cboGridSize.SelectedValue = nVal

            ctlTabFontViewing.chkDisplayFullPath.Checked = .GetBool(SettingKey.ShowFullPath)
            ctlTabFontViewing.chkDisplayANSI.Checked = .GetBool(SettingKey.OptionShowAnsi)
            ctlTabFontViewing.chkDisplayUnicode.Checked = .GetBool(SettingKey.OptionShowUnicode)
            ctlTabFontViewing.chkDropShadow.Checked = .GetBool(SettingKey.OptionShowDropShadow)
            ' The value-size combo boxes get their text from the stored integer, so a missing
            ' value shows whatever that integer is.
            ctlTabFontViewing.cboSingleCharacterValueSize.Text = CStr(.GetInt(SettingKey.OptionSingleCharacterValueSize))
            ctlTabFontViewing.cboCharacterSetValueSize.Text = CStr(.GetInt(SettingKey.OptionGridValueSize))
            ctlTabFontViewing.cboCharacterSet.SelectedValue = .GetInt(SettingKey.OptionCharacterSet)
            ctlTabFontViewing.cboSubrange.SelectedValue = .GetInt(SettingKey.OptionSubRange)

            ' The style getters return enum values, which are converted to Integer before being
            ' assigned as SelectedValue.
            nColor = CInt(GetMenuStyle())
            ctlTabColors.cboMenuStyle.SelectedValue = nColor

            nColor = CInt(GetToolstripStyle())
            ctlTabColors.cboToolbarStyle.SelectedValue = nColor

            nColor = CInt(GetIconStyle())
            ctlTabColors.cboToolbarIcons.SelectedValue = nColor
            ' The icon style is passed to the colors page as well as selected in its combo box.
            ctlTabColors.SetIcons(CType(nColor, eIconStyle))

            Dim nColor1 As Integer, nColor2 As Integer, nColorText As Integer
            Dim cl1 As Color, cl2 As Color, clText As Color
            ' Each caption color is read as a packed ARGB integer. The second argument is the ARGB
            ' value of a built-in color, which applies if no value is stored.
            nColor1 = oGlobal.Settings.GetInt(SettingKey.PaneCaptionColor1, Color.FromArgb(90, 135, 215).ToArgb())
            nColor2 = oGlobal.Settings.GetInt(SettingKey.PaneCaptionColor2, Color.FromArgb(3, 55, 145).ToArgb())
            nColorText = oGlobal.Settings.GetInt(SettingKey.PaneCaptionColorText, Color.White.ToArgb())
            cl1 = Color.FromArgb(nColor1)
            cl2 = Color.FromArgb(nColor2)
            clText = Color.FromArgb(nColorText)
            ctlTabColors.cmdColor1.pSelectedColor = cl1
            ctlTabColors.cmdColor2.pSelectedColor = cl2
            ctlTabColors.cmdColorText.pSelectedColor = clText

            ' The three colors are assigned first so that the colors page works from the restored
            ' values when SetPaneCaptionColors runs.
            ctlTabColors.SetPaneCaptionColors()

            ctlFontFiles.txtFolder.Text = oGlobal.FontGroupFolder
            ctlFontFiles.txtFontIndex.Text = oGlobal.pFontIndexer.pIndexPath

            ctlSampleSheets.chkPrintFontName.Checked = .GetBool(SettingKey.SampleSheetPrintFontName)
            ctlSampleSheets.chkPrintFontType.Checked = .GetBool(SettingKey.SampleSheetPrintFontType)
            ctlSampleSheets.chkPrintFileName.Checked = .GetBool(SettingKey.SampleSheetPrintFileName)
            ctlSampleSheets.chkPrintFileSize.Checked = .GetBool(SettingKey.SampleSheetPrintFileSize)
            ctlSampleSheets.chkPrintFontName.Checked = .GetBool(SettingKey.SampleSheetPrintFontName)
            ctlSampleSheets.chkPrintFullPath.Checked = .GetBool(SettingKey.SampleSheetPrintFullPath)
            ctlSampleSheets.chkPrintPageNumbers.Checked = .GetBool(SettingKey.SampleSheetPrintPageNumbers)
            ctlSampleSheets.txtSamplePageInformationFont.Text = .GetString(SettingKey.SampleSheetInformationFont)
            ctlSampleSheets.cboSampleText1.Text = .GetString(SettingKey.SampleText1)
            ctlSampleSheets.cboSampleText2.Text = .GetString(SettingKey.SampleText2)
            ctlSampleSheets.cboSampleText3.Text = .GetString(SettingKey.SampleText3)
            ctlSampleSheets.cboSampleText4.Text = .GetString(SettingKey.SampleText4)
            ctlSampleSheets.txtFooterLeft.Text = .GetString(SettingKey.SampleSheetLeftFooter)
            ctlSampleSheets.txtFooterRight.Text = .GetString(SettingKey.SampleSheetRightFooter)

            ' Turns the @cr tokens written by SaveSettings back into CRLF line breaks.
            ctlSampleParagraphs.txtParagraph1.Text = .GetString(SettingKey.SampleParagraph1).Replace("@cr", vbCrLf)
            ctlSampleParagraphs.txtParagraph2.Text = .GetString(SettingKey.SampleParagraph2).Replace("@cr", vbCrLf)


            With ctlFontCatalog
                .chkPrintFontName.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontName)
                .chkPrintFontType.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontType)
                .chkPrintFileName.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFileName)
                .chkPrintFileSize.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFileSize)
                .chkPrintFontName.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontName)
                .chkPrintFullPath.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFullPath)
                .chkPrintPageNumbers.Checked = oGlobal.Settings.GetBool(SettingKey.InventoryPrintPageNumbers)
                .txtCatalogInformationFont.Text = oGlobal.Settings.GetString(SettingKey.InventoryInformationFont)
                nVal = oGlobal.Settings.GetInt(SettingKey.InventoryFontSize)
                ' FindStringExact needs the whole item text to match, and it returns -1 when
                ' nothing does, which leaves the font size box with no selection.
                .cboFontSize.SelectedIndex = .cboFontSize.FindStringExact(CStr(nVal))
                nVal = oGlobal.Settings.GetInt(SettingKey.InventoryInfoSize)
                ' FindString matches the first item whose text starts with the stored digits.
                .cboInfoFontSize.SelectedIndex = .cboInfoFontSize.FindString(CStr(nVal))
                .cboSampleText1.Text = oGlobal.Settings.GetString(SettingKey.InventorySampleText1)
                .cboSampleText2.Text = oGlobal.Settings.GetString(SettingKey.InventorySampleText2)
                .cboSampleText3.Text = oGlobal.Settings.GetString(SettingKey.InventorySampleText3)
                .cboSampleText4.Text = oGlobal.Settings.GetString(SettingKey.InventorySampleText4)
                .txtFooterLeft.Text = oGlobal.Settings.GetString(SettingKey.InventoryLeftFooter)
                .txtFooterRight.Text = oGlobal.Settings.GetString(SettingKey.InventoryRightFooter)
            End With

            ctlSampleText.txtSample1.Text = .GetString(SettingKey.UserQuote1)
            ctlSampleText.txtSample2.Text = .GetString(SettingKey.UserQuote2)
            ctlSampleText.txtSample3.Text = .GetString(SettingKey.UserQuote3)
            ctlSampleText.txtSample4.Text = .GetString(SettingKey.UserQuote4)
            ctlSampleText.txtSample5.Text = .GetString(SettingKey.UserQuote5)
            ctlSampleText.txtSample6.Text = .GetString(SettingKey.UserQuote6)
            ctlSampleText.txtSample7.Text = .GetString(SettingKey.UserQuote7)
            ctlSampleText.txtSample8.Text = .GetString(SettingKey.UserQuote8)
        End With
    End Sub
    ''' <summary>
    ''' Owner-draws each options list entry. The selected entry gets a highlight fill, and any other
    ''' entry gets the default background. The text sits 10 pixels from the left and is centered
    ''' vertically.
    ''' </summary>
    Private Sub lstOptions_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstOptions.DrawItem
        Dim g As Graphics = e.Graphics
        Dim f As Font = Nothing
        Dim cText As String
        Dim bSelected As Boolean
        Dim sf As New StringFormat(StringFormat.GenericTypographic)
        cText = CType(lstOptions.Items(e.Index), cOptionsListItem).pText
        bSelected = CBool(e.State And DrawItemState.Selected)
        Dim r As New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        Dim sHeight As Integer
        Dim fg As SolidBrush = Nothing
        Dim bg As SolidBrush = Nothing

        ' A new Font is made from the list's font for each draw call and disposed at the end of
        ' the call.
        f = New Font(lstOptions.Font.Name, lstOptions.Font.Size)
        Dim sz As SizeF = g.MeasureString(cText, f)
        sHeight = CInt(sz.Height)
        If bSelected Then
            fg = New SolidBrush(SystemColors.HighlightText)
            ' The background brush is created only for a selected item, so bg stays Nothing
            ' otherwise and the disposal check below skips it.
            bg = New SolidBrush(SystemColors.Highlight)
        Else
            fg = New SolidBrush(SystemColors.WindowText)
        End If
        If bSelected Then
            g.FillRectangle(bg, r)
        Else
            e.DrawBackground()

        End If
        Dim nY As Integer, nX As Integer
        ' The row is centered using the measured text height. For example, with a row height of 20
        ' and a text height of 14, Top + 10 - 7 puts the text 3 pixels below the row top.
        nY = CInt(e.Bounds.Top + (e.Bounds.Height / 2) - (sHeight / 2))
        nX = e.Bounds.X + 10
        g.DrawString(cText, f, fg, CSng(nX), CSng(nY))
        e.DrawFocusRectangle()
        If Not f Is Nothing Then f.Dispose()
        If Not fg Is Nothing Then fg.Dispose()
        If Not bg Is Nothing Then bg.Dispose()
        If Not sf Is Nothing Then sf.Dispose()
    End Sub
    ''' <summary>
    ''' One entry in lstOptions, which pairs the text shown in the list with the page enum value and
    ''' the page control that ShowNewPage makes visible. The list binds to pPage and pText by name.
    ''' </summary>
    Private Class cOptionsListItem
        Private _Control As Control = Nothing
        Private _Text As String = ""
        Private _Page As eOptionsPage = eOptionsPage.General

        Public Sub New(ByVal pText As String, ByVal pPage As eOptionsPage, ByVal pCtl As Control)
            _Text = pText
            _Page = pPage
            _Control = pCtl
        End Sub
        Public Property pText() As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = value
            End Set
        End Property
        Public Property pPage() As eOptionsPage
            Get
                Return _Page
            End Get
            Set(ByVal value As eOptionsPage)
                _Page = value
            End Set
        End Property
        Public Property pControl() As Control
            Get
                Return _Control
            End Get
            Set(ByVal value As Control)
                _Control = value
            End Set
        End Property
    End Class
End Class
End Namespace
