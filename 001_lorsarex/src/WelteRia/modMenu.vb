' Holds UI helpers for the font application: a placeholder message box, routines that assign
' toolbar, menu, tab and dialog images, and a check that turns printing commands on or off
' depending on whether any printer is installed. Each icon routine reads the UserInterfaceIcons
' setting through oGlobal.Settings and treats the value 2 as selecting the first image set, while
' every other value selects the alternate set, mostly the resources whose names end or begin with
' "xp". The routines share no module state; they only set properties on the form passed in, so
' they can be called again at any time to re-apply the current setting. SetMainUiTabIcons is the
' only one that creates objects, replacing the tab image lists and disposing of the old ones.
' CheckForPrinters reads both the system printer list and the shared oGlobal.PrinterSettings
' object to build its tooltip.
Imports System.Drawing.Printing

Namespace WelteRia
Module modMenu

    ''' <summary>
    ''' Appends two line breaks and a fixed notice to pMsg and shows the result in a modal
    ''' information box with pTitleBar as the caption, so the caller is blocked until the user
    ''' closes it.
    ''' </summary>
    Public Sub UnderConstruction(ByVal pMsg As String, ByVal pTitleBar As String)
        Dim sText As String
        ' For example, pMsg "Export fonts" produces "Export fonts", a blank line, then the notice
        ' on its own line.
        sText = pMsg & vbCrLf & vbCrLf & "This feature is under construction"
        MsgBox(sText, MsgBoxStyle.Information, pTitleBar)
    End Sub

    ''' <summary>
    ''' Gives the print dialog's header panel and print button the same 48-pixel printer image,
    ''' chosen from whichever set the icon setting selects.
    ''' </summary>
    Public Sub SetPrintDialogIcons(ByVal pForm As frmPrint)
        Dim vistaIcons As Boolean

        ' Only an exact value of 2 selects the first set; 0, 1, a missing value or any other
        ' number falls to the Else branch. Every icon routine in this module repeats this
        ' comparison, so changing what the setting means requires editing each of them.
        vistaIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2
        If vistaIcons = True Then
            pForm.pnlTop.Image = My.Resources.printer48
            pForm.cmdPrint.Image = My.Resources.printer48
        Else
            pForm.pnlTop.Image = My.Resources.printer48xp
            pForm.cmdPrint.Image = My.Resources.printer48xp
        End If
    End Sub
    ''' <summary>
    ''' Sets the uninstall dialog's window icon, header image and the four option pictures, then
    ''' removes borders from those pictures and from picTargetIcon.
    ''' </summary>
    Public Sub SetFontUnInstallDialogIcons(ByVal pForm As frmUninstallFonts)
        Dim vistaIcons As Boolean

        vistaIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2
        If vistaIcons = True Then
            ' The window icon is the same resource in both branches, so only the header and option
            ' pictures vary with the setting.
            pForm.Icon = My.Resources.ico_fonts_vista
            pForm.pnlTop.Image = My.Resources.trash48
            pForm.picDelete.Image = My.Resources.trash32
            ' The copy and move options share one image in each set, so the two pictures look the
            ' same.
            pForm.picCopy.Image = My.Resources.foldercopy32
            pForm.picMove.Image = My.Resources.foldercopy32
            pForm.picLeave.Image = My.Resources.folder32
        Else
            pForm.Icon = My.Resources.ico_fonts_vista
            pForm.pnlTop.Image = My.Resources.xptrash48
            pForm.picDelete.Image = My.Resources.xptrash32
            pForm.picCopy.Image = My.Resources.xpfoldercopy32
            pForm.picMove.Image = My.Resources.xpfoldercopy32
            pForm.picLeave.Image = My.Resources.xpfolder32
        End If
        ' Border changes are made after the branch so they apply whichever image set was chosen;
        ' picTargetIcon gets no image here, only the border change.
        pForm.picLeave.BorderStyle = BorderStyle.None
        pForm.picDelete.BorderStyle = BorderStyle.None
        pForm.picMove.BorderStyle = BorderStyle.None
        pForm.picCopy.BorderStyle = BorderStyle.None
        pForm.picTargetIcon.BorderStyle = BorderStyle.None
    End Sub
    ''' <summary>
    ''' Sets the install dialog's window icon, header image and three option pictures from the
    ''' selected set, then removes borders from those pictures and from picTargetIcon.
    ''' </summary>
    Public Sub SetFontInstallDialogIcons(ByVal pForm As frmInstallFonts)
        Dim vistaIcons As Boolean

        vistaIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2
        If vistaIcons = True Then
            ' As in the uninstall dialog, the window icon does not depend on the setting.
            pForm.Icon = My.Resources.ico_fonts_vista
            pForm.pnlTop.Image = My.Resources.fontsfolder48
            pForm.picFontsFolder.Image = My.Resources.fontsfolder32
            pForm.picFolder.Image = My.Resources.foldercopy32
            pForm.picLeave.Image = My.Resources.folder32
        Else
            pForm.Icon = My.Resources.ico_fonts_vista
            pForm.pnlTop.Image = My.Resources.xpfontsfolder48
            pForm.picFontsFolder.Image = My.Resources.xpfontsfolder32
            pForm.picFolder.Image = My.Resources.xpfoldercopy32
            pForm.picLeave.Image = My.Resources.xpfolder32
        End If
        ' Applied outside the branch so both image sets end up with borderless pictures.
        pForm.picLeave.BorderStyle = BorderStyle.None
        pForm.picFontsFolder.BorderStyle = BorderStyle.None
        pForm.picFolder.BorderStyle = BorderStyle.None
        pForm.picTargetIcon.BorderStyle = BorderStyle.None
    End Sub
    ''' <summary>
    ''' Builds two new ImageLists on every call, one for the font-source tabs and one for the
    ''' preview tabs, attaches them and points each tab at an image by index. Calling it again after
    ''' the setting changes swaps the images without leaking the previous lists.
    ''' </summary>
    Public Sub SetMainUiTabIcons(ByVal pForm As frmMain)
        Dim ilist As New ImageList ' for os fonts tabs
        Dim ilSub As New ImageList ' for main tabs
        Dim vistaIcons As Boolean

        ' This starting value is overwritten by the next assignment and has no effect on the
        ' result.
        vistaIcons = False

        vistaIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2

        ' The old lists are detached before they are disposed so the tab controls never hold a
        ' disposed list. The extra identity check stops the same instance from being disposed
        ' twice if both tab controls shared one list.
        Dim oldFonts As ImageList = pForm.tabFonts.ImageList
        Dim oldMain As ImageList = pForm.tabMain.ImageList
        pForm.tabFonts.ImageList = Nothing
        pForm.tabMain.ImageList = Nothing
        If oldFonts IsNot Nothing Then oldFonts.Dispose()
        If oldMain IsNot Nothing AndAlso oldMain IsNot oldFonts Then oldMain.Dispose()

        ' Os Fonts Tabs
        ilist.TransparentColor = Color.Transparent
        ' A 32-bit depth keeps the images' alpha channel; lower depths would lose smooth edges
        ' against the tab background.
        ilist.ColorDepth = ColorDepth.Depth32Bit
        If vistaIcons = True Then
            ' The order of the Add calls fixes the indices: "installed" is 0, "uninstalled" is 1
            ' and "fontgroup" is 2. The ImageIndex assignments below depend on this order, so
            ' inserting or reordering images shifts every tab's icon.
            ilist.Images.Add("installed", My.Resources.fontsfolder16)
            ilist.Images.Add("uninstalled", My.Resources.folder16)
        Else
            ilist.Images.Add("installed", My.Resources.fontsfolder16xp)
            ilist.Images.Add("uninstalled", My.Resources.folder16xp)
        End If
        ' The font group image is added outside the branch, so it is the same in both sets and
        ' always lands at index 2.
        ilist.Images.Add("fontgroup", My.Resources.folder_brown16)
        pForm.tabFonts.ImageList = ilist
        ' Index 0 maps tabInstalled to "installed", 1 maps tabFontFiles to "uninstalled" and 2
        ' maps tabFontGroups to "fontgroup".
        pForm.tabInstalled.ImageIndex = 0
        pForm.tabFontFiles.ImageIndex = 1
        pForm.tabFontGroups.ImageIndex = 2

        ' Lvl2 icons
        ilSub.TransparentColor = Color.Transparent
        ilSub.ColorDepth = ColorDepth.Depth32Bit
        ' These six preview-tab images are the same in both sets and take indices 0 to 5 in the
        ' order added, matching tabSingleChar through tabInfo below.
        ilSub.Images.Add("singlechar", My.Resources.tab_singlechar16)
        ilSub.Images.Add("chargrid", My.Resources.tab_chargrid16)
        ilSub.Images.Add("text", My.Resources.tab_text16)
        ilSub.Images.Add("keyboard", My.Resources.tab_keyboard16)
        ilSub.Images.Add("compare", My.Resources.tab_comparefonts16)
        ilSub.Images.Add("info", My.Resources.blackalert16)
        pForm.tabMain.ImageList = ilSub
        pForm.tabSingleChar.ImageIndex = 0
        pForm.tabMultiChar.ImageIndex = 1
        pForm.tabText.ImageIndex = 2
        pForm.tabKeyboard.ImageIndex = 3
        pForm.tabCompare.ImageIndex = 4
        pForm.tabInfo.ImageIndex = 5

        ' Refresh followed by DoEvents makes the new icons paint straight away. DoEvents also
        ' processes any other pending messages, so other event handlers can run before this method
        ' returns.
        pForm.tabMain.Refresh()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Assigns images to the context menus of the controls hosted on frmMain and to the main menu.
    ''' Items whose resource has no alternate version get the same image in both branches, so only
    ''' part of each menu changes with the setting.
    ''' </summary>
    Public Sub SetMenuIcons(ByVal pForm As frmMain)
        Dim vistaIcons As Boolean

        vistaIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2
        ' Font Preview Right Clicks
        pForm.CtlTabSingleChar.mnuContextCopy.Image = My.Resources.copy16
        pForm.ctlTabMultiChar.mnuContextCopy.Image = My.Resources.copy16

        ' ctlInstalledFonts control menu
        If vistaIcons = True Then
            pForm.ctlInstalledFonts.mnuRefresh.Image = My.Resources.refresh16
            pForm.ctlInstalledFonts.mnuPrint.Image = My.Resources.printer16
            pForm.ctlInstalledFonts.mnuUninstall.Image = My.Resources.trash16
            pForm.ctlInstalledFonts.mnuProperties.Image = My.Resources.properties16
            pForm.ctlInstalledFonts.mnuSelectFormatTrueType.Image = My.Resources.truetype16
            pForm.ctlInstalledFonts.mnuSelectFormatOpenType.Image = My.Resources.opentype16
            pForm.ctlInstalledFonts.mnuSelectFormatType1.Image = My.Resources.typeone16
            pForm.ctlInstalledFonts.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.ctlInstalledFonts.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.ctlInstalledFonts.mnuCopy.Image = My.Resources.filecopy16
            pForm.ctlInstalledFonts.mnuMove.Image = My.Resources.filemove16
            pForm.ctlInstalledFonts.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.ctlInstalledFonts.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.ctlInstalledFonts.mnuShowInWindowsExplorer.Image = My.Resources.fontsfolder16
        Else
            pForm.ctlInstalledFonts.mnuRefresh.Image = My.Resources.refresh16xp
            pForm.ctlInstalledFonts.mnuPrint.Image = My.Resources.printer16xp
            pForm.ctlInstalledFonts.mnuUninstall.Image = My.Resources.trash16xp
            ' Properties, bold, italic, copy, move and font-group items use identical resources in
            ' both branches; only refresh, print, uninstall, the format items and the explorer
            ' item differ.
            pForm.ctlInstalledFonts.mnuProperties.Image = My.Resources.properties16
            pForm.ctlInstalledFonts.mnuSelectFormatTrueType.Image = My.Resources.truetype16xp
            pForm.ctlInstalledFonts.mnuSelectFormatOpenType.Image = My.Resources.opentype16xp
            pForm.ctlInstalledFonts.mnuSelectFormatType1.Image = My.Resources.typeone16xp
            pForm.ctlInstalledFonts.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.ctlInstalledFonts.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.ctlInstalledFonts.mnuCopy.Image = My.Resources.filecopy16
            pForm.ctlInstalledFonts.mnuMove.Image = My.Resources.filemove16
            pForm.ctlInstalledFonts.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.ctlInstalledFonts.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.ctlInstalledFonts.mnuShowInWindowsExplorer.Image = My.Resources.fontsfolder16xp
        End If

        ' Folder Menus
        If vistaIcons = True Then
            pForm.ctlFontGroups.mnuFolderRefresh.Image = My.Resources.refresh16
            pForm.ctlFontGroups.mnuFolderNewFolder.Image = My.Resources.folder16
            pForm.ctlFontGroups.mnuFolderDeleteFolder.Image = My.Resources.redcross16
            pForm.ctlFontGroups.mnuFolderProperties.Image = My.Resources.properties16
            pForm.ctlFontGroups.mnuFolderRename.Image = My.Resources.rename16
            ' The explore item switches between the two search-folder images, while delete,
            ' properties and rename keep the same image in both sets.
            pForm.ctlFontGroups.mnuFolderContextExplore.Image = My.Resources.searchfolder16
        Else
            pForm.ctlFontGroups.mnuFolderRefresh.Image = My.Resources.refresh16xp
            pForm.ctlFontGroups.mnuFolderNewFolder.Image = My.Resources.folder16xp
            pForm.ctlFontGroups.mnuFolderDeleteFolder.Image = My.Resources.redcross16
            pForm.ctlFontGroups.mnuFolderProperties.Image = My.Resources.properties16
            pForm.ctlFontGroups.mnuFolderRename.Image = My.Resources.rename16
            pForm.ctlFontGroups.mnuFolderContextExplore.Image = My.Resources.xpsearchfolder16
        End If
        If vistaIcons = True Then
            pForm.ctlFontFiles.mnuFolderRefresh.Image = My.Resources.refresh16
            pForm.ctlFontFiles.mnuFolderNewFolder.Image = My.Resources.folder16
            pForm.ctlFontFiles.mnuFolderDeleteFolder.Image = My.Resources.redcross16
            pForm.ctlFontFiles.mnuFolderProperties.Image = My.Resources.properties16
            pForm.ctlFontFiles.mnuFolderRename.Image = My.Resources.rename16
            pForm.ctlFontFiles.mnuFolderContextExplore.Image = My.Resources.searchfolder16
        Else
            pForm.ctlFontFiles.mnuFolderRefresh.Image = My.Resources.refresh16xp
            pForm.ctlFontFiles.mnuFolderNewFolder.Image = My.Resources.folder16xp
            pForm.ctlFontFiles.mnuFolderDeleteFolder.Image = My.Resources.redcross16
            pForm.ctlFontFiles.mnuFolderProperties.Image = My.Resources.properties16
            pForm.ctlFontFiles.mnuFolderRename.Image = My.Resources.rename16
            pForm.ctlFontFiles.mnuFolderContextExplore.Image = My.Resources.xpsearchfolder16
        End If

        ' Font Files / Groups menus
        If vistaIcons = True Then
            pForm.ctlFontFiles.mnuRefresh.Image = My.Resources.refresh16
            pForm.ctlFontFiles.mnuPrint.Image = My.Resources.printer16
            pForm.ctlFontFiles.mnuUninstall.Image = My.Resources.trash16
            pForm.ctlFontFiles.mnuInstall.Image = My.Resources.fontsfolder16
            pForm.ctlFontFiles.mnuDelete.Image = My.Resources.redcross16
            pForm.ctlFontFiles.mnuProperties.Image = My.Resources.properties16
            pForm.ctlFontFiles.mnuRename.Image = My.Resources.rename16
            pForm.ctlFontFiles.mnuSelectFormatTrueType.Image = My.Resources.truetype16
            pForm.ctlFontFiles.mnuSelectFormatOpenType.Image = My.Resources.opentype16
            pForm.ctlFontFiles.mnuSelectFormatType1.Image = My.Resources.typeone16
            pForm.ctlFontFiles.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.ctlFontFiles.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.ctlFontFiles.mnuCopy.Image = My.Resources.filecopy16
            pForm.ctlFontFiles.mnuMove.Image = My.Resources.filemove16
            pForm.ctlFontFiles.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.ctlFontFiles.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
            ' Here the explorer item uses the search-folder image, whereas the installed-fonts
            ' menu uses the fonts-folder image for its equivalent item.
            pForm.ctlFontFiles.mnuShowInWindowsExplorer.Image = My.Resources.searchfolder16
        Else
            pForm.ctlFontFiles.mnuRefresh.Image = My.Resources.refresh16xp
            pForm.ctlFontFiles.mnuPrint.Image = My.Resources.printer16xp
            pForm.ctlFontFiles.mnuUninstall.Image = My.Resources.trash16xp
            pForm.ctlFontFiles.mnuInstall.Image = My.Resources.fontsfolder16xp
            pForm.ctlFontFiles.mnuDelete.Image = My.Resources.redcross16
            pForm.ctlFontFiles.mnuProperties.Image = My.Resources.properties16
            pForm.ctlFontFiles.mnuRename.Image = My.Resources.rename16
            pForm.ctlFontFiles.mnuSelectFormatTrueType.Image = My.Resources.truetype16xp
            pForm.ctlFontFiles.mnuSelectFormatOpenType.Image = My.Resources.opentype16xp
            pForm.ctlFontFiles.mnuSelectFormatType1.Image = My.Resources.typeone16xp
            pForm.ctlFontFiles.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.ctlFontFiles.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.ctlFontFiles.mnuCopy.Image = My.Resources.filecopy16
            pForm.ctlFontFiles.mnuMove.Image = My.Resources.filemove16
            pForm.ctlFontFiles.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.ctlFontFiles.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.ctlFontFiles.mnuShowInWindowsExplorer.Image = My.Resources.xpsearchfolder16
        End If
        If vistaIcons = True Then
            pForm.ctlFontGroups.mnuRefresh.Image = My.Resources.refresh16
            pForm.ctlFontGroups.mnuPrint.Image = My.Resources.printer16
            pForm.ctlFontGroups.mnuUninstall.Image = My.Resources.trash16
            pForm.ctlFontGroups.mnuInstall.Image = My.Resources.fontsfolder16
            pForm.ctlFontGroups.mnuDelete.Image = My.Resources.redcross16
            pForm.ctlFontGroups.mnuProperties.Image = My.Resources.properties16
            pForm.ctlFontGroups.mnuRename.Image = My.Resources.rename16
            pForm.ctlFontGroups.mnuSelectFormatTrueType.Image = My.Resources.truetype16
            pForm.ctlFontGroups.mnuSelectFormatOpenType.Image = My.Resources.opentype16
            pForm.ctlFontGroups.mnuSelectFormatType1.Image = My.Resources.typeone16
            pForm.ctlFontGroups.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.ctlFontGroups.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.ctlFontGroups.mnuCopy.Image = My.Resources.filecopy16
            pForm.ctlFontGroups.mnuMove.Image = My.Resources.filemove16
            pForm.ctlFontGroups.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.ctlFontGroups.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.ctlFontGroups.mnuShowInWindowsExplorer.Image = My.Resources.searchfolder16
        Else
            pForm.ctlFontGroups.mnuRefresh.Image = My.Resources.refresh16xp
            pForm.ctlFontGroups.mnuPrint.Image = My.Resources.printer16xp
            pForm.ctlFontGroups.mnuUninstall.Image = My.Resources.trash16xp
            pForm.ctlFontGroups.mnuInstall.Image = My.Resources.fontsfolder16xp
            pForm.ctlFontGroups.mnuDelete.Image = My.Resources.redcross16
            pForm.ctlFontGroups.mnuProperties.Image = My.Resources.properties16
            pForm.ctlFontGroups.mnuRename.Image = My.Resources.rename16
            pForm.ctlFontGroups.mnuSelectFormatTrueType.Image = My.Resources.truetype16xp
            pForm.ctlFontGroups.mnuSelectFormatOpenType.Image = My.Resources.opentype16xp
            pForm.ctlFontGroups.mnuSelectFormatType1.Image = My.Resources.typeone16xp
            pForm.ctlFontGroups.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.ctlFontGroups.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.ctlFontGroups.mnuCopy.Image = My.Resources.filecopy16
            pForm.ctlFontGroups.mnuMove.Image = My.Resources.filemove16
            pForm.ctlFontGroups.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.ctlFontGroups.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.ctlFontGroups.mnuShowInWindowsExplorer.Image = My.Resources.xpsearchfolder16
        End If

        ' Mainform Menu
        If vistaIcons = True Then
            pForm.mnuFileInstallFonts.Image = My.Resources.fontsfolder16
            pForm.mnuFileUninstallFonts.Image = My.Resources.trash16
            pForm.mnuFilePrint.Image = My.Resources.printer16
            pForm.mnuFileExit.Image = My.Resources.redalert16
            pForm.mnuFileProperties.Image = My.Resources.properties16
            pForm.mnuFilePrintAllFontsInFolder.Image = My.Resources.printerfolder16
            pForm.mnuEditCopy.Image = My.Resources.copy16
            pForm.mnuEditDelete.Image = My.Resources.redcross16
            pForm.mnuEditCopyToFolder.Image = My.Resources.filecopy16
            pForm.mnuEditMoveToFolder.Image = My.Resources.filemove16
            pForm.mnuEditCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.mnuEditMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.mnuSelectFileFormatTrueType.Image = My.Resources.truetype16
            pForm.mnuSelectFileFormatOpenType.Image = My.Resources.opentype16
            pForm.mnuSelectFileFormatType1.Image = My.Resources.typeone16
            pForm.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.mnuToolsRefreshFontList.Image = My.Resources.refresh16
            pForm.mnuToolsFontsFolder.Image = My.Resources.fontsfolder16
            pForm.mnuToolsControlPanel.Image = My.Resources.controlpanel16
            pForm.mnuToolsCharacterMap.Image = My.Resources.charmap16
            pForm.mnuHelpContents.Image = My.Resources.help16
            pForm.mnuHelpCheckForUpdate.Image = My.Resources.newversioncheck16
        Else
            pForm.mnuFileInstallFonts.Image = My.Resources.fontsfolder16xp
            pForm.mnuFileUninstallFonts.Image = My.Resources.trash16xp
            pForm.mnuFilePrint.Image = My.Resources.printer16xp
            pForm.mnuFileExit.Image = My.Resources.redalert16xp
            ' Properties, the edit items and the style items keep their standard images in this
            ' branch because no alternate resource is used for them.
            pForm.mnuFileProperties.Image = My.Resources.properties16
            pForm.mnuFilePrintAllFontsInFolder.Image = My.Resources.printerfolder16xp
            pForm.mnuEditCopy.Image = My.Resources.copy16
            pForm.mnuEditDelete.Image = My.Resources.redcross16
            pForm.mnuEditCopyToFolder.Image = My.Resources.filecopy16
            pForm.mnuEditMoveToFolder.Image = My.Resources.filemove16
            pForm.mnuEditCopyToFontGroup.Image = My.Resources.fontgroupcopy16
            pForm.mnuEditMoveToFontGroup.Image = My.Resources.fontgroupmove16
            pForm.mnuSelectFileFormatTrueType.Image = My.Resources.truetype16xp
            pForm.mnuSelectFileFormatOpenType.Image = My.Resources.opentype16xp
            pForm.mnuSelectFileFormatType1.Image = My.Resources.typeone16xp
            pForm.mnuSelectStyleBold.Image = My.Resources.fontbold16
            pForm.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
            pForm.mnuToolsRefreshFontList.Image = My.Resources.refresh16xp
            pForm.mnuToolsFontsFolder.Image = My.Resources.fontsfolder16xp
            pForm.mnuToolsControlPanel.Image = My.Resources.controlpanel16xp
            pForm.mnuToolsCharacterMap.Image = My.Resources.charmap16xp
            pForm.mnuHelpContents.Image = My.Resources.help16
            pForm.mnuHelpCheckForUpdate.Image = My.Resources.newversioncheck16
        End If
    End Sub
    ''' <summary>
    ''' Applies the selected image set to the main form's toolbar buttons and their drop-down items;
    ''' the print and copy buttons share images with their drop-down entries so the two stay
    ''' visually matched.
    ''' </summary>
    Public Sub SetToolBarIcons(ByVal pForm As frmMain)
        Dim vistaIcons As Boolean

        vistaIcons = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2
        ' Top Toolbar
        If vistaIcons = True Then
            pForm.tsbPrintNew.Image = My.Resources.printer16
            pForm.tsbPrintDD.Image = My.Resources.printer16
            pForm.tsbPrintAllFontsInFolderDD.Image = My.Resources.printerfolder16
            pForm.tsbInstallFonts.Image = My.Resources.fontsfolder16
            pForm.tsbUninstallFonts.Image = My.Resources.trash16
            pForm.tsbProperties.Image = My.Resources.properties16
            pForm.tsbCopy.Image = My.Resources.copy16
            pForm.tsbRefresh.Image = My.Resources.refresh16
            pForm.tsbControlPanel.Image = My.Resources.controlpanel16
            pForm.tsbCharMap.Image = My.Resources.charmap16
            pForm.tsbHelp.Image = My.Resources.help16
            pForm.tsCopy.Image = My.Resources.filecopy16
            pForm.tsCopyDD.Image = My.Resources.filecopy16
            pForm.tsMoveDD.Image = My.Resources.filemove16
            pForm.tsCopyToGroup.Image = My.Resources.fontgroupcopy16
            pForm.tsCopyToGroupDD.Image = My.Resources.fontgroupcopy16
            pForm.tsMoveToGroupDD.Image = My.Resources.fontgroupmove16
        Else
            pForm.tsbPrintNew.Image = My.Resources.printer16xp
            pForm.tsbPrintDD.Image = My.Resources.printer16xp
            pForm.tsbPrintAllFontsInFolderDD.Image = My.Resources.printerfolder16xp
            pForm.tsbInstallFonts.Image = My.Resources.fontsfolder16xp
            pForm.tsbUninstallFonts.Image = My.Resources.trash16xp
            ' Properties, copy, help and the file and group copy/move buttons use the same images
            ' as in the first branch.
            pForm.tsbProperties.Image = My.Resources.properties16
            pForm.tsbCopy.Image = My.Resources.copy16
            pForm.tsbRefresh.Image = My.Resources.refresh16xp
            pForm.tsbControlPanel.Image = My.Resources.controlpanel16xp
            pForm.tsbCharMap.Image = My.Resources.charmap16xp
            pForm.tsbHelp.Image = My.Resources.help16
            pForm.tsCopy.Image = My.Resources.filecopy16
            pForm.tsCopyDD.Image = My.Resources.filecopy16
            pForm.tsMoveDD.Image = My.Resources.filemove16
            pForm.tsCopyToGroup.Image = My.Resources.fontgroupcopy16
            pForm.tsCopyToGroupDD.Image = My.Resources.fontgroupcopy16
            pForm.tsMoveToGroupDD.Image = My.Resources.fontgroupmove16
        End If

    End Sub

    ''' <summary>
    ''' Counts the installed printers and enables or disables every print-related menu item and
    ''' toolbar button together, then sets the print button's tooltip to explain the state.
    ''' </summary>
    Public Sub CheckForPrinters(ByVal pForm As frmMain)
        Dim iCount As Integer
        Dim sTxt As String

        ' Display message if no printers setup
        iCount = 0
        ' If querying the printer list throws, the catch treats it as zero printers, so the print
        ' commands are disabled rather than an error reaching the caller.
        Try
            iCount = PrinterSettings.InstalledPrinters.Count
        Catch Ex As Exception
            iCount = 0
        End Try

        sTxt = ""
        ' Both branches set all seven items explicitly, so calling this again after printers are
        ' added or removed brings the UI back into line with the current count.
        If iCount = 0 Then
            pForm.mnuFilePrint.Enabled = False
            pForm.mnuFilePrinterSetup.Enabled = False
            pForm.mnuFilePrintAllFontsInFolder.Enabled = False
            pForm.tsbPrintNew.Enabled = False
            pForm.tsbPrintAllFontsInFolderDD.Enabled = False
            pForm.tsbPrintDD.Enabled = False
            pForm.tsbPrinterSetupDD.Enabled = False
            ' Only tsbPrintNew gets a tooltip in either branch; the other disabled items keep
            ' whatever tooltip they already had.
            pForm.tsbPrintNew.ToolTipText = "No printers installed"
        Else
            pForm.mnuFilePrint.Enabled = True
            pForm.mnuFilePrinterSetup.Enabled = True
            pForm.mnuFilePrintAllFontsInFolder.Enabled = True
            pForm.tsbPrintNew.Enabled = True
            pForm.tsbPrintAllFontsInFolderDD.Enabled = True
            pForm.tsbPrintDD.Enabled = True
            pForm.tsbPrinterSetupDD.Enabled = True

            sTxt = "Print selected fonts" & vbCrLf
            ' The tooltip is two lines, the fixed caption and then the printer name in
            ' parentheses, for example "Print selected fonts" over "(MyPrinter)". The name comes
            ' from the shared oGlobal.PrinterSettings object, not from the printer list counted
            ' above.
            sTxt = sTxt & "(" & oGlobal.PrinterSettings.PrinterName & ")"
            pForm.tsbPrintNew.ToolTipText = sTxt
        End If

    End Sub

End Module
End Namespace
