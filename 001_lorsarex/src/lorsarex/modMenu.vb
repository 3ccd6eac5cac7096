' Applies the look of the main window and its dialogs: pane caption colours, toolstrip and menu
' renderers, icons on menus, toolbars, tabs and dialog headers, and the enabled state of the print
' commands. Style choices come from three lookups, GetMenuStyle, GetToolstripStyle and
' GetIconStyle. Each lookup reads a stored setting through oGlobal.Settings and, when that setting
' is Undefined, picks a value from the detected Windows version. The setter routines reach
' directly into named child controls of frmMain, frmPrint, frmInstallFonts and frmUninstallFonts,
' so those forms must be fully built before any setter runs.
Imports lorsarex.cIcons
Namespace lorsarex
Module modMenu

    ''' <summary>
    ''' Forwards to each of the six panes' own SetAccentColors method. It dereferences every pane
    ''' without a null check, so it must only be called once the form's child controls exist.
    ''' </summary>
    Public Sub SetAccentBarColors(pForm As frmMain)

        ' set all accent colors for navigation groups
        pForm.ctlInstalledFonts.SetAccentColors()
        pForm.ctlFontFiles.SetAccentColors()
        pForm.ctlFontGroups.SetAccentColors()
        pForm.ctlFontSearch.SetAccentColors()
        pForm.ctlTabCompareFonts.SetAccentColors()
        pForm.ctlTabCompareSelected.SetAccentColors()

    End Sub

    ''' <summary>
    ''' Adds two blank lines and a fixed notice after the caller's text, then shows an information
    ''' box. For example, pMsg "Export" and title "Fonts" give a box titled "Fonts" that reads
    ''' "Export", an empty line, then "This feature is under construction".
    ''' </summary>
    Public Sub UnderConstruction(pMsg As String, pTitleBar As String)
        Dim sMsg As String
        sMsg = pMsg & vbCrLf & vbCrLf & "This feature is under construction"
        Call MsgBox(sMsg, MsgBoxStyle.Information, pTitleBar)
    End Sub
    ''' <summary>
    ''' Reads three ARGB integers from settings, with the current system caption colours given as
    ''' defaults, and applies them only to the caption's inactive gradient and text.
    ''' </summary>
    Public Sub SetAccentColors(ByVal pCaptionBar As PaneCaption)
        ' -------------------------------------------------------------
        ' called to set accent
        ' colors on the pane caption
        ' -------------------------------------------------------------
        Dim sIn1 As Color
        Dim sIn2 As Color
        Dim sText As Color
        Dim cIn1 As Color
        Dim cIn2 As Color
        Dim cText As Color

        ' Both gradient ends default to the same ActiveCaption colour, so with no saved values the
        ' gradient is a single flat colour. A visible blend appears only when PaneCaptionColor2 is
        ' stored with a value different from PaneCaptionColor1.
        sIn1 = SystemColors.ActiveCaption
        sIn2 = SystemColors.ActiveCaption
        sText = SystemColors.ActiveCaptionText
        ' Settings hold colours as ToArgb integers, so FromArgb restores the exact colour
        ' including alpha; for example, opaque red is stored as -65536 and reads back as opaque
        ' red.
        cIn1 = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.PaneCaptionColor1, sIn1.ToArgb))
        cIn2 = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.PaneCaptionColor2, sIn2.ToArgb))
        cText = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.PaneCaptionColorText, sText.ToArgb))

        With pCaptionBar

            .InactiveGradientHighColor = cIn1
            .InactiveGradientLowColor = cIn2
            .InactiveTextColor = cText

        End With

    End Sub

    ''' <summary>
    ''' Sets the renderer for the main toolbar, the main menu and seven context menus. It uses two
    ''' independent try blocks so that a failure while reading the menu style cannot stop the
    ''' toolbar style from being applied, and the reverse.
    ''' </summary>
    Public Sub SetMenuToolbarStyle(pForm As lorsarex.frmMain)

        Dim lMenuStyle As lorsarex.eToolstripStyle = eToolstripStyle.Undefined
        Dim lToolStyle As lorsarex.eToolstripStyle = eToolstripStyle.Undefined

        ' setup toolstrip style - Win8, etc..

        Try

            ' cache the menu style used on this platform
            lMenuStyle = lorsarex.GetMenuStyle()
            ' Office2003 and Professional are applied by casting the eToolstripStyle value
            ' straight to ToolStripRenderMode, so those members must keep the same numeric values
            ' as the framework enum. A stored value outside the three cases leaves every renderer
            ' as it was.
            Select Case lMenuStyle

                Case eToolstripStyle.Office2003, eToolstripStyle.Professional

                    pForm.ToolStrip1.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.mnuStrip.RenderMode = CType(lMenuStyle, ToolStripRenderMode)

                    ' context menus
                    pForm.ctlInstalledFonts.mnuContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.ctlFontFiles.mnuContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.ctlFontFiles.mnuFolderContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.ctlFontGroups.mnuContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.ctlFontGroups.mnuFolderContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.ctlTabSingleChar.mnuContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)
                    pForm.ctlTabMultiChar.mnuContext.RenderMode = CType(lMenuStyle, ToolStripRenderMode)

                ' Assigning a Renderer object switches each strip to custom rendering. All of
                ' these strips share the single flat renderer instance held by oGlobal, so
                ' changing that instance affects all of them at once.
                Case eToolstripStyle.Flat

                    ' flat styles
                    pForm.ToolStrip1.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.mnuStrip.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlInstalledFonts.mnuContext.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlFontFiles.mnuContext.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlFontFiles.mnuFolderContext.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlFontGroups.mnuContext.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlFontGroups.mnuFolderContext.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlTabSingleChar.mnuContext.Renderer = oGlobal.ToolStrip_RendererFlat
                    pForm.ctlTabMultiChar.mnuContext.Renderer = oGlobal.ToolStrip_RendererFlat

            End Select

        Catch ex As Exception

            ' set fall back values for this platform
            pForm.mnuStrip.RenderMode = ToolStripRenderMode.Professional
            ' ToolStrip1 is left out of this fallback because the second block below assigns it.
            ' An exception part-way through the Select can leave some strips already styled before
            ' the remaining ones are forced to Professional.
            pForm.ctlInstalledFonts.mnuContext.RenderMode = ToolStripRenderMode.Professional
            pForm.ctlFontFiles.mnuContext.RenderMode = ToolStripRenderMode.Professional
            pForm.ctlFontFiles.mnuFolderContext.RenderMode = ToolStripRenderMode.Professional
            pForm.ctlFontGroups.mnuContext.RenderMode = ToolStripRenderMode.Professional
            pForm.ctlFontGroups.mnuFolderContext.RenderMode = ToolStripRenderMode.Professional
            pForm.ctlTabSingleChar.mnuContext.RenderMode = ToolStripRenderMode.Professional
            pForm.ctlTabMultiChar.mnuContext.RenderMode = ToolStripRenderMode.Professional

        End Try

        ' This block runs after the one above and also sets ToolStrip1. Whatever it assigns is
        ' what ToolStrip1 finally shows, so ToolStrip1 follows the toolbar style setting while
        ' mnuStrip and the context menus follow the menu style setting.
        Try

            ' cache the toolstrip style used on this platform
            lToolStyle = lorsarex.GetToolstripStyle()
            Select Case lToolStyle

                Case eToolstripStyle.Office2003, eToolstripStyle.Professional

                    ' The same cast rule as in the menu block applies here, for the toolbar only.
                    pForm.ToolStrip1.RenderMode = CType(lToolStyle, ToolStripRenderMode)

                Case eToolstripStyle.Flat

                    ' flat styles
                    pForm.ToolStrip1.Renderer = oGlobal.ToolStrip_RendererFlat

            End Select


        Catch ex As Exception

            ' set fall back values for this platform
            pForm.ToolStrip1.RenderMode = ToolStripRenderMode.Professional

        End Try

    End Sub

    ''' <summary>
    ''' Puts an icon into a PictureBox at the requested size. For every icon style other than XP, it
    ''' also passes a 256 px rendition of the same icon, together with the small one, to
    ''' DrawScaledIcon.
    ''' </summary>
    Public Sub DrawIconToPictureBox(pControl As Windows.Forms.PictureBox, pIcon As cIcons.eIcon, pDefaultSize As cIcons.eSize)

        Dim lStyle As eIconStyle = GetIconStyle()
        Dim bm As Bitmap = Nothing
        Dim bm256 As Bitmap = Nothing

        ' we want a small icon for ui
        bm = GetIcon(pIcon, lStyle, pDefaultSize)
        bm256 = GetIcon(pIcon, lStyle, cIcons.eSize.s256)

        ' The small bitmap is assigned first so the box has an image before DrawScaledIcon runs.
        ' For the XP style it stays as the final image.
        pControl.Image = bm
        If lStyle <> eIconStyle.XP Then
            Call DrawScaledIcon(bm, bm256, pControl, 48)
        Else
            pControl.Image = bm
        End If

        ' This only drops the local references and does not dispose the bitmaps. The PictureBox
        ' may still hold one of them, and disposing it would break the control's painting.
        bm = Nothing
        bm256 = Nothing

    End Sub

    ''' <summary>
    ''' Follows the DrawIconToPictureBox pattern with the printer icon. The 48 px bitmap always goes
    ''' onto the print button, and the dialog header gets either the scaled result or, for XP, the
    ''' same 48 px bitmap.
    ''' </summary>
    Public Sub SetPrintDialogIcons(pForm As frmPrint)

        Dim lStyle As eIconStyle = GetIconStyle()
        Dim bm As Bitmap = Nothing
        Dim bm256 As Bitmap = Nothing

        ' we want a small icon for ui
        bm = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s48)
        bm256 = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s256)

        pForm.cmdPrint.Image = bm
        If lStyle <> eIconStyle.XP Then
            Call DrawScaledIcon(bm, bm256, pForm.ctlDialogHeader.picIcon, 48)
        Else
            pForm.ctlDialogHeader.picIcon.Image = bm
        End If

        bm = Nothing
        bm256 = Nothing

    End Sub

    ''' <summary>
    ''' Sets the uninstall dialog's window icon, the four 32 px option pictures and the header icon,
    ''' then removes the borders from the option pictures and from the target icon.
    ''' </summary>
    Public Sub SetFontUnInstallDialogIcons(pForm As frmUninstallFonts)

        Dim lStyle As eIconStyle = GetIconStyle()
        Dim xDpi As Integer = GetDpiY(pForm)
        Dim bm As Bitmap = Nothing
        Dim bm256 As Bitmap = Nothing

        ' The uninstall dialog uses the fonts-folder form icon, the same as the install dialog,
        ' rather than a trash icon.
        pForm.Icon = GetFormIcon(cIcons.eFormIcon.FontsFolder, lStyle)

        ' we want a small icon for ui
        pForm.picDelete.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s32)
        pForm.picCopy.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s32)
        pForm.picMove.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s32)
        pForm.picLeave.Image = GetIcon(cIcons.eIcon.Folder, lStyle, cIcons.eSize.s32)

        ' The call passes the 48 px image first and the 256 px image second, the same order used
        ' in DrawIconToPictureBox.
        bm256 = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s256)
        bm = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s48)
        ' Unlike DrawIconToPictureBox and SetPrintDialogIcons, this header call is made for every
        ' icon style, XP included.
        Call lorsarex.DrawScaledIcon(bm, bm256, pForm.ctlDialogHeader.picIcon, 48)

        ' Borders are cleared after the images are set. picTargetIcon gets no image here, only the
        ' border change.
        pForm.picLeave.BorderStyle = BorderStyle.None
        pForm.picDelete.BorderStyle = BorderStyle.None
        pForm.picMove.BorderStyle = BorderStyle.None
        pForm.picCopy.BorderStyle = BorderStyle.None
        pForm.picTargetIcon.BorderStyle = BorderStyle.None

        bm = Nothing
        bm256 = Nothing

    End Sub

    ''' <summary>
    ''' Mirrors SetFontUnInstallDialogIcons for the install dialog. The header and the fonts-folder
    ''' option use the FontsFolder icon, while picFolder shows the FileCopy icon.
    ''' </summary>
    Public Sub SetFontInstallDialogIcons(pForm As frmInstallFonts)

        Dim lStyle As eIconStyle = GetIconStyle()
        Dim bm As Bitmap = Nothing
        Dim bm256 As Bitmap = Nothing

        pForm.Icon = GetFormIcon(cIcons.eFormIcon.FontsFolder, lStyle)

        ' we want a small icon for ui
        pForm.picFontsFolder.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s32)
        pForm.picFolder.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s32)
        pForm.picLeave.Image = GetIcon(cIcons.eIcon.Folder, lStyle, cIcons.eSize.s32)

        bm256 = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s256)
        bm = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s48)
        ' As in the uninstall dialog, the header is always drawn through DrawScaledIcon regardless
        ' of icon style.
        Call lorsarex.DrawScaledIcon(bm, bm256, pForm.ctlDialogHeader.picIcon, 48)

        pForm.picLeave.BorderStyle = BorderStyle.None
        pForm.picFontsFolder.BorderStyle = BorderStyle.None
        pForm.picFolder.BorderStyle = BorderStyle.None
        pForm.picTargetIcon.BorderStyle = BorderStyle.None

        bm = Nothing
        bm256 = Nothing

    End Sub

    ''' <summary>
    ''' Fills two tab ImageLists with 16 px 32-bit images and points each tab at its image by
    ''' position. The font-list tabs use style-dependent icons, and the main tabs use fixed
    ''' resources.
    ''' </summary>
    Public Sub SetMainUiTabIcons(pForm As frmMain)

        Dim lStyle As eIconStyle = GetIconStyle()
        ' If the tab control already owns an ImageList, that list is cleared and refilled in place
        ' and the assignment below is skipped. Otherwise a new list is built and attached, so
        ' repeated calls never stack up lists.
        Dim ilst1 As ImageList = pForm.tabFonts.ImageList
        If ilst1 Is Nothing Then ilst1 = New ImageList
        Dim ilst2 As ImageList = pForm.tabMain.ImageList
        If ilst2 Is Nothing Then ilst2 = New ImageList
        Dim bm As Bitmap = Nothing
        Dim bm1 As Bitmap = Nothing
        Dim bm2 As Bitmap = Nothing
        Dim bm3 As Bitmap = Nothing

        ilst1.Images.Clear()
        ilst1.TransparentColor = Color.Transparent
        ilst1.ColorDepth = ColorDepth.Depth32Bit
        ' Size and colour depth are set while the list is empty. The ImageList rescales any added
        ' image to 16 x 16, so a larger bitmap would be shrunk rather than rejected.
        ilst1.ImageSize = New Size(16, 16)

        bm1 = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        bm2 = GetIcon(cIcons.eIcon.Folder, lStyle, cIcons.eSize.s16)
        bm3 = GetIcon(cIcons.eIcon.FolderGroup, lStyle, cIcons.eSize.s16)
        bm = GetIcon(cIcons.eIcon.Search, lStyle, cIcons.eSize.s16)

        ' The ImageIndex values below depend on this add order: installed 0, uninstalled 1,
        ' fontgroup 2, search 3. Inserting an image earlier in the list shifts every later index.
        ilst1.Images.Add("installed", bm1)
        ilst1.Images.Add("uninstalled", bm2)
        ilst1.Images.Add("fontgroup", bm3)
        ilst1.Images.Add("search", bm)

        ' assign to tabstrip
        If pForm.tabFonts.ImageList Is Nothing Then
            pForm.tabFonts.ImageList = ilst1
        End If

        ' For example, tabFontGroups uses index 2, which is the FolderGroup icon added third.
        pForm.tabInstalled.ImageIndex = 0
        pForm.tabFontFiles.ImageIndex = 1
        pForm.tabFontGroups.ImageIndex = 2
        pForm.tabSearch.ImageIndex = 3

        ' reset
        ilst2.Images.Clear()
        ilst2.TransparentColor = Color.Transparent
        ilst2.ColorDepth = ColorDepth.Depth32Bit
        ilst2.ImageSize = New Size(16, 16)

        ' custom images
        ilst2.Images.Add("singlechar", My.Resources.tab_singlechar16)
        ilst2.Images.Add("chargrid", My.Resources.tab_chargrid16)
        ilst2.Images.Add("text", My.Resources.tab_text16)
        ilst2.Images.Add("keyboard", My.Resources.tab_keyboard16)
        ilst2.Images.Add("compare", My.Resources.tab_comparefonts16)
        ilst2.Images.Add("info", My.Resources.blackalert16)

        ' assign to tabstrip
        If pForm.tabMain.ImageList Is Nothing Then
            pForm.tabMain.ImageList = ilst2
        End If

        ' Indexes 0 to 5 follow the six Add calls above; for example, tabCompare uses index 4, the
        ' "compare" image, and tabInfo uses 5, the alert image.
        pForm.tabSingleChar.ImageIndex = 0
        pForm.tabMultiChar.ImageIndex = 1
        pForm.tabText.ImageIndex = 2
        pForm.tabKeyboard.ImageIndex = 3
        pForm.tabCompare.ImageIndex = 4
        pForm.tabInfo.ImageIndex = 5

        ' refresh the tabstrip
        pForm.tabMain.Invalidate()
        pForm.tabMain.Refresh()
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Sets 16 px images on the main menus and on each pane's context menus. Style-dependent icons
    ''' from GetIcon are mixed with fixed resource bitmaps, so only the GetIcon entries change when
    ''' the icon style changes.
    ''' </summary>
    Public Sub SetMenuIcons(pForm As lorsarex.frmMain)

        Dim lStyle As eIconStyle = GetIconStyle()

        ' context menus
        pForm.ctlTabSingleChar.mnuContextCopy.Image = GetIcon(cIcons.eIcon.Copy, lStyle, cIcons.eSize.s16)
        pForm.ctlTabMultiChar.mnuContextCopy.Image = GetIcon(cIcons.eIcon.Copy, lStyle, cIcons.eSize.s16)

        pForm.mnuHelpTwitter.Image = My.Resources.twitter16

