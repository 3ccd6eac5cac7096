' Options dialog that copies stored settings into its tab controls on load and writes them back
' when OK is pressed. Values are read from and written to oGlobal.Settings under SettingKey
' entries, while the font group folder goes through oGlobal.FontGroupFolder. Cancel only closes
' the dialog, so nothing typed since loading is kept. Setting pOptionsMode before the dialog is
' shown can remove the first two tabs, and the help handler adds an offset for that case when it
' maps the selected tab to a help topic. Multi-line paragraph texts are stored with "@cr" in place
' of each CRLF and turned back into line breaks on restore.
Namespace WelteRia
Public Class frmOptions

#Region " Modul-Variablen "

    Private nDialogResult As DialogResult
    Private nFadeDirection As FadeDirection
    Private _FadeInterval As Integer = 25
    ''' <summary>
    ''' Backing field for pOptionsMode; it stays General unless the property is set, and in that
    ''' case all tabs remain.
    ''' </summary>
    Private _OptionsMode As eOptionsMode = eOptionsMode.General

#End Region

#Region " Enumerationen "

    ''' <summary>
    ''' The values double as tab positions in the full dialog (UserInterface 0, Fontfiles 1,
    ''' FontCatalogs 2 …), which is what the help handler relies on when it maps the selected tab
    ''' index to a topic.
    ''' </summary>
    Public Enum ePages
        UserInterface
        Fontfiles
        FontCatalogs
        SampleSheets
        SampleParagraphs
        SampleText
    End Enum

#End Region

#Region " Standard- Events "

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The interface font is applied before the controls are filled, so RestoreSettings writes
        ' into controls that already use it.
        SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))
        Me.RestoreSettings()
    End Sub

    Private Sub frmOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' Stays empty if the computed index matches no ePages value, and the empty topic is then
        ' passed to ShowHelp.
        Dim HelpPage As String = ""
        ' When tabUI is missing, pOptionsMode has removed both tabUI and tabFiles, so every
        ' remaining tab sits two places earlier; adding 2 restores the full-dialog position.
        ' Example: in FontCatalog mode the catalog tab is at index 0, and 0 + 2 = 2 =
        ' FontCatalogs.
        Select Case Me.tabOptions.SelectedIndex + If(Me.tabOptions.TabPages.Contains(Me.tabUI), 0, 2)
            Case ePages.Fontfiles : HelpPage = cHelpPages.sRefOptionsFontfiles
            Case ePages.UserInterface : HelpPage = cHelpPages.sRefOptionsUserInterface
            Case ePages.FontCatalogs : HelpPage = cHelpPages.sRefOptionsFontCatalogs
            Case ePages.SampleSheets : HelpPage = cHelpPages.sRefOptionsSampleSheets
            Case ePages.SampleParagraphs : HelpPage = cHelpPages.sRefOptionsSampleParagraphs
            Case ePages.SampleText : HelpPage = cHelpPages.sRefOptionsSampleText
        End Select
        ' Opens the application help file at the chosen topic without a parent window.
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, HelpPage)
    End Sub

#End Region

    ''' <summary>
    ''' Sets the dialog mode; the restricted modes take away the user interface and file tabs and
    ''' preselect the tab that matches the mode.
    ''' </summary>
    Property pOptionsMode() As eOptionsMode
        Get
            Return Me._OptionsMode
        End Get
        Set(ByVal Value As eOptionsMode)
            Select Case Value
                ' General removes nothing, and it also does not bring back tabs that an earlier
                ' restricted value has removed.
                Case eOptionsMode.General
                    'keine Einschränkung
                Case eOptionsMode.FontCatalog
                    ' Both tabs are removed together, which keeps the fixed offset of 2 in the
                    ' help handler correct.
                    Me.tabOptions.TabPages.Remove(Me.tabFiles)
                    Me.tabOptions.TabPages.Remove(Me.tabUI)
                    Me.tabOptions.SelectTab(Me.tabCatalog)
                Case eOptionsMode.FontSampleSheet
                    Me.tabOptions.TabPages.Remove(Me.tabFiles)
                    Me.tabOptions.TabPages.Remove(Me.tabUI)
                    Me.tabOptions.SelectTab(Me.tabSampleSheet)
            End Select
            Me._OptionsMode = Value
        End Set
    End Property

#Region " Button- Events "

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Settings are saved before DialogResult is set, because setting DialogResult on a modal
        ' dialog closes it.
        Me.SaveSettings()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' No save happens here, so the stored settings stay as they were when the dialog opened.
        Me.DialogResult = DialogResult.Cancel
    End Sub

#End Region

    ''' <summary>
    ''' Copies every control value back into the shared settings under the same keys that
    ''' RestoreSettings reads, so the two methods must be kept in step when a key is added.
    ''' </summary>
    Private Sub SaveSettings()
        'Einstellungen in der Registry speichern

        Dim tempSettings As Settings = oGlobal.Settings
        ' Reused as a scratch string for both the tab order and the encoded paragraphs.
        Dim ListseparatedText As String = ""

        'Nutzeroberfläche

        tempSettings.SetValue(SettingKey.OptionGridSize, Me.ctlTabUI.cboGridSize.SelectedValue)
        tempSettings.SetValue(SettingKey.OptionCharacterSet, Me.ctlTabUI.cboCharacterSet.SelectedValue)
        tempSettings.SetValue(SettingKey.ShowFullPath, Me.ctlTabUI.chkDisplayFullPath.Checked)
        tempSettings.SetValue(SettingKey.OptionShowAnsi, Me.ctlTabUI.chkDisplayANSI.Checked)
        tempSettings.SetValue(SettingKey.OptionShowUnicode, Me.ctlTabUI.chkDisplayUnicode.Checked)
        tempSettings.SetValue(SettingKey.OptionShowDropShadow, Me.ctlTabUI.chkDropShadow.Checked)
        tempSettings.SetValue(SettingKey.OptionVisualStyles, Me.ctlTabUI.chkVisualStyles.Checked)

        tempSettings.SetValue(SettingKey.OptionFormFadeIn, Me.ctlTabUI.chkFadeIn.Checked)
        tempSettings.SetValue(SettingKey.OptionFormFadeOut, Me.ctlTabUI.chkFadeOut.Checked)

        ' The icon choice is stored as the string "2" or "1"; RestoreSettings checks only for the
        ' value 2 to tick the box again.
        If Me.ctlTabUI.chkVistaIcons.Checked = True Then
            tempSettings.SetValue(SettingKey.UserInterfaceIcons, "2")
        Else
            tempSettings.SetValue(SettingKey.UserInterfaceIcons, "1")
        End If

        ' The tab list control builds this string itself, and it is stored unchanged under
        ' TabOrder.
        ListseparatedText = Me.ctlTabUI.GetTabOrderString
        tempSettings.SetValue(SettingKey.TabOrder, ListseparatedText)

        'Fontfiles

        oGlobal.FontGroupFolder = Me.ctlFontFiles.txtFolder.Text

        'Musterblätter

        tempSettings.SetValue(SettingKey.SampleSheetPrintFontName, Me.ctlSampleSheets.chkPrintFontName.Checked)
        tempSettings.SetValue(SettingKey.SampleSheetPrintFontType, Me.ctlSampleSheets.chkPrintFontType.Checked)
        tempSettings.SetValue(SettingKey.SampleSheetPrintFileName, Me.ctlSampleSheets.chkPrintFileName.Checked)
        tempSettings.SetValue(SettingKey.SampleSheetPrintFileSize, Me.ctlSampleSheets.chkPrintFileSize.Checked)

        tempSettings.SetValue(SettingKey.SampleSheetPrintFullPath, Me.ctlSampleSheets.chkPrintFullPath.Checked)
        tempSettings.SetValue(SettingKey.SampleSheetPrintPageNumbers, Me.ctlSampleSheets.chkPrintPageNumbers.Checked)

        tempSettings.SetValue(SettingKey.SampleText1, Me.ctlSampleSheets.cboSampleText1.Text)
        tempSettings.SetValue(SettingKey.SampleText2, Me.ctlSampleSheets.cboSampleText2.Text)
        tempSettings.SetValue(SettingKey.SampleText3, Me.ctlSampleSheets.cboSampleText3.Text)
        tempSettings.SetValue(SettingKey.SampleText4, Me.ctlSampleSheets.cboSampleText4.Text)

        tempSettings.SetValue(SettingKey.SampleSheetLeftFooter, Me.ctlSampleSheets.txtFooterLeft.Text)
        tempSettings.SetValue(SettingKey.SampleSheetRightFooter, Me.ctlSampleSheets.txtFooterRight.Text)

        'Schriftkatalog

        tempSettings.SetValue(SettingKey.InventoryPrintFontName, Me.ctlFontCatalog.chkPrintFontName.Checked)
        tempSettings.SetValue(SettingKey.InventoryPrintFontType, Me.ctlFontCatalog.chkPrintFontType.Checked)
        tempSettings.SetValue(SettingKey.InventoryPrintFileName, Me.ctlFontCatalog.chkPrintFileName.Checked)
        tempSettings.SetValue(SettingKey.InventoryPrintFileSize, Me.ctlFontCatalog.chkPrintFileSize.Checked)

        tempSettings.SetValue(SettingKey.InventoryPrintFullPath, Me.ctlFontCatalog.chkPrintFullPath.Checked)
        tempSettings.SetValue(SettingKey.InventoryPrintPageNumbers, Me.ctlFontCatalog.chkPrintPageNumbers.Checked)

        ' Font sizes are stored as the combo text; on restore they are read back as integers and
        ' looked up in the combo lists again.
        tempSettings.SetValue(SettingKey.InventoryFontSize, Me.ctlFontCatalog.cboFontSize.Text)
        tempSettings.SetValue(SettingKey.InventoryInfoSize, Me.ctlFontCatalog.cboInfoFontSize.Text)

        tempSettings.SetValue(SettingKey.InventorySampleText1, Me.ctlFontCatalog.cboSampleText1.Text)
        tempSettings.SetValue(SettingKey.InventorySampleText2, Me.ctlFontCatalog.cboSampleText2.Text)
        tempSettings.SetValue(SettingKey.InventorySampleText3, Me.ctlFontCatalog.cboSampleText3.Text)
        tempSettings.SetValue(SettingKey.InventorySampleText4, Me.ctlFontCatalog.cboSampleText4.Text)

        tempSettings.SetValue(SettingKey.InventoryLeftFooter, Me.ctlFontCatalog.txtFooterLeft.Text)
        tempSettings.SetValue(SettingKey.InventoryRightFooter, Me.ctlFontCatalog.txtFooterRight.Text)

        'Beispieltexte

        ListseparatedText = Me.CtlSampleParagraphs.txtParagraph1.Text.Replace(vbCrLf, "@cr")
        ' The paragraph text was flattened by turning each CRLF into "@cr" before storing.
        ' Example: "A" CRLF "B" becomes "A@crB". Restore reverses this, so a literal "@cr" typed
        ' by the user also comes back as a line break.
        tempSettings.SetValue(SettingKey.SampleParagraph1, ListseparatedText)

        ListseparatedText = Me.CtlSampleParagraphs.txtParagraph2.Text.Replace(vbCrLf, "@cr")
        tempSettings.SetValue(SettingKey.SampleParagraph2, ListseparatedText)

        'Zeichenketten

        tempSettings.SetValue(SettingKey.UserQuote1, Me.ctlSampleText.txtSample1.Text)
        ' Quote texts are stored exactly as typed, with no encoding, unlike the paragraphs.
        tempSettings.SetValue(SettingKey.UserQuote2, Me.ctlSampleText.txtSample2.Text)
        tempSettings.SetValue(SettingKey.UserQuote3, Me.ctlSampleText.txtSample3.Text)
        tempSettings.SetValue(SettingKey.UserQuote4, Me.ctlSampleText.txtSample4.Text)
        tempSettings.SetValue(SettingKey.UserQuote5, Me.ctlSampleText.txtSample5.Text)
        tempSettings.SetValue(SettingKey.UserQuote6, Me.ctlSampleText.txtSample6.Text)
        tempSettings.SetValue(SettingKey.UserQuote7, Me.ctlSampleText.txtSample7.Text)
        tempSettings.SetValue(SettingKey.UserQuote8, Me.ctlSampleText.txtSample8.Text)

    End Sub

    ''' <summary>
    ''' Fills every tab's controls from the shared settings; it is called from Load, so it runs once
    ''' per dialog before the user sees it.
    ''' </summary>
    Private Sub RestoreSettings()
        'gespeicherte Einstellungen anzeigen

        Dim _
            tempSettings As Settings _
            , FontSize As Integer _
            , ColorValue As Color = Nothing

        'Einstellungen zwischenspeichern.
        tempSettings = oGlobal.Settings

        ' FontSize is reused as a general integer holder for the grid size and both catalog font
        ' sizes.
        FontSize = 0

        'Benutzeroberfläche

        FontSize = tempSettings.GetInt(SettingKey.OptionGridSize, 4)
        ' A grid size below 2 is replaced by 4. Example: a stored 1 becomes 4, while a stored 3 is
        ' kept.
        If FontSize < 2 Then FontSize = 4
        Me.ctlTabUI.cboGridSize.SelectedValue = FontSize

        Me.ctlTabUI.cboCharacterSet.SelectedValue = tempSettings.GetInt(SettingKey.OptionCharacterSet)

        Me.ctlTabUI.chkDisplayFullPath.Checked = tempSettings.GetBool(SettingKey.ShowFullPath)

        'ANSI- Spalte anzeigen
        Me.ctlTabUI.chkDisplayANSI.Checked = tempSettings.GetBool(SettingKey.OptionShowAnsi)

        'Unicode- Spalte anzeigen
        Me.ctlTabUI.chkDisplayUnicode.Checked = tempSettings.GetBool(SettingKey.OptionShowUnicode)

        'Schatten unter Fenstern anzeigen
        Me.ctlTabUI.chkDropShadow.Checked = tempSettings.GetBool(SettingKey.OptionShowDropShadow)

        'Visuelle Stile verwenden
        Me.ctlTabUI.chkVisualStyles.Checked = tempSettings.GetBool(SettingKey.OptionVisualStyles)

        'Fenster fließend öffnen
        Me.ctlTabUI.chkFadeIn.Checked = tempSettings.GetBool(SettingKey.OptionFormFadeIn)

        'Fenster fließend schließen
        Me.ctlTabUI.chkFadeOut.Checked = tempSettings.GetBool(SettingKey.OptionFormFadeOut)

        ' The box is only ever ticked here; for any other stored value it keeps the state it
        ' already had.
        If tempSettings.GetInt(SettingKey.UserInterfaceIcons) = 2 Then Me.ctlTabUI.chkVistaIcons.Checked = True

        ' The tab order list is filled by the control itself; SaveSettings reads it back through
        ' GetTabOrderString.
        Me.ctlTabUI.InitTabList()

        'Schriftgruppen- Ordner
        Me.ctlFontFiles.txtFolder.Text = oGlobal.FontGroupFolder

        'Musterblätter
        Me.ctlSampleSheets.chkPrintFontName.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintFontName)
        Me.ctlSampleSheets.chkPrintFontType.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintFontType)
        Me.ctlSampleSheets.chkPrintFileName.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintFileName)
        Me.ctlSampleSheets.chkPrintFileSize.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintFileSize)

        Me.ctlSampleSheets.chkPrintFontName.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintFontName)
        Me.ctlSampleSheets.chkPrintFullPath.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintFullPath)
        Me.ctlSampleSheets.chkPrintPageNumbers.Checked = tempSettings.GetBool(SettingKey.SampleSheetPrintPageNumbers)

        Me.ctlSampleSheets.cboSampleText1.Text = tempSettings.GetString(SettingKey.SampleText1)
        Me.ctlSampleSheets.cboSampleText2.Text = tempSettings.GetString(SettingKey.SampleText2)
        Me.ctlSampleSheets.cboSampleText3.Text = tempSettings.GetString(SettingKey.SampleText3)
        Me.ctlSampleSheets.cboSampleText4.Text = tempSettings.GetString(SettingKey.SampleText4)

        Me.ctlSampleSheets.txtFooterLeft.Text = tempSettings.GetString(SettingKey.SampleSheetLeftFooter)
        Me.ctlSampleSheets.txtFooterRight.Text = tempSettings.GetString(SettingKey.SampleSheetRightFooter)

        'Beispieltexte
        Me.CtlSampleParagraphs.txtParagraph1.Text = tempSettings.GetString(SettingKey.SampleParagraph1).Replace("@cr", vbCrLf)
        ' Reverses the "@cr" encoding that SaveSettings uses, so the text box shows the original
        ' line breaks.
        Me.CtlSampleParagraphs.txtParagraph2.Text = tempSettings.GetString(SettingKey.SampleParagraph2).Replace("@cr", vbCrLf)

        'Schriftkatalog
        With Me.ctlFontCatalog
            .chkPrintFontName.Checked = tempSettings.GetBool(SettingKey.InventoryPrintFontName)
            .chkPrintFontType.Checked = tempSettings.GetBool(SettingKey.InventoryPrintFontType)
            .chkPrintFileName.Checked = tempSettings.GetBool(SettingKey.InventoryPrintFileName)
            .chkPrintFileSize.Checked = tempSettings.GetBool(SettingKey.InventoryPrintFileSize)

            .chkPrintFontName.Checked = tempSettings.GetBool(SettingKey.InventoryPrintFontName)
            .chkPrintFullPath.Checked = tempSettings.GetBool(SettingKey.InventoryPrintFullPath)
            .chkPrintPageNumbers.Checked = tempSettings.GetBool(SettingKey.InventoryPrintPageNumbers)

            ' GetInt returns a number, and it is passed to the combo search below, which converts
            ' it to a string.
            FontSize = tempSettings.GetInt(SettingKey.InventoryFontSize)
            ' FindStringExact needs a whole-item match; if no item matches it returns -1, which
            ' leaves the combo with no selection.
            .cboFontSize.SelectedIndex = .cboFontSize.FindStringExact(FontSize)
            FontSize = tempSettings.GetInt(SettingKey.InventoryInfoSize)
            ' FindString matches by prefix, so a stored 8 selects the first item whose text begins
            ' with "8".
            .cboInfoFontSize.SelectedIndex = .cboInfoFontSize.FindString(FontSize)

            .cboSampleText1.Text = tempSettings.GetString(SettingKey.InventorySampleText1)
            .cboSampleText2.Text = tempSettings.GetString(SettingKey.InventorySampleText2)
            .cboSampleText3.Text = tempSettings.GetString(SettingKey.InventorySampleText3)
            .cboSampleText4.Text = tempSettings.GetString(SettingKey.InventorySampleText4)

            ' Footers are plain strings and are restored exactly as saved.
            .txtFooterLeft.Text = tempSettings.GetString(SettingKey.InventoryLeftFooter)
            .txtFooterRight.Text = tempSettings.GetString(SettingKey.InventoryRightFooter)
        End With

        'Zeichenketten
        Me.ctlSampleText.txtSample1.Text = tempSettings.GetString(SettingKey.UserQuote1)
        Me.ctlSampleText.txtSample2.Text = tempSettings.GetString(SettingKey.UserQuote2)
        Me.ctlSampleText.txtSample3.Text = tempSettings.GetString(SettingKey.UserQuote3)
        Me.ctlSampleText.txtSample4.Text = tempSettings.GetString(SettingKey.UserQuote4)
        Me.ctlSampleText.txtSample5.Text = tempSettings.GetString(SettingKey.UserQuote5)
        Me.ctlSampleText.txtSample6.Text = tempSettings.GetString(SettingKey.UserQuote6)
        Me.ctlSampleText.txtSample7.Text = tempSettings.GetString(SettingKey.UserQuote7)
        ' These eight quote boxes map one-to-one to UserQuote1–8, in the same order as in
        ' SaveSettings.
        Me.ctlSampleText.txtSample8.Text = tempSettings.GetString(SettingKey.UserQuote8)
    End Sub

End Class
End Namespace
