' Routes the main form's menu, context-menu and toolbar commands to whichever font list is active.
' Most handlers read the shared field mnActiveFontList and forward the request to one of four list
' controls: installed fonts, font files in a folder, font groups, or search results. Each of those
' controls offers CopyFonts, mUpdateStatusBar and an inner ctlFLV list view, and some also offer
' DeleteFonts. Selection, column and refresh handlers are wired both to the form's own menu items
' and to events raised by those controls, so one method serves every entry point. Tools and Help
' items start external programs, open dialogs or launch web pages, and BindDropDownMenuEvents
' attaches hover handlers that swap status-bar help text in and out through oStatus.
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports lorsarex.taskdialog
Imports lorsarex.fontindex


Namespace lorsarex
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a text export of the active list and puts it on the clipboard. The Select Case picks
    ''' the list view, its backing font collection, its item count and an empty-list message suited
    ''' to that list. With zero items the user sees that message and no dialog opens. Otherwise the
    ''' copy dialog runs, and its text and format are used only when the user confirms with OK.
    ''' </summary>
    Private Sub mnuEditCopyFontList_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuEditCopyFontList.Click
        Dim dlg As frmCopyFontListNew = Nothing
        Dim sLVData As String = ""
        Dim eDataFormat As System.Windows.Forms.TextDataFormat = TextDataFormat.Text
        Dim nItemCount As Integer = 0
        Dim sMsg As String = ""
        Dim pFontList As cFontFamilyCollection = Nothing
        Dim lv As BrightIdeasSoftware.ObjectListView = Nothing
        ' The active list kind is passed on to the dialog together with the list view and the font
        ' collection it belongs to.
        Dim eListType As eFontListSelection = mnActiveFontList

        ' If mnActiveFontList holds a value none of these cases handle, such as All, then lv and
        ' pFontList stay Nothing and nItemCount stays 0, so the empty-list branch below is taken
        ' with an empty detail message.
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                lv = Me.ctlInstalledFonts.ctlFLV.lv
                pFontList = Me.ctlInstalledFonts.EnumFonts.pFontList
                nItemCount = ctlInstalledFonts.ctlFLV.pItemCount
                sMsg = "There are no fonts in the Installed Fonts list."

            Case eFontListSelection.UninstalledFonts
                lv = Me.ctlFontFiles.ctlFLV.lv
                pFontList = Me.ctlFontFiles.EnumFontFolder.pFontList
                nItemCount = ctlFontFiles.ctlFLV.pItemCount
                sMsg = "There are no fonts in the current folder."

            Case eFontListSelection.FontGroups
                lv = Me.ctlFontGroups.ctlFLV.lv
                pFontList = Me.ctlFontGroups.EnumFontFolder.pFontList
                nItemCount = ctlFontGroups.ctlFLV.pItemCount
                sMsg = "There are no fonts in the current font group."

            Case eFontListSelection.FontSearch
                lv = Me.ctlFontSearch.ctlFLV.lv
                pFontList = Me.ctlFontSearch.EnumFontFolder.pFontList
                nItemCount = ctlFontSearch.ctlFLV.pItemCount
                sMsg = "There are no fonts in the search results."
        End Select

        ' The count comes from the list control's pItemCount, not from the font collection, so the
        ' check reflects what the list view currently holds.
        If nItemCount = 0 Then
            cTaskDialog.MessageBox(oGlobal.appName, "This folder is empty.", sMsg, _
                                    "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Exit Sub
        Else
            ' ToClip and All preset the dialog's target and selection scope for a clipboard copy
            ' of the whole list.
            dlg = New frmCopyFontListNew(eListType, lv, pFontList, frmCopyFontListNew.eFontListCopyTarget.ToClip, _
                                             frmCopyFontListNew.eFontListCopySelection.All)
            If dlg.ShowDialog() = DialogResult.OK Then
                sLVData = dlg.pStringData
                eDataFormat = dlg.pStringFormat

                ' The format returned by the dialog tags the clipboard entry, so the text is
                ' registered under that TextDataFormat; for example, TextDataFormat.Text keeps it
                ' as plain ANSI text.
                System.Windows.Forms.Clipboard.SetText(sLVData, eDataFormat)
                sMsg = MsgBox("The font list text has been copied to the clipboard.", _
                              MsgBoxStyle.Information, oGlobal.appName)
            End If

            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' on both the OK and the cancel path.
            dlg.Dispose()
            dlg = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected fonts from the active list, then refreshes that list's status bar so
    ''' its counts match. Installed fonts are removed through the form's UninstallFonts, while the
    ''' folder and group lists use their own DeleteFonts. For search results only the status bar is
    ''' updated.
    ''' </summary>
    Private Sub mnuEditDelete_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuEditDelete.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.UninstallFonts()
                Me.ctlInstalledFonts.mUpdateStatusBar()

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.DeleteFonts()
                Me.ctlFontFiles.mUpdateStatusBar()

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.DeleteFonts()
                Me.ctlFontGroups.mUpdateStatusBar()

            Case eFontListSelection.FontSearch
                Me.ctlFontSearch.mUpdateStatusBar()
        End Select
    End Sub

    ''' <summary>
    ''' The copy and move menu handlers all follow one pattern: the menu choice becomes an
    ''' eCopyMoveMode value, which is handed to CopyFonts on the active list's control. That control
    ''' then does the copying or moving.
    ''' </summary>
    Private Sub mnuEditMoveToFolder_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuEditMoveToFolder.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.MoveToFolder)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.MoveToFolder)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.MoveToFolder)

            Case eFontListSelection.FontSearch
                Me.ctlFontSearch.CopyFonts(eCopyMoveMode.MoveToFolder)
        End Select
    End Sub

    ''' <summary>
    ''' Same routing as the move handler above, but with CopyToFolder, so the source files stay
    ''' where they are.
    ''' </summary>
    Private Sub mnuEditCopyToFolder_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuEditCopyToFolder.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.FontSearch
                Me.ctlFontSearch.CopyFonts(eCopyMoveMode.CopyToFolder)
        End Select
    End Sub

    ''' <summary>
    ''' MoveToGroup sends the selected fonts into a font group instead of a plain folder, again
    ''' through the active control's CopyFonts.
    ''' </summary>
    Private Sub mnuEditMoveToFontGroup_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuEditMoveToFontGroup.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.MoveToGroup)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.MoveToGroup)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.MoveToGroup)

            Case eFontListSelection.FontSearch
                Me.ctlFontSearch.CopyFonts(eCopyMoveMode.MoveToGroup)
        End Select
    End Sub

    ''' <summary>
    ''' CopyToGroup, routed the same way as the other three copy and move menu items.
    ''' </summary>
    Private Sub mnuEditCopyToFontGroup_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuEditCopyToFontGroup.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.FontSearch
                Me.ctlFontSearch.CopyFonts(eCopyMoveMode.CopyToGroup)
        End Select
    End Sub

    ''' <summary>
    ''' Each character-jump handler passes a single character code to JumpToChar. The code is
    ''' written either as a decimal literal or as a hex string converted with Convert.ToInt32 in
    ''' base 16.
    ''' </summary>
    Private Sub mnuCharUpper_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharUpper.Click
        Me.JumpToChar(65) '"A"
    End Sub

    Private Sub mnuCharLower_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharLower.Click
        Me.JumpToChar(97) '"a"
    End Sub

    Private Sub mnuCharNumbers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharNumbers.Click
        Me.JumpToChar(48) '"0"
    End Sub

    Private Sub mnuCharAccents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharAccents.Click
        Me.JumpToChar(192) '"À"
    End Sub

    Private Sub mnuCharExclamation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharExclamation.Click
        Me.JumpToChar(33) '"!"
    End Sub

    Private Sub mnuCharQuestion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharQuestion.Click
        ' Convert.ToInt32("3F", 16) yields 63, the same kind of value as the decimal literals in
        ' the neighbouring handlers.
        Me.JumpToChar(Convert.ToInt32("3F", 16)) '"?"
    End Sub

    Private Sub mnuCharAmp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharAmp.Click
        Me.JumpToChar(38) '"&"
    End Sub

    Private Sub mnuCharQuote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharQuote.Click
        Me.JumpToChar(34) '"""
    End Sub

    Private Sub mnuCharDollar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharDollar.Click
        Me.JumpToChar(36) '"$"
    End Sub

    Private Sub mnuCharPound_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharPound.Click
        ' "A3" in base 16 is 163, which lies in the Latin-1 range above 127.
        Me.JumpToChar(Convert.ToInt32("A3", 16)) '"£"
    End Sub

    Private Sub mnuCharEuro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharEuro.Click
        ' "80" in base 16 is 128. The Windows-1252 code page puts the euro sign at that position,
        ' while its Unicode code point is different, so what is reached depends on how JumpToChar
        ' treats the code.
        Me.JumpToChar(Convert.ToInt32("80", 16)) '"€"
    End Sub

    Private Sub mnuCharTM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharTM.Click
        ' "99" in base 16 is 153, also in the 128–159 block, where the Windows-1252 and Unicode
        ' assignments differ.
        Me.JumpToChar(Convert.ToInt32("99", 16)) '"™"
    End Sub

    Private Sub mnuCharCopyright_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharCopyright.Click
        Me.JumpToChar(Convert.ToInt32("A9", 16)) '"©"
    End Sub

    Private Sub mnuCharRegistered_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharRegistered.Click
        Me.JumpToChar(Convert.ToInt32("AE", 16)) '"®"
    End Sub

    Private Sub mnuCharBullet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharBullet.Click
        ' "95" in base 16 is 149, in the same 128–159 block as the euro, trademark and quote
        ' codes.
        Me.JumpToChar(Convert.ToInt32("95", 16)) '"•"
    End Sub

    Private Sub mnuCharQuotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharQuotes.Click
        ' "93" in base 16 is 147, the opening double quote position in Windows-1252.
        Me.JumpToChar(Convert.ToInt32("93", 16)) '"“"
    End Sub

    Private Sub mnuCharFractions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCharFractions.Click
        ' "BC" in base 16 is 188, inside the 160–255 range, which Windows-1252 and Unicode share.
        Me.JumpToChar(Convert.ToInt32("BC", 16)) '"¼"
    End Sub

    Private Sub mnuViewInstalledSelectColumns_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles ctlInstalledFonts.emnuSelectColumns_Click, mnuViewInstalledSelectColumns.Click
        ' This handler serves both the View menu item and the installed-fonts control's own event,
        ' and either way it opens the column chooser of that control's list view.
        Me.ctlInstalledFonts.ctlFLV.mShowColumnSelectionDialog()
    End Sub

    Private Sub mnuViewInstalledFontProperties_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuViewInstalledFontProperties.Click
        ' The menu check mark drives the panel. The panel is set to the opposite of the current
        ' check, and the check is then flipped. For example, when the item is checked, the
        ' properties panel is hidden and the check is cleared.
        Dim bVisible As Boolean = mnuViewInstalledFontProperties.Checked

        Me.ctlInstalledFonts.FontPropertiesVisible = Not bVisible
        mnuViewInstalledFontProperties.Checked = Not mnuViewInstalledFontProperties.Checked
    End Sub

    Private Sub mnuViewFontFilesSelectColumns_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles ctlFontFiles.emnuSelectColumns_Click, mnuViewFontFilesSelectColumns.Click
        ' Opens the column chooser for the font-files list. The handler is shared by the View menu
        ' and that control's context event.
        Me.ctlFontFiles.ctlFLV.mShowColumnSelectionDialog()
    End Sub

    Private Sub mnuViewFontFilesFontProperties_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuViewFontFilesFontProperties.Click
        ' Same toggle pattern as for installed fonts. The visibility property here is named
        ' pFontPropertiesVisible, while the installed and search controls use
        ' FontPropertiesVisible.
        Dim bVisible As Boolean = mnuViewFontFilesFontProperties.Checked
        Me.ctlFontFiles.pFontPropertiesVisible = Not bVisible
        mnuViewFontFilesFontProperties.Checked = Not bVisible
    End Sub

    Private Sub mnuViewFontGroupsSelectColumns_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles ctlFontGroups.emnuSelectColumns_Click, mnuViewFontGroupsSelectColumns.Click
        ' Column chooser for the font-groups list, reached from either the View menu or the
        ' control's event.
        Me.ctlFontGroups.ctlFLV.mShowColumnSelectionDialog()
    End Sub

    Private Sub mnuViewFontGroupsProperties_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuViewFontGroupsFontProperties.Click
        ' Reads the check before changing anything, so the panel and the check both get Not of the
        ' old value and stay in step.
        Dim bVisible As Boolean = mnuViewFontGroupsFontProperties.Checked
        Me.ctlFontGroups.pFontPropertiesVisible = Not bVisible
        mnuViewFontGroupsFontProperties.Checked = Not bVisible
    End Sub

    Private Sub mnuViewSearchSelectColumns_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles ctlFontSearch.emnuSelectColumns_Click, mnuViewSearchSelectColumns.Click
        ' Column chooser for the search-results list, with the same two entry points.
        Me.ctlFontSearch.ctlFLV.mShowColumnSelectionDialog()
    End Sub

    Private Sub mnuViewSearchFontProperties_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles mnuViewSearchFontProperties.Click
        ' Toggles the search control's properties panel in step with the menu check.
        Dim bVisible As Boolean = mnuViewSearchFontProperties.Checked
        Me.ctlFontSearch.FontPropertiesVisible = Not bVisible
        mnuViewSearchFontProperties.Checked = Not bVisible
    End Sub

    Private Sub mnuViewFullScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewFullScreen.Click
        ' The menu item and the tsFullscreen toolbar button both end up in ToggleFullscreen.
        Me.ToggleFullscreen()
    End Sub

    Private Sub mnuSelectFontName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectFontName.Click,  _
    ctlFontFiles.emnuSelectFontName_Click, ctlInstalledFonts.emnuSelectFontName_Click, _
    ctlFontGroups.emnuSelectFontName_Click, ctlFontSearch.emnuSelectFontName_Click
        ' Shared by the main menu and the context menus of all four list controls. Which list the
        ' selection applies to is decided inside SelectFontsInListBoxByNameMenuHandler, not here.
        Me.SelectFontsInListBoxByNameMenuHandler()
    End Sub

    Private Sub mnuSelectFontVendor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectFontVendor.Click, _
    ctlFontFiles.emnuSelectFontVendor_Click, ctlInstalledFonts.emnuSelectFontVendor_Click, _
    ctlFontGroups.emnuSelectFontVendor_Click, ctlFontSearch.emnuSelectFontVendor_Click
        ' Select-by-vendor uses the same wiring as select-by-name: one handler for the main menu
        ' and all four controls.
        Me.SelectFontsInListBoxByVendorMenuHandler()
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuSelectAll.Click, _
    ctlFontFiles.eMnuSelectAll_Click, ctlInstalledFonts.emnuSelectAll_Click, _
    ctlFontGroups.eMnuSelectAll_Click, ctlFontSearch.emnuSelectAll_Click
        ' SelectFontsInListBoxMenuHandler takes a keyword string. The handlers from here to the
        ' symbol family pass "All", "None", style, format and family names, so each literal must
        ' match exactly what that method tests for.
        Me.SelectFontsInListBoxMenuHandler("All")

    End Sub

    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuSelectNone.Click, _
    ctlFontFiles.emnuSelectNone_Click, ctlInstalledFonts.emnuSelectNone_Click, _
    ctlFontGroups.emnuSelectNone_Click, ctlFontSearch.emnuSelectNone_Click
        ' "None" goes through the same method as "All", so clearing and selecting share one code
        ' path.
        Me.SelectFontsInListBoxMenuHandler("None")
    End Sub

    Private Sub mnuSelectStyleRegular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectStyleRegular.Click, _
    ctlFontFiles.emnuSelectStyleRegular_Click, ctlInstalledFonts.emnuSelectStyleRegular_Click, _
    ctlFontGroups.emnuSelectStyleRegular_Click, ctlFontSearch.emnuSelectStyleRegular_Click
        Me.SelectFontsInListBoxMenuHandler("Regular")
    End Sub

    Private Sub mnuSelectStyleBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectStyleBold.Click, _
    ctlFontFiles.emnuSelectStyleBold_Click, ctlInstalledFonts.emnuSelectStyleBold_Click, _
    ctlFontGroups.emnuSelectStyleBold_Click, ctlFontSearch.emnuSelectStyleBold_Click
        Me.SelectFontsInListBoxMenuHandler("Bold")
    End Sub

    Private Sub mnuSelectStyleItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectStyleItalic.Click, _
    ctlFontFiles.emnuSelectStyleItalic_Click, ctlInstalledFonts.emnuSelectStyleItalic_Click, _
    ctlFontGroups.emnuSelectStyleItalic_Click, ctlFontSearch.emnuSelectStyleItalic_Click
        Me.SelectFontsInListBoxMenuHandler("Italic")
    End Sub

    Private Sub mnuSelectStyleBoldItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectStyleBoldItalic.Click, _
    ctlFontFiles.emnuSelectStyleBoldItalic_Click, ctlInstalledFonts.emnuSelectStyleBoldItalic_Click, _
    ctlFontGroups.emnuSelectStyleBoldItalic_Click, ctlFontSearch.emnuSelectStyleBoldItalic_Click
        ' The combined style is passed as one word with no space, "BoldItalic".
        Me.SelectFontsInListBoxMenuHandler("BoldItalic")
    End Sub

    Private Sub mnuSelectFileFormatTrueType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectFileFormatTrueType.Click, _
    ctlFontFiles.emnuSelectFormatTrueType_Click, ctlInstalledFonts.emnuSelectFormatTrueType_Click, _
    ctlFontGroups.emnuSelectFormatTrueType_Click, ctlFontSearch.emnuSelectFormatTrueType_Click
        Me.SelectFontsInListBoxMenuHandler("TrueType")
    End Sub

    Private Sub mnuSelectFileFormatOpenType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectFileFormatOpenType.Click, _
    ctlFontFiles.emnuSelectFormatOpenType_Click, ctlInstalledFonts.emnuSelectFormatOpenType_Click, _
    ctlFontGroups.emnuSelectFormatOpenType_Click, ctlFontSearch.emnuSelectFormatOpenType_Click
        Me.SelectFontsInListBoxMenuHandler("OpenType")
    End Sub

    Private Sub mnuSelectFileFormatType1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuSelectFileFormatType1.Click, _
    ctlFontFiles.emnuSelectFormatType1_Click, ctlInstalledFonts.emnuSelectFormatType1_Click, _
    ctlFontGroups.emnuSelectFormatType1_Click, ctlFontSearch.emnuSelectFormatType1_Click
        ' The format keyword is "Type1" with no space, while "TrueType" and "OpenType" use their
        ' usual spellings.
        Me.SelectFontsInListBoxMenuHandler("Type1")
    End Sub

    Private Sub mnuSelectFamilyDecorative_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctlFontFiles.emnuSelectFamilyDecorative_Click, ctlInstalledFonts.emnuSelectFamilyDecorative_Click, _
    ctlFontGroups.emnuSelectFamilyDecorative_Click, ctlFontSearch.emnuSelectFamilyDecorative_Click, mnuSelectFamilyDecorative.Click
        Me.SelectFontsInListBoxMenuHandler("Decorative")
    End Sub

    Private Sub mnuSelectFamilyMonospaced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctlFontFiles.emnuSelectFamilyMonospaced_Click, ctlInstalledFonts.emnuSelectFamilyMonospaced_Click, _
    ctlFontGroups.emnuSelectFamilyMonospaced_Click, ctlFontSearch.emnuSelectFamilyMonospaced_Click, mnuSelectFamilyMonospaced.Click
        Me.SelectFontsInListBoxMenuHandler("Monospaced")
    End Sub

    Private Sub mnuSelectFamilySansSerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctlFontFiles.emnuSelectFamilySansSerif_Click, ctlInstalledFonts.emnuSelectFamilySansSerif_Click, _
    ctlFontGroups.emnuSelectFamilySansSerif_Click, ctlFontSearch.emnuSelectFamilySansSerif_Click, mnuSelectFamilySansSerif.Click
        ' This family keyword contains a space, "Sans Serif", unlike "BoldItalic", and it is
        ' passed on exactly as written.
        Me.SelectFontsInListBoxMenuHandler("Sans Serif")
    End Sub

    Private Sub mnuSelectFamilySerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctlFontFiles.emnuSelectFamilySerif_Click, ctlInstalledFonts.emnuSelectFamilySerif_Click, _
    ctlFontGroups.emnuSelectFamilySerif_Click, ctlFontSearch.emnuSelectFamilySerif_Click, mnuSelectFamilySerif.Click
        Me.SelectFontsInListBoxMenuHandler("Serif")
    End Sub


    Private Sub mnuSelectFamilyScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctlFontFiles.emnuSelectFamilyScript_Click, ctlInstalledFonts.emnuSelectFamilyScript_Click, _
    ctlFontGroups.emnuSelectFamilyScript_Click, ctlFontSearch.emnuSelectFamilyScript_Click, mnuSelectFamilyScript.Click
        Me.SelectFontsInListBoxMenuHandler("Script")
    End Sub

    Private Sub mnuSelectFamilySymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctlFontFiles.emnuSelectFamilySymbol_Click, ctlInstalledFonts.emnuSelectFamilySymbol_Click, _
    ctlFontGroups.emnuSelectFamilySymbol_Click, ctlFontSearch.emnuSelectFamilySymbol_Click, mnuSelectFamilySymbol.Click
        ' "Symbol" completes the set of six family keywords handled in this file.
        Me.SelectFontsInListBoxMenuHandler("Symbol")
    End Sub

    ''' <summary>
    ''' Refresh is bound to the menu item and to the refresh events of the font files, font groups,
    ''' installed fonts and search controls.
    ''' </summary>
    Private Sub mnuToolsRefreshFontList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsRefreshFontList.Click, _
    ctlFontFiles.emnuRefresh_Click, ctlFontGroups.emnuRefresh_Click, ctlInstalledFonts.emnuRefresh_Click, _
    ctlFontSearch.emnuRefresh_Click
        ' DoEvents first processes pending window messages, such as the repaint after the menu
        ' closes, before RefreshFonts starts.
        Application.DoEvents()
        Me.RefreshFonts()
    End Sub

    Private Sub mnuToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsOptions.Click
        Application.DoEvents()
        ' The options dialog always opens on its General page from this menu item.
        Me.ShowOptionsDialog(eOptionsPage.General)
    End Sub

    Private Sub mnuToolsFontIndexStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsFontIndexStatus.Click
        Application.DoEvents()
        Dim dlg As lorsarex.fontindex.frmIndex = Nothing

        ' The index status dialog is built from the global font indexer and the index options kept
        ' on oGlobal.
        dlg = New lorsarex.fontindex.frmIndex(oGlobal.pFontIndexer, oGlobal.pFontIndexOptions)
        dlg.ShowDialog()
        dlg = Nothing
    End Sub

    Private Sub mnuToolsFontsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsFontsFolder.Click
        LaunchWindowsControlPanelFonts()
    End Sub

    Private Sub mnuToolsFontGroupsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsFontGroupsFolder.Click
        Dim sFGF As String = ""
        Dim sMsg As String = ""
        Dim sTitle As String = ""

        Application.DoEvents()
        ' When the font groups folder is not valid, nothing is opened. Instead the user is offered
        ' the Options dialog, and answering No ends the handler without further action.
        If oGlobal.FontGroup.pIsValid = False Then
            sTitle = "Invalid font groups folder"
            sMsg = "The font groups folder is either missing or invalid." & vbCrLf & vbCrLf
            sMsg &= "Would you like to use the Options to set up your font groups folder?"
            If cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg, _
                                        "", "", "", eTaskDialogButtons.YesNo, eSysIcons.Information, eSysIcons.Information) = _
                                        DialogResult.Yes Then
                Me.ShowOptionsDialog(eOptionsPage.General)
            End If

        Else
            ' This should open the current font groups folder in Explorer...
            sFGF = oGlobal.FontGroupFolder
            ' RunApplication is given the folder path itself rather than an executable name.
            RunApplication(sFGF, ProcessWindowStyle.Normal)
        End If
    End Sub

    Private Sub mnuToolsControlPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsControlPanel.Click
        Application.DoEvents()
        ' control.exe starts the Windows Control Panel. The toolbar button tsbControlPanel does
        ' the same.
        RunApplication("control.exe", ProcessWindowStyle.Normal)
    End Sub

    Private Sub mnuToolsCharacterMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsCharacterMap.Click
        Application.DoEvents()
        Me.LaunchCharacterMap()
    End Sub

    Private Sub mnuToolsLogFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuToolsLogFolder.Click
        Dim sFolder As String = oGlobal.appLogFolder
        Application.DoEvents()
        ' The log folder path from oGlobal is handed to RunApplication, in the same way as the
        ' font groups folder.
        RunApplication(sFolder, ProcessWindowStyle.Normal)
    End Sub

    ''' <summary>
    ''' Opens the registry settings dialog and reloads font data only when the dialog reports
    ''' changes. If nothing changed, the lists are left as they are.
    ''' </summary>
    Private Sub mnuToolsRegistryEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRegistryEditor.Click
        Dim dlg As frmRegistry = New frmRegistry()
        Dim bChange As Boolean = False

        dlg.ShowDialog()
        ' pChangesMade is read once ShowDialog has returned and before the local reference is
        ' released.
        bChange = dlg.pChangesMade
        dlg = Nothing

        If bChange Then
            Select Case mnActiveFontList
                ' RefreshFonts re-reads the installed fonts when their tab is active.
                Case eFontListSelection.All, eFontListSelection.InstalledFonts
                    Me.RefreshFonts()
                ' With the Font Files tab active, the installed fonts are re-read after it.
                ' ReadMode must be set to Refresh before ReadFonts is called. With FontGroups or
                ' FontSearch active, nothing is refreshed at all.
                Case eFontListSelection.UninstalledFonts
                    Me.RefreshFonts()
                    ' Setting ReadMode to Refresh first makes the next ReadFonts call a refresh of
                    ' the installed list rather than whatever mode was last set.
                    Me.ctlInstalledFonts.ReadMode = FontReadMode.Refresh
                    Me.ctlInstalledFonts.ReadFonts()
            End Select
        End If
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuHelpContents.Click
        Application.DoEvents()
        ' ShowHelp with a Nothing parent opens the help file named on oGlobal.
        Help.ShowHelp(Nothing, oGlobal.appHelpFile)
    End Sub

    Private Sub mnuHelpHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpHomePage.Click
        Application.DoEvents()
        ' Every web-page item in the Help menu follows this pattern: a URL property on oGlobal is
        ' passed to LaunchURL.
        LaunchURL(oGlobal.UrlCompanyHomePage)
    End Sub

    Private Sub mnuHelpFAQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpFAQ.Click
        Application.DoEvents()
        LaunchURL(oGlobal.UrlProductFaqPage)
    End Sub

    Private Sub mnuHelpTwitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpTwitter.Click
        Application.DoEvents()
        LaunchURL(oGlobal.UrlCompanyTwitter)
    End Sub

    Private Sub mnuHelpObtainLicenseKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuHelpObtainLicenseKey.Click
        Application.DoEvents()
        ' The order-form URL comes from oGlobal, like the other Help links.
        LaunchURL(oGlobal.UrlRegsoftOrderForm)
    End Sub

    Private Sub mnuHelpOrderFormPayPal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuHelpOrderFormPayPal.Click
        Application.DoEvents()
        LaunchURL(oGlobal.UrlPayPalOrderForm)
    End Sub

    Private Sub mnuHelpNeedFonts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpNeedFonts.Click
        Application.DoEvents()
        LaunchURL(oGlobal.UrlFontsPage)
    End Sub

    Private Sub mnuHelpLicenseInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuHelpLicenseInfo.Click
        Application.DoEvents()
        LaunchURL(oGlobal.UrlProductInfoPage)
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim results As DialogResult
        Dim frmAbout As frmAbout = New frmAbout()
        Application.DoEvents()
        ' The About box is modal, and the DialogResult it returns is stored in results.
        results = frmAbout.ShowDialog
        ' Dispose is needed because a modal form stays alive after ShowDialog returns.
        frmAbout.Dispose()
        frmAbout = Nothing
    End Sub

    Private Sub mnuHelpEnterLicenseKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpEnterLicenseKey.Click
        Application.DoEvents()
        ' Shows the default My.Forms instance with this form as owner. Disposing it afterwards
        ' means the next access to My.Forms.frmEnterCode creates a fresh form.
        My.Forms.frmEnterCode.ShowDialog(Me)
        My.Forms.frmEnterCode.Dispose()
        ' The license cosmetics are refreshed after the dialog closes, so any key the user entered
        ' is reflected in the main form.
        Me.SetLicenseCosmetics()
    End Sub

    Private Sub mnuHelpCheckForUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpCheckForUpdate.Click
        Application.DoEvents()
        ' The main form is passed to CheckForUpdates as its owner window.
        CheckForUpdates(Me)
    End Sub

    Private Sub mnuHelpSpecialUpgradeOffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSpecialUpgradeOffer.Click
        Application.DoEvents()
        ' The special-edition upgrade link is another oGlobal URL opened through LaunchURL.
        LaunchURL(oGlobal.appSpecialEditionUpgradeURL)
    End Sub

    ''' <summary>
    ''' Shows a menu item's help text in the status bar while the pointer is over it. The item's
    ''' Name is the key passed to SetMenuHelpText. SaveState runs first, so mnuMouseLeave can put
    ''' back whatever the status bar showed before.
    ''' </summary>
    Private Sub mnuMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sItem As String = ""

        Try
            ' If the sender is not a ToolStripMenuItem the cast throws, the error is ignored, and
            ' an empty name is passed on.
            sItem = DirectCast(sender, ToolStripMenuItem).Name
        Catch ex As Exception
        End Try
        oStatus.SaveState()
        oStatus.SetMenuHelpText(sItem)
        ' Writes a trace line to the console for each hover entry.
        Console.Write("enter - " & sItem & vbNewLine)
    End Sub

    ''' <summary>
    ''' Undoes mnuMouseEnter by restoring the status-bar state saved when the pointer entered the
    ''' item.
    ''' </summary>
    Private Sub mnuMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sItem As String = ""

        Try
            sItem = DirectCast(sender, ToolStripMenuItem).Name
        Catch ex As Exception
        End Try
        ' RestoreState is called only when oStatus exists, so a leave event with no status object
        ' does nothing except write the trace line.
        If Not IsNothing(oStatus) Then
            oStatus.RestoreState()
        End If

        Console.Write("Leave - " & sItem & vbNewLine)
    End Sub

    ''' <summary>
    ''' <para>Iterate through each MenuItem in the mnuStrip MenuStrip container.<br/>
    ''' Iterate through each MenuItem in the DropDownItem collection for each MenuItem added to the MenuStrip.<br/>
    ''' Pass each DropDownItem to the private routine BindMenuEvents<br/></para>
    ''' </summary>
    Private Sub BindDropDownMenuEvents()
        ' Binding goes only two levels below the top-level menus: their drop-down items and one
        ' further submenu level. Items nested deeper get no hover help.
        For Each MenuItem As System.Windows.Forms.ToolStripMenuItem In mnuStrip.Items
            For Each DropDownItem As Object In MenuItem.DropDownItems
                ' The test needs the type name to contain ToolStripMenuItem at an index above 0.
                ' "System.Windows.Forms.ToolStripMenuItem" has it at index 21 and passes, while
                ' separators and other item types return -1 and are skipped.
                If DropDownItem.GetType.ToString.IndexOf("ToolStripMenuItem") > 0 Then
                    Me.BindMenuEvents(DropDownItem)
                    ' DropDownItem is typed as Object, so its DropDownItems collection is reached
                    ' through late binding.
                    For Each SubDropdownItem As Object In DropDownItem.DropDownItems
                        If SubDropdownItem.GetType.ToString.IndexOf("ToolStripMenuItem") > 0 Then
                            Me.BindMenuEvents(SubDropdownItem)
                        End If
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each call adds both hover handlers once. Calling it twice on the same item would attach them
    ''' twice, so save and restore would run twice per hover.
    ''' </summary>
    Private Sub BindMenuEvents(ByVal pDropDownItem As System.Windows.Forms.ToolStripMenuItem)
        AddHandler pDropDownItem.MouseEnter, AddressOf mnuMouseEnter
        AddHandler pDropDownItem.MouseLeave, AddressOf mnuMouseLeave
    End Sub

    Private Sub mnuTrayOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayOpen.Click
        ' Brings the main window back from the notification-area tray.
        Me.RestoreFromTray()
    End Sub

    Private Sub mnuTrayExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayExit.Click
        Application.DoEvents()
        ' Closing the form from the tray menu goes through the normal Close path, so the form's
        ' closing logic still runs.
        Me.Close()
    End Sub

    Private Sub tsbUninstallFonts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUninstallFonts.Click
        ' The toolbar uninstall button calls UninstallFonts directly, without the active-list
        ' check used by Edit > Delete.
        Me.UninstallFonts()
    End Sub

    Private Sub tsbInstallFonts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInstallFonts.Click
        Me.InstallFonts()
    End Sub

    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        ' The toolbar copy button goes through CopyMenuHandler instead of the copy-to-folder
        ' routing used further down.
        Me.CopyMenuHandler()
    End Sub

    Private Sub tsbProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbProperties.Click
        Me.ShowFontProperties()
    End Sub

    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        ' Unlike the menu refresh, this button calls RefreshFonts without DoEvents first.
        Me.RefreshFonts()
    End Sub

    Private Sub tsbControlPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbControlPanel.Click
        RunApplication("control.exe", ProcessWindowStyle.Normal)
    End Sub

    Private Sub tsbCharMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCharMap.Click
        Me.LaunchCharacterMap()
    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        Help.ShowHelp(Nothing, oGlobal.appHelpFile)
    End Sub

    Private Sub tsFullscreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFullscreen.Click
        Me.ToggleFullscreen()
    End Sub

    Private Sub tsbPrintNew_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintNew.ButtonClick
        ' The split button's main face and its drop-down print entry both call PrintFonts.
        Me.PrintFonts()
    End Sub

    Private Sub tsbPrintDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintDD.Click
        Me.PrintFonts()
    End Sub

    Private Sub tsbPrintAllFontsInFolderDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintAllFontsInFolderDD.Click
        ' Prints every font in the current folder rather than only the selection.
        Me.PrintAllFontsInFolder()
    End Sub

    Private Sub tsbPrinterSetupDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrinterSetupDD.Click
        Me.PrinterSetup()
    End Sub

    ''' <summary>
    ''' The toolbar copy and move handlers repeat the menu routing by eCopyMoveMode. When search
    ''' results are active they take no action.
    ''' </summary>
    Private Sub tsCopy_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCopy.ButtonClick
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.FontSearch
        End Select
    End Sub

    ''' <summary>
    ''' The drop-down copy entry does the same as the split button's main face above.
    ''' </summary>
    Private Sub tsCopyDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCopyDD.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.CopyToFolder)

            Case eFontListSelection.FontSearch
        End Select
    End Sub

    ''' <summary>
    ''' Moves the selection to a folder, for the installed, folder and group lists.
    ''' </summary>
    Private Sub tsMoveDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMoveDD.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.MoveToFolder)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.MoveToFolder)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.MoveToFolder)

            Case eFontListSelection.FontSearch
        End Select
    End Sub

    ''' <summary>
    ''' Copies the selection to a font group from the toolbar. When search results are active
    ''' nothing happens.
    ''' </summary>
    Private Sub tsCopyToGroup_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCopyToGroup.ButtonClick
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.FontSearch
        End Select
    End Sub

    ''' <summary>
    ''' The drop-down entry matches the split button above, routed through CopyToGroup.
    ''' </summary>
    Private Sub tsCopyToGroupDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCopyToGroupDD.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.CopyToGroup)

            Case eFontListSelection.FontSearch
        End Select
    End Sub

    ''' <summary>
    ''' Moves the selection to a font group from the toolbar drop-down.
    ''' </summary>
    Private Sub tsMoveToGroupDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMoveToGroupDD.Click
        Select Case mnActiveFontList
            Case eFontListSelection.InstalledFonts
                Me.ctlInstalledFonts.CopyFonts(eCopyMoveMode.MoveToGroup)

            Case eFontListSelection.UninstalledFonts
                Me.ctlFontFiles.CopyFonts(eCopyMoveMode.MoveToGroup)

            Case eFontListSelection.FontGroups
                Me.ctlFontGroups.CopyFonts(eCopyMoveMode.MoveToGroup)

            Case eFontListSelection.FontSearch
        End Select
    End Sub

#Region " Private methods "
    ''' <summary>
    ''' Starts Character Map set to the face name of the selected installed font. On Vista or later
    ''' the name is written to the Font value under the current user's Charmap registry key; on
    ''' older systems cIni.WriteFontName records it instead. Character Map is started in both cases.
    ''' </summary>
    Private Sub LaunchCharacterMap()
        Dim sMap As String
        Dim nRes As Integer

        Dim oRK As RegistryKey = Registry.CurrentUser
        Dim oRKey As RegistryKey
        Dim sRKey As String = "SOFTWARE\Microsoft\Charmap"

        ' The face name always comes from the installed-fonts control's selection, whichever list
        ' is active.
        sMap = ctlInstalledFonts.SelectedFont.sFaceName
        Debug.Print(sMap)

        If IsVistaOrBetter() Then
            Try
                ' OpenSubKey is called with write access. If the key is absent it returns Nothing,
                ' SetValue then throws, and the Catch below swallows the error, so no font name is
                ' stored but the program still starts.
                oRKey = oRK.OpenSubKey(sRKey, True)
                oRKey.SetValue("Font", sMap)
                oRKey.Close()
                ' The root HKEY_CURRENT_USER handle is closed as well as the subkey.
                oRK.Close()
            Catch ex As Exception

            End Try
        Else
            nRes = cIni.WriteFontName(sMap)
        End If

        ' Runs after either branch, including when the registry write failed.
        RunApplication("charmap.exe", ProcessWindowStyle.Normal)

    End Sub

#End Region

End Class
End Namespace