#Region "context menus"

        ' context menu images
        pForm.ctlInstalledFonts.mnuRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuPrint.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuUninstall.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuProperties.Image = My.Resources.properties16
        pForm.ctlInstalledFonts.mnuSelectFormatTrueType.Image = GetIcon(cIcons.eIcon.FontTrueType, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuSelectFormatOpenType.Image = GetIcon(cIcons.eIcon.FontOpenTypeO, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuSelectFormatType1.Image = GetIcon(cIcons.eIcon.FontTypeOne, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuSelectStyleBold.Image = My.Resources.fontbold16
        pForm.ctlInstalledFonts.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
        pForm.ctlInstalledFonts.mnuCopy.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuMove.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s16)
        pForm.ctlInstalledFonts.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
        pForm.ctlInstalledFonts.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
        pForm.ctlInstalledFonts.mnuShowInWindowsExplorer.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)

        ' The folder context menus of the font groups and font files panes are configured
        ' identically, apart from being separate controls.
        pForm.ctlFontGroups.mnuFolderRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuFolderNewFolder.Image = GetIcon(cIcons.eIcon.Folder, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuFolderDeleteFolder.Image = GetIcon(cIcons.eIcon.RedCross, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuFolderProperties.Image = My.Resources.properties16
        pForm.ctlFontGroups.mnuFolderRename.Image = My.Resources.rename16
        pForm.ctlFontGroups.mnuFolderContextExplore.Image = My.Resources.searchfolder16_7

        pForm.ctlFontFiles.mnuFolderRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuFolderNewFolder.Image = GetIcon(cIcons.eIcon.Folder, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuFolderDeleteFolder.Image = GetIcon(cIcons.eIcon.RedCross, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuFolderProperties.Image = My.Resources.properties16
        pForm.ctlFontFiles.mnuFolderRename.Image = My.Resources.rename16
        pForm.ctlFontFiles.mnuFolderContextExplore.Image = My.Resources.searchfolder16_7

        pForm.ctlFontFiles.mnuRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuPrint.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuUninstall.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuInstall.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuDelete.Image = GetIcon(cIcons.eIcon.RedCross, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuProperties.Image = My.Resources.properties16
        pForm.ctlFontFiles.mnuRename.Image = My.Resources.rename16
        pForm.ctlFontFiles.mnuSelectFormatTrueType.Image = GetIcon(cIcons.eIcon.FontTrueType, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuSelectFormatOpenType.Image = GetIcon(cIcons.eIcon.FontOpenTypeO, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuSelectFormatType1.Image = GetIcon(cIcons.eIcon.FontTypeOne, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuSelectStyleBold.Image = My.Resources.fontbold16
        pForm.ctlFontFiles.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
        pForm.ctlFontFiles.mnuCopy.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuMove.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s16)
        pForm.ctlFontFiles.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
        pForm.ctlFontFiles.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
        pForm.ctlFontFiles.mnuShowInWindowsExplorer.Image = My.Resources.searchfolder16_7

        pForm.ctlFontGroups.mnuRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuPrint.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuUninstall.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuInstall.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuDelete.Image = GetIcon(cIcons.eIcon.RedCross, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuProperties.Image = My.Resources.properties16
        pForm.ctlFontGroups.mnuRename.Image = My.Resources.rename16
        pForm.ctlFontGroups.mnuSelectFormatTrueType.Image = GetIcon(cIcons.eIcon.FontTrueType, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuSelectFormatOpenType.Image = GetIcon(cIcons.eIcon.FontOpenTypeO, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuSelectFormatType1.Image = GetIcon(cIcons.eIcon.FontTypeOne, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuSelectStyleBold.Image = My.Resources.fontbold16
        pForm.ctlFontGroups.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
        pForm.ctlFontGroups.mnuCopy.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuMove.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s16)
        pForm.ctlFontGroups.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
        pForm.ctlFontGroups.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
        pForm.ctlFontGroups.mnuShowInWindowsExplorer.Image = My.Resources.searchfolder16_7

        pForm.ctlFontSearch.mnuRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuPrint.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuUninstall.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuInstall.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuDelete.Image = GetIcon(cIcons.eIcon.RedCross, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuProperties.Image = My.Resources.properties16
        pForm.ctlFontSearch.mnuRename.Image = My.Resources.rename16
        pForm.ctlFontSearch.mnuSelectFormatTrueType.Image = GetIcon(cIcons.eIcon.FontTrueType, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuSelectFormatOpenType.Image = GetIcon(cIcons.eIcon.FontOpenTypeO, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuSelectFormatType1.Image = GetIcon(cIcons.eIcon.FontTypeOne, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuSelectStyleBold.Image = My.Resources.fontbold16
        pForm.ctlFontSearch.mnuSelectStyleItalic.Image = My.Resources.fontitalic16
        pForm.ctlFontSearch.mnuCopy.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuMove.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s16)
        pForm.ctlFontSearch.mnuCopyToFontGroup.Image = My.Resources.fontgroupcopy16
        pForm.ctlFontSearch.mnuMoveToFontGroup.Image = My.Resources.fontgroupmove16
        pForm.ctlFontSearch.mnuShowInWindowsExplorer.Image = My.Resources.searchfolder16_7
        ' The search pane hides its Delete and Rename entries here, so calling this routine
        ' overrides any earlier change to their visibility.
        pForm.ctlFontSearch.mnuDelete.Visible = False
        pForm.ctlFontSearch.mnuRename.Visible = False

#End Region

#Region "main ui menus"

        ' file
        pForm.mnuFileInstallFonts.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        pForm.mnuFileUninstallFonts.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s16)
        pForm.mnuFilePrint.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.mnuFileProperties.Image = My.Resources.properties16
        pForm.mnuFilePrintAllFontsInFolder.Image = GetIcon(cIcons.eIcon.PrinterFolder, lStyle, cIcons.eSize.s16)

        ' edit
        pForm.mnuEditCopy.Image = GetIcon(cIcons.eIcon.Copy, lStyle, cIcons.eSize.s16)
        pForm.mnuEditDelete.Image = GetIcon(cIcons.eIcon.RedCross, lStyle, cIcons.eSize.s16)
        pForm.mnuEditCopyToFolder.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.mnuEditMoveToFolder.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s16)
        pForm.mnuEditCopyToFontGroup.Image = My.Resources.fontgroupcopy16
        pForm.mnuEditMoveToFontGroup.Image = My.Resources.fontgroupmove16

        pForm.mnuSelectFileFormatTrueType.Image = GetIcon(cIcons.eIcon.FontTrueType, lStyle, cIcons.eSize.s16)
        pForm.mnuSelectFileFormatOpenType.Image = GetIcon(cIcons.eIcon.FontOpenTypeO, lStyle, cIcons.eSize.s16)
        pForm.mnuSelectFileFormatType1.Image = GetIcon(cIcons.eIcon.FontTypeOne, lStyle, cIcons.eSize.s16)
        pForm.mnuSelectStyleBold.Image = My.Resources.fontbold16
        pForm.mnuSelectStyleItalic.Image = My.Resources.fontitalic16

        ' tool
        pForm.mnuToolsRefreshFontList.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        ' These tool entries use GetIcon, except Character Map, which uses a fixed resource.
        pForm.mnuToolsFontIndexStatus.Image = GetIcon(cIcons.eIcon.FontIndex, lStyle, cIcons.eSize.s16)
        pForm.mnuToolsFontsFolder.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        pForm.mnuToolsFontGroupsFolder.Image = GetIcon(cIcons.eIcon.FolderGroup, lStyle, cIcons.eSize.s16)
        pForm.mnuToolsControlPanel.Image = GetIcon(cIcons.eIcon.ControlPanel, lStyle, cIcons.eSize.s16)
        pForm.mnuToolsCharacterMap.Image = My.Resources.charmap16_7
        pForm.mnuToolsRegistryEditor.Image = GetIcon(cIcons.eIcon.Registry, lStyle, cIcons.eSize.s16)

        ' help
        pForm.mnuHelpContents.Image = GetIcon(cIcons.eIcon.AlertQuestion, lStyle, cIcons.eSize.s16)
        ' Check for Update uses a fixed resource, while the other three help entries follow the
        ' icon style.
        pForm.mnuHelpCheckForUpdate.Image = My.Resources.newversioncheck16
        pForm.mnuHelpSpecialUpgradeOffer.Image = GetIcon(cIcons.eIcon.AlertBlue, lStyle, cIcons.eSize.s16)
        pForm.mnuHelpEnterLicenseKey.Image = GetIcon(cIcons.eIcon.Keys, lStyle, cIcons.eSize.s16)

#End Region

    End Sub

    ''' <summary>
    ''' Sets every toolbar button image at 16 px. The drop-down copies and the main buttons share
    ''' the icons used for the same commands in the menus.
    ''' </summary>
    Public Sub SetToolBarIcons(pForm As frmMain)

        Dim lStyle As eIconStyle = GetIconStyle()

        ' tool bar
        pForm.tsbPrintNew.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.tsbPrintDD.Image = GetIcon(cIcons.eIcon.Printer, lStyle, cIcons.eSize.s16)
        pForm.tsbPrintAllFontsInFolderDD.Image = GetIcon(cIcons.eIcon.PrinterFolder, lStyle, cIcons.eSize.s16)
        pForm.tsbInstallFonts.Image = GetIcon(cIcons.eIcon.FontsFolder, lStyle, cIcons.eSize.s16)
        pForm.tsbUninstallFonts.Image = GetIcon(cIcons.eIcon.Trash, lStyle, cIcons.eSize.s16)
        pForm.tsbProperties.Image = My.Resources.properties16
        pForm.tsbCopy.Image = GetIcon(cIcons.eIcon.Copy, lStyle, cIcons.eSize.s16)
        pForm.tsbRefresh.Image = GetIcon(cIcons.eIcon.Refresh, lStyle, cIcons.eSize.s16)
        pForm.tsbControlPanel.Image = GetIcon(cIcons.eIcon.ControlPanel, lStyle, cIcons.eSize.s16)
        pForm.tsbCharMap.Image = My.Resources.charmap16_7
        pForm.tsbHelp.Image = GetIcon(cIcons.eIcon.AlertQuestion, lStyle, cIcons.eSize.s16)
        pForm.tsCopy.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.tsCopyDD.Image = GetIcon(cIcons.eIcon.FileCopy, lStyle, cIcons.eSize.s16)
        pForm.tsMoveDD.Image = GetIcon(cIcons.eIcon.FileMove, lStyle, cIcons.eSize.s16)
        pForm.tsCopyToGroup.Image = My.Resources.fontgroupcopy16
        pForm.tsCopyToGroupDD.Image = My.Resources.fontgroupcopy16
        pForm.tsMoveToGroupDD.Image = My.Resources.fontgroupmove16
        pForm.tsbHelp.Image = GetIcon(cIcons.eIcon.AlertQuestion, lStyle, cIcons.eSize.s16)
        pForm.tsReg.Image = GetIcon(cIcons.eIcon.AlertYellow, lStyle, cIcons.eSize.s16)

    End Sub

    ''' <summary>
    ''' Enables or disables every print-related menu item and toolbar button according to whether
    ''' any printer is installed. It also sets the main print button's tooltip.
    ''' </summary>
    Public Sub CheckForPrinters(pForm As frmMain)

        Dim iCount As Integer = 0
        Dim sMsg As String

        ' throws and exception on installations
        ' where no printers are installed..
        Try
            ' Any exception while enumerating printers is treated as zero printers, so the print
            ' commands are disabled and the error does not reach the caller.
            iCount = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count
        Catch ex As Exception
            iCount = 0
        End Try

        sMsg = ""
        If iCount = 0 Then

            ' options cannot be enabled
            ' if a printer is not configured..
            pForm.mnuFilePrint.Enabled = False
            pForm.mnuFilePrinterSetup.Enabled = False
            pForm.mnuFilePrintAllFontsInFolder.Enabled = False
            pForm.tsbPrintNew.Enabled = False
            pForm.tsbPrintAllFontsInFolderDD.Enabled = False
            pForm.tsbPrintDD.Enabled = False
            pForm.tsbPrinterSetupDD.Enabled = False
            ' Only tsbPrintNew gets an explanatory tooltip. The other disabled buttons keep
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
            ' For example, with a printer named "Printer A" in oGlobal.PrinterSettings, the
            ' tooltip reads "Print selected fonts" on one line and "(Printer A)" on the next.
            sMsg = "Print selected fonts" & vbCrLf
            sMsg = sMsg & "(" & oGlobal.PrinterSettings.PrinterName & ")"
            pForm.tsbPrintNew.ToolTipText = sMsg
        End If

    End Sub

    ''' <summary>
    ''' Returns the menu style, which is the stored MenuStyle setting or, when that is Undefined, a
    ''' value chosen from the Windows version. The result is written back to settings on every call
    ''' except when oGlobal is missing.
    ''' </summary>
    Public Function GetMenuStyle() As eToolstripStyle

        Dim lPlatform As fontindex.eOsPlatform = fontindex.eOsPlatform.Undefined
        Dim lSetting As eToolstripStyle = eToolstripStyle.Flat

        ' Without oGlobal there are no settings to read or write, so Flat is returned and nothing
        ' is saved.
        If IsNothing(oGlobal) = True Then
            Return eToolstripStyle.Flat
        End If

        lSetting = oGlobal.Settings.GetInt(SettingKey.MenuStyle, 0)
        If lSetting = eToolstripStyle.Undefined Then

            lPlatform = fontindex.modUI.GetOsConstant()
            ' For example, a first run on Vista with nothing stored gives Professional, which is
            ' then saved, so later calls read Professional and skip detection. Windows 7, 8, 10
            ' and any unrecognised version get Flat, and XP gets Professional.
            Select Case lPlatform

                Case fontindex.eOsPlatform.XP
                    lSetting = eToolstripStyle.Professional
                Case fontindex.eOsPlatform.Vista
                    lSetting = eToolstripStyle.Professional
                Case fontindex.eOsPlatform.Windows7, fontindex.eOsPlatform.Windows8
                    lSetting = eToolstripStyle.Flat
                Case fontindex.eOsPlatform.Windows10
                    lSetting = eToolstripStyle.Flat
                Case Else
                    lSetting = eToolstripStyle.Flat
            End Select

        End If

        ' A detected choice is saved here and stays fixed until the setting is changed elsewhere.
        ' A stored choice is written back unchanged.
        oGlobal.Settings.SetValue(SettingKey.MenuStyle, CType(lSetting, Integer))

        ' returned
        Return lSetting

    End Function

    ''' <summary>
    ''' Works like GetMenuStyle but uses the separate ToolbarStyle key, so the toolbar and the menus
    ''' can carry different styles and SetMenuToolbarStyle can apply them independently.
    ''' </summary>
    Public Function GetToolstripStyle() As eToolstripStyle

        Dim lPlatform As fontindex.eOsPlatform = fontindex.eOsPlatform.Undefined
        Dim lSetting As eToolstripStyle = eToolstripStyle.Flat

        If IsNothing(oGlobal) = True Then
            Return eToolstripStyle.Flat
        End If

        lSetting = oGlobal.Settings.GetInt(SettingKey.ToolbarStyle, 0)
        If lSetting = eToolstripStyle.Undefined Then

            lPlatform = fontindex.modUI.GetOsConstant()
            Select Case lPlatform

                Case fontindex.eOsPlatform.XP
                    lSetting = eToolstripStyle.Professional
                Case fontindex.eOsPlatform.Vista
                    lSetting = eToolstripStyle.Professional
                Case fontindex.eOsPlatform.Windows7, fontindex.eOsPlatform.Windows8
                    lSetting = eToolstripStyle.Flat
                Case fontindex.eOsPlatform.Windows10
                    lSetting = eToolstripStyle.Flat
                Case Else
                    lSetting = eToolstripStyle.Flat
            End Select

        End If

        oGlobal.Settings.SetValue(SettingKey.ToolbarStyle, CType(lSetting, Integer))

        ' returned
        Return lSetting

    End Function

    ''' <summary>
    ''' Returns the icon style, using the same detection pattern as the two toolstrip lookups. It
    ''' differs in that it saves the value only when it had to detect it.
    ''' </summary>
    Public Function GetIconStyle() As eIconStyle

        Dim lPlatform As fontindex.eOsPlatform = fontindex.eOsPlatform.Undefined
        Dim lSetting As eIconStyle = eIconStyle.Windows10

        ' Windows10 is returned without touching settings when oGlobal is missing.
        If IsNothing(oGlobal) = True Then
            Return eIconStyle.Windows10
        End If

        lSetting = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons, 0)
        ' Mapping: XP gives XP, Vista gives Vista, Windows 7 and 8 share Windows78, and Windows 10
        ' or any unknown version gives Windows10. An XP result makes DrawIconToPictureBox and
        ' SetPrintDialogIcons skip DrawScaledIcon.
        If lSetting = eIconStyle.Undefined Then

            lPlatform = fontindex.modUI.GetOsConstant()
            Select Case lPlatform

                Case fontindex.eOsPlatform.XP
                    lSetting = eIconStyle.XP
                Case fontindex.eOsPlatform.Vista
                    lSetting = eIconStyle.Vista
                Case fontindex.eOsPlatform.Windows7, fontindex.eOsPlatform.Windows8
                    lSetting = eIconStyle.Windows78
                Case fontindex.eOsPlatform.Windows10
                    lSetting = eIconStyle.Windows10
                Case Else
                    lSetting = eIconStyle.Windows10
            End Select

            ' Because the save happens only inside this branch, a stored style is never rewritten
            ' by this function. A detected style is saved, so detection runs only until the first
            ' successful save.
            oGlobal.Settings.SetValue(SettingKey.UserInterfaceIcons, CType(lSetting, Integer))

        End If

        ' returned
        Return lSetting

    End Function

End Module
End Namespace
