' Implements the main form's font actions: uninstalling, installing and printing fonts, printing
' every font under a folder, printer setup, rereading font lists, batch selection, copying a
' sample to the clipboard, and saving or restoring layout settings. Most actions first branch on
' mnActiveFontList to pick one tab's font collection, list view and selection counts, then build a
' list of fonts for a modal dialog, dispose it and refresh the views. Each list view item's Tag is
' an index into that tab's collection. Checked items are used, or the highlighted items when
' nothing is checked. The menu and tab context-menu handlers at the end start these actions.
Imports System.IO
Imports System.Runtime.InteropServices
Imports WelteRia.Controls
Imports WelteRia.PSDialogs
Imports PSTaskDialog
Imports PSTaskDialog.cTaskDialog
Imports System.Collections.Generic
Imports WelteRia.Utility

Namespace WelteRia
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' enum font folder info goes here for now

#Region " uninstaller stuff "

    ''' <summary>
    ''' Builds the list of fonts to uninstall from the active tab and hands it to frmUninstallFonts.
    ''' It stops with a message if nothing is selected or nothing selected is installed. After the
    ''' dialog closes it restores a nearby selection and refreshes counts, status bar and views.
    ''' </summary>
    Private Sub UninstallFonts()
        Dim des As frmUninstallFonts = Nothing
        Dim nSelected As Integer
        Dim nDialogResult As DialogResult
        Dim oFontFileSource As FontFileSource
        Dim nFontIndex As Integer
        Dim nDialog As DialogResult
        Dim oCounts As cSelectionCounts
        Dim oFontCollection As cFontFamilyCollection = Nothing
        Dim oFont As New cFontFamily
        Dim oListView As System.Windows.Forms.ListView = Nothing
        Dim sMainText, sExpandedText, sShortPath As String
        Dim oLVI As ListViewItem = Nothing

        sMainText = ""
        sExpandedText = ""

        nSelected = 0
        oCounts = Nothing
        oFontFileSource = FontFileSource.FromFolder
        sShortPath = ""
        oLVI = Nothing

        ' Task dialog display options are set before any message box below can appear.
        ForceEmulationMode = True
        UseToolWindowOnXP = False

        ' Each case takes the tab's collection and list view and refreshes the selection counts
        ' before reading them. nSelected holds only the checked count, which later decides whether
        ' highlighted items count as selected. Only the Font Groups tab sets FromGroups as the
        ' source.
        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                oFontCollection = oInstalledFonts.FontList
                oListView = Me.ctlInstalledFonts.lvInstalled
                Me.ctlInstalledFonts.mRefreshSelectionCounts()
                oCounts = Me.ctlInstalledFonts.SelectionCounts
                nSelected = Me.ctlInstalledFonts.lvInstalled.CheckedItems.Count
                oFontFileSource = FontFileSource.FromFolder
                sShortPath = ""
            Case FontListSelection.FontFiles
                oFontCollection = oEnumFontFolder.FontList
                oListView = Me.ctlFontFiles.lvFonts
                Me.ctlFontFiles.mRefreshSelectionCounts()
                oCounts = Me.ctlFontFiles.SelectionCounts
                nSelected = Me.ctlFontFiles.lvFonts.CheckedItems.Count
                oFontFileSource = FontFileSource.FromFolder
                sShortPath = Me.ctlFontFiles.pCurrentShortPath
            Case FontListSelection.FontGroups
                oFontCollection = oEnumFontGroup.FontList
                oListView = ctlFontGroups.lvFonts
                ctlFontGroups.mRefreshSelectionCounts()
                oCounts = ctlFontGroups.SelectionCounts
                nSelected = ctlFontGroups.lvFonts.CheckedItems.Count
                oFontFileSource = FontFileSource.FromGroups
                sShortPath = ctlFontGroups.pCurrentShortPath
        End Select

        ' If mnActiveFontList matches no case, both locals stay Nothing and the method returns
        ' here. This also guarantees oCounts is set before it is used below.
        If IsNothing(oFontCollection) Or IsNothing(oListView) Then
            Return
        End If

        If oCounts.nTotalSelected = 0 Then
            sExpandedText = "There are no fonts selected!"
            sMainText = "Please select one or more fonts to uninstall."

            ForceEmulationMode = True
            UseToolWindowOnXP = False

            nDialog = cTaskDialog.MessageBox(modGlobals.oGlobal.appName, sExpandedText, sMainText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If

        ' A selection made only of fonts that are not installed has nothing to remove, so the user
        ' is told and no dialog opens.
        If oCounts.nTotalInstalled = 0 Then
            sExpandedText = "There are no fonts selected!"
            sMainText = "None of the selected fonts are currently installed."

            ForceEmulationMode = True
            UseToolWindowOnXP = False

            nDialog = cTaskDialog.MessageBox(modGlobals.oGlobal.appName, sExpandedText, sMainText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If
        ' The neighbouring item is captured before any selection changes, so it can be scrolled to
        ' and selected again when the dialog does not return Cancel.
        oLVI = SelectClosestUnselectedItem(oListView)
        des = New frmUninstallFonts
        des.pHostForm = Me
        des.pHostFontFamilyCollection = oFontCollection
        des.pHostListView = oListView
        des.pFontFileSourceName = sShortPath
        des.pFontFileSource = oFontFileSource
        ' The dialog's queue is cleared so it holds only fonts from this pass.
        des.pFontsToUninstall.Clear()

        For Each oItem As ListViewItem In oListView.Items
            ' Example of the inclusion rule: with 3 items checked and 5 highlighted, only the 3
            ' checked are used; with none checked and 2 highlighted, those 2 are used.
            If oItem.Checked Or (oItem.Selected And nSelected = 0) Then
                ' The Tag index, not the item's position in the list, locates the font in the
                ' collection, so sorting the list view does not break the lookup.
                nFontIndex = CType(oItem.Tag, Integer)

                ' The queued font is the object returned by Clone, not the collection entry
                ' itself, so the path rewrite below acts on that returned object.
                oFont = DirectCast(oFontCollection.Item(nFontIndex).Clone, cFontFamily)
                ' Only Installed and SameNameInstalled fonts are queued; the empty NotInstalled
                ' case skips the font.
                Select Case oFont.nInstallStatus.NumericValue
                    ' not installed fonts cannot be uninstalled
                    Case FontInstallStatus.StatusValue.Installed
                        des.pFontsToUninstall.Add(oFont)

                    Case FontInstallStatus.StatusValue.SameNameInstalled
                        ' since we're looking for a specific path, we need to change the
                        ' path part of this thing to the system folder...
                        oFont.sFontFile = ChangePathForFileName(oFont.sFontFile, modGlobals.oGlobal.SystemFontFolder)

                        ' The metric file path is rewritten to the system font folder as well, so
                        ' both files of the entry name the system-folder copies.
                        oFont.sMetricFile = ChangePathForFileName(oFont.sMetricFile, modGlobals.oGlobal.SystemFontFolder)
                        des.pFontsToUninstall.Add(oFont)
                    Case FontInstallStatus.StatusValue.NotInstalled
                End Select
            End If
        Next

        ' Selection is cleared and the current font on the Font Files and Font Groups tabs is
        ' released before the dialog runs. Those two calls are balanced by InstallCurrentFont
        ' after the dialog closes, so keep the pairs together.
        SelectNoFonts(False)
        Me.ctlFontFiles.UninstallCurrentFont()
        ctlFontGroups.UninstallCurrentFont()

        CenterFormToParent(Me, des)

        ' A form shown with ShowDialog is not disposed when it closes, so Dispose is called
        ' explicitly right after.
        nDialogResult = des.ShowDialog()
        des.Dispose()
        des = Nothing

        Me.ctlFontFiles.InstallCurrentFont()
        ctlFontGroups.InstallCurrentFont()

        ' On Cancel the views are refreshed with the stored selection. Otherwise the remembered
        ' neighbour is selected, or the first font if none was found.
        If nDialogResult = DialogResult.Cancel Then
            ' moFontSelectionArray is indexed by the active list value and holds that tab's
            ' current font.
            RefreshFontViews(DirectCast(moFontSelectionArray(mnActiveFontList), cFontFamily), True, True, FontListSelection.None)
        Else
            If Not (IsNothing(oLVI)) Then
                oLVI.EnsureVisible()
                oLVI.Selected = True
            Else
                SelectFirstFont()
            End If
        End If

        ' Counts and status bar are refreshed for whatever result the dialog returned, since fonts
        ' may have been uninstalled before any cancel.
        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                Me.ctlInstalledFonts.mRefreshSelectionCounts()
                Me.ctlInstalledFonts.UpdateStatusBar()
            Case FontListSelection.FontFiles
                Me.ctlFontFiles.mRefreshSelectionCounts()
                Me.ctlFontFiles.UpdateStatusBar()
            Case FontListSelection.FontGroups
                ctlFontGroups.mRefreshSelectionCounts()
                ctlFontGroups.UpdateStatusBar()
        End Select

        RefreshFontViews(DirectCast(moFontSelectionArray(mnActiveFontList), cFontFamily), True, True, FontListSelection.None)

    End Sub

#End Region


#Region " installer stuff "

    ''' <summary>
    ''' Queues fonts that are not installed from the Font Files or Font Groups tab and opens
    ''' frmInstallFonts. The Installed Fonts tab is refused with a message. Selections with no
    ''' uninstalled fonts stop with a message. Mixed selections get a warning, then continue.
    ''' </summary>
    Private Sub InstallFonts()

        Dim des As frmInstallFonts = Nothing
        Dim nDialog As DialogResult
        Dim oFontFileSource As FontFileSource
        Dim nFontIndex As Integer = 0
        Dim nDialogResult As DialogResult
        Dim nSelected As Integer = 0
        Dim oCounts As cSelectionCounts
        Dim oFontCollection As cFontFamilyCollection = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim oListView As System.Windows.Forms.ListView = Nothing
        Dim sShortPath As String
        Dim sMainText As String = ""
        Dim sExpandedText As String = ""
        Dim bInstall As Boolean = False
        Dim bRemovableSource As Boolean = False

        oCounts = Nothing
        oFontFileSource = FontFileSource.FromFolder
        sShortPath = ""

        ForceEmulationMode = True
        UseToolWindowOnXP = False

        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                sExpandedText = "No fonts are selected."
                sMainText = "Please use the Font Files or Font Groups tabs to select which fonts to install."
                nDialogResult = cTaskDialog.MessageBox(modGlobals.oGlobal.appName, sExpandedText, sMainText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
                Return
            Case FontListSelection.FontFiles
                oFontCollection = oEnumFontFolder.FontList
                oListView = Me.ctlFontFiles.lvFonts
                ' The removable flag comes from the tree's selected node and is passed to the
                ' install dialog.
                bRemovableSource = Me.ctlFontFiles.lvTree.SelectedItem.IsRemovable
                nSelected = Me.ctlFontFiles.lvFonts.CheckedItems.Count
                oFontFileSource = FontFileSource.FromFolder
                sShortPath = Me.ctlFontFiles.pCurrentShortPath

                Me.ctlFontFiles.mRefreshSelectionCounts()
                oCounts = Me.ctlFontFiles.SelectionCounts
            Case FontListSelection.FontGroups
                oFontCollection = oEnumFontGroup.FontList
                oListView = ctlFontGroups.lvFonts
                bRemovableSource = ctlFontGroups.lvTree.SelectedItem.IsRemovable
                nSelected = ctlFontGroups.lvFonts.CheckedItems.Count
                oFontFileSource = FontFileSource.FromGroups
                sShortPath = ctlFontGroups.pCurrentShortPath

                ctlFontGroups.mRefreshSelectionCounts()
                oCounts = ctlFontGroups.SelectionCounts
        End Select

        If IsNothing(oFontCollection) Or IsNothing(oListView) Then
            Return
        End If

        If oCounts.nTotalSelected = 0 Then
            sMainText = "Please select one or more fonts to install."
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "No fonts are selected.", sMainText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If

        ' Every selected font is already installed, so nothing could be queued and the dialog is
        ' not opened.
        If oCounts.nTotalSelected > 0 And oCounts.nUninstalled = 0 Then
            sMainText = "The selected fonts are already installed."
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "Cannot install fonts.", sMainText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If

        ' A mixed selection only warns and then falls through to the dialog. Example: 5 selected,
        ' 2 installed gives "5 font files are selected.", "2 fonts are already installed." and the
        ' closing sentence.
        If ((oCounts.nInstalled > 0 Or oCounts.nSameNameInstalled > 0) And oCounts.nUninstalled > 0) Then
            sMainText = oCounts.nTotalSelected.ToString & " font files are selected." & vbCrLf
            ' IIf picks the singular wording only when exactly one font is installed.
            sMainText &= oCounts.nTotalInstalled & " " & IIf(oCounts.nTotalInstalled = 1, "font is ", "fonts are ") & _
                "already installed." & vbCrLf & vbCrLf
            sMainText &= "Only the uninstalled fonts will be installed."
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "Some fonts are already installed.", sMainText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
        End If

        des = New frmInstallFonts()
        des.pHostForm = Me
        des.pEnumFonts = oInstalledFonts
        des.pHostFontFamilyCollection = oFontCollection
        des.pHostListView = oListView
        des.pFontFileSourceName = sShortPath
        des.pFontFileSource = oFontFileSource
        des.pSourceIsRemovableDrive = bRemovableSource

        des.pFontsToInstall.Clear()

        ' Same inclusion rule as uninstall, but only NotInstalled fonts are queued, so Installed
        ' and SameNameInstalled fonts in a mixed selection are dropped silently. Here the
        ' collection entries themselves are queued.
        For Each oLVI As ListViewItem In oListView.Items
            bInstall = False
            If oLVI.Checked Or (oLVI.Selected And nSelected = 0) Then
                nFontIndex = CInt(oLVI.Tag)
                oFont = oFontCollection(nFontIndex)
                bInstall = oFont.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.NotInstalled
                If bInstall Then
                    des.pFontsToInstall.Add(oFont)
                End If
            End If
        Next

        CenterFormToParent(Me, des)

        nDialog = des.ShowDialog()
        des.Dispose()   ' must dispose of ANY DERIVED form manually
        des = Nothing

    End Sub

#End Region

#Region " Print Stuff "

    ''' <summary>
    ''' Sends the active tab's selected fonts to frmPrint after checking that something is selected
    ''' and that the stored printer settings are valid. The compare tabs' no-fonts panels are hidden
    ''' for the duration and shown again at the end. The private font collection is created if
    ''' needed and released afterwards when bDisposePFC is set.
    ''' </summary>
    Private Sub PrintFonts()
        Dim pfrm As frmPrint = Nothing
        Dim nSelected As Integer = 0
        Dim nFontIndex As Integer = 0
        Dim oCounts As cSelectionCounts
        Dim oFontCollection As cFontFamilyCollection = Nothing
        Dim oFont As cFontFamily = Nothing
        Dim oLVI As ListViewItem
        Dim oListView As System.Windows.Forms.ListView = Nothing
        oLVI = Nothing
        Dim sExpandedText As String = ""
        Dim bAdd As Boolean = False
        Dim bSelected As Boolean = False

        oCounts = Nothing

        ForceEmulationMode = True
        UseToolWindowOnXP = False

        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                oFontCollection = oInstalledFonts.FontList
                oListView = Me.ctlInstalledFonts.lvInstalled
                Me.ctlInstalledFonts.mRefreshSelectionCounts()
                oCounts = Me.ctlInstalledFonts.SelectionCounts
                nSelected = Me.ctlInstalledFonts.lvInstalled.CheckedItems.Count
            Case FontListSelection.FontFiles
                oFontCollection = oEnumFontFolder.FontList
                oListView = Me.ctlFontFiles.lvFonts
                Me.ctlFontFiles.mRefreshSelectionCounts()
                oCounts = Me.ctlFontFiles.SelectionCounts
                nSelected = Me.ctlFontFiles.lvFonts.CheckedItems.Count
            Case FontListSelection.FontGroups
                oFontCollection = oEnumFontGroup.FontList
                oListView = ctlFontGroups.lvFonts
                ctlFontGroups.mRefreshSelectionCounts()
                oCounts = ctlFontGroups.SelectionCounts
                nSelected = ctlFontGroups.lvFonts.CheckedItems.Count
        End Select

        If IsNothing(oFontCollection) Or IsNothing(oListView) Then
            Return
        End If

        If oCounts.nTotalSelected = 0 Then
            sExpandedText = "Please select one or more fonts to print."
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "No fonts are selected.", sExpandedText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If

        ' v3.2.4: validate printer
        If modGlobals.oGlobal.PrinterSettings.IsValid = False Then
            ' The message starts with the printer's name and a blank line, then the explanation
            ' text.
            sExpandedText = modGlobals.oGlobal.PrinterSettings.PrinterName + vbCrLf & vbCrLf
            sExpandedText &= "Printer's Apprentice could not access the settings for this printer. Please make sure the printer "
            sExpandedText &= "is turned on and connected to your computer or network."
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "There is a printer problem.", sExpandedText, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If

        ' Pending window messages are processed so the menu or message box has closed and
        ' repainted before the print form is built.
        Windows.Forms.Application.DoEvents()

        SelectNoFonts()
        Me.ctlTabCompareFonts.pNoFontsPanelVisible = False
        ctlTabCompareSelected.pNoFontsPanelVisible = False

        ' oPFC is created only when absent, so an existing PrivateFontCollection is reused.
        If oPFC Is Nothing Then
            oPFC = New Drawing.Text.PrivateFontCollection
        End If

        pfrm = New frmPrint

        pfrm.pActiveFontList = mnActiveFontList

        pfrm.pFontsToPrint.Clear()
        For Each oLVI In oListView.Items
            bAdd = False
            ' Unlike install and uninstall, install status is ignored here; every included font is
            ' queued for printing.
            If oLVI.Checked Or (oLVI.Selected And nSelected = 0) Then
                nFontIndex = CInt(oLVI.Tag)
                oFont = oFontCollection(nFontIndex)
                bAdd = True
                If bAdd Then
                    pfrm.pFontsToPrint.Add(oFont)
                End If
            End If
        Next
        oFont = Nothing
        oLVI = Nothing

        CenterFormToParent(Me, pfrm)

        pfrm.ShowDialog()
        pfrm.Dispose()
        pfrm = Nothing
        ' The shared collection is released and cleared only when bDisposePFC is set, so a later
        ' print recreates it on demand.
        If bDisposePFC Then
            oPFC.Dispose()
            oPFC = Nothing
        End If
        RefreshFontViews(DirectCast(moFontSelectionArray(mnActiveFontList), cFontFamily), True, True, FontListSelection.None)

        Me.ctlTabCompareFonts.pNoFontsPanelVisible = True
        ctlTabCompareSelected.pNoFontsPanelVisible = True

    End Sub

#End Region

#Region " Refresh Fonts"

    ''' <summary>
    ''' Rereads the font list of the visible tab while the form is disabled and the wait cursor
    ''' shows, writing progress to a per-tab log file. The two compare tabs are cleared before the
    ''' reread and redisplayed after it.
    ''' </summary>
    Private Sub RefreshFonts()
        ' call the read routines in the various places depending on which pane
        ' is visible
        ' create a logger to handle errors while reading fonts
        Dim logErrors As cLogger = Nothing
        Dim sLogFileName As String = ""

        Cursor = Cursors.WaitCursor
        EnableForm(False)

        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                sLogFileName = "log_refresh_installed.txt"
            Case FontListSelection.FontFiles
                sLogFileName = "log_refresh_uninstalled.txt"
            Case FontListSelection.FontGroups
                sLogFileName = "log_refresh_fontgroups.txt"
        End Select

        ' The log is opened before any reading starts and closed before the compare tabs are
        ' redrawn.
        logErrors = New cLogger(sLogFileName, True, True, "Refresh fonts")

        Me.ctlTabCompareFonts.mClearFontCompareList()
        ctlTabCompareSelected.mClearFontCompareList()

        Select Case mnActiveFontList
            Case FontListSelection.FontFiles
                Me.ctlFontFiles.ReadFontFolder()
                logErrors.WriteLine("Finished refreshing Font Files tab", False)

            Case FontListSelection.InstalledFonts
                ' Only the Installed Fonts tab is given the logger and put into Refresh read mode
                ' before reading. The other two tabs read their folders without it, so their log
                ' holds only the closing line.
                Me.ctlInstalledFonts.pLogger = logErrors
                Me.ctlInstalledFonts.ReadMode = FontReadMode.Refresh
                Me.ctlInstalledFonts.ReadFonts()
                logErrors.WriteLine("Finished refreshing Installed Fonts tab", False)

            Case FontListSelection.FontGroups
                ctlFontGroups.ReadFontFolder()
                logErrors.WriteLine("Finished refreshing Font Groups tab", False)
        End Select

        logErrors.CloseLog()

        Me.ctlTabCompareFonts.mRefreshFontDisplay()
        ctlTabCompareSelected.mRefreshFontDisplay()

        ' Re-enabling and restoring the cursor mirror the first two steps; any early exit added
        ' above must do the same.
        EnableForm(True)
        Cursor = Cursors.Default
    End Sub

#End Region

#Region " mass select fonts in listbox "

    ''' <summary>
    ''' Selects every font in the active tab that shares the face name of its currently selected
    ''' font, then updates that tab's status bar. _BatchSelectingFonts is true only for the
    ''' duration.
    ''' </summary>
    Private Sub SelectFontsInListBoxByNameMenuHandler()
        Dim sAttrib As String
        _BatchSelectingFonts = True
        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                sAttrib = ctlInstalledFonts.SelectedFont.sFaceName
                ctlInstalledFonts.SelectFontsByAttribute(sAttrib)
                ctlInstalledFonts.UpdateStatusBar()

            Case FontListSelection.FontFiles
                sAttrib = ctlFontFiles.SelectedFont.sFaceName
                ctlFontFiles.SelectFontsByAttribute(sAttrib)
                ctlFontFiles.UpdateStatusBar()

            Case FontListSelection.FontGroups
                sAttrib = ctlFontGroups.SelectedFont.sFaceName
                ctlFontGroups.SelectFontsByAttribute(sAttrib)
                ctlFontGroups.UpdateStatusBar()
        End Select
        _BatchSelectingFonts = False
    End Sub

    ''' <summary>
    ''' Selects fonts in the active tab by the given attribute. Both _BatchSelectingFonts and the
    ''' tab's IsMassSelecting are raised around the selection and status bar update, then lowered
    ''' again.
    ''' </summary>
    Private Sub SelectFontsInListBoxMenuHandler(ByVal pAttribute As String)
        Dim sAttrib As String = ""
        _BatchSelectingFonts = True
        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                ctlInstalledFonts.IsMassSelecting = True
                ctlInstalledFonts.SelectFontsByAttribute(pAttribute)
                ctlInstalledFonts.UpdateStatusBar()
                ctlInstalledFonts.IsMassSelecting = False

            Case FontListSelection.FontFiles
                ctlFontFiles.IsMassSelecting = True
                ctlFontFiles.SelectFontsByAttribute(pAttribute)
                ctlFontFiles.UpdateStatusBar()
                ctlFontFiles.IsMassSelecting = False

            Case FontListSelection.FontGroups
                ctlFontGroups.IsMassSelecting = True
                ctlFontGroups.SelectFontsByAttribute(pAttribute)
                ctlFontGroups.UpdateStatusBar()
                ctlFontGroups.IsMassSelecting = False
        End Select
        _BatchSelectingFonts = False
    End Sub

#End Region

    ''' <summary>
    ''' Enables or disables the Font Files and Installed Fonts controls, the main menu, the tool
    ''' strip and the font tabs together. RefreshFonts calls it with False and then True.
    ''' </summary>
    Public Sub EnableForm(ByVal pEnabled As Boolean)
        Me.ctlFontFiles.Enabled = pEnabled
        Me.ctlInstalledFonts.Enabled = pEnabled
        MainMenuStrip.Enabled = pEnabled
        Me.ToolStrip1.Enabled = pEnabled
        Me.tabFonts.Enabled = pEnabled
    End Sub

    ''' <summary>
    ''' Applies fallback splitter positions when none are stored. A stored Installed Fonts value of
    ''' zero becomes the container height minus 150; for example, height 600 gives 450. Only a zero
    ''' stored value leads to a write here.
    ''' </summary>
    Private Sub SetInitialPropertySheetLocations()
        Dim bVisible As Boolean = True
        Dim nPos As Integer = 0
        bVisible = modGlobals.oGlobal.settings.GetBool(SettingKey.installedPropertySheetVisible, True)

        nPos = modGlobals.oGlobal.settings.GetInt(SettingKey.installedSplitterPos)
        If (nPos = 0) Then
            nPos = Me.ctlInstalledFonts.SplitContainer.Height - 150    ' installed props are normally at top
            Me.ctlInstalledFonts.SplitContainer.SplitterDistance = nPos
        End If

        ' The visibility flags read in this method are assigned but not applied to any control
        ' here.
        bVisible = modGlobals.oGlobal.settings.GetBool(SettingKey.fontfilesPropertySheetVisible, True)

        nPos = modGlobals.oGlobal.settings.GetInt(SettingKey.fontfilesSplitterBottomPos)
        ' Example: a bottom container 120 high gives 120 - 150 = -30, so the fixed distance of 150
        ' is used instead; at height 500 the distance is 350.
        If (nPos <= 0) Then
            nPos = Me.ctlFontFiles.spcBottom.Height - 150   ' calculate
            If (nPos <= 0) Then
                Me.ctlFontFiles.spcBottom.SplitterDistance = 150
            Else
                Me.ctlFontFiles.spcBottom.SplitterDistance = nPos
            End If
        End If

    End Sub

#Region " Stuff from old print form "
    ' These were rerouted here since there were so many interdependencies

    Private Sub PrintAllFontsInFolder()
        ' Reads every font under the current folder of the Font Files or Font Groups tab through
        ' frmReadFolders and, unless reading was cancelled, sends them all to frmPrint sorted by
        ' face name. The Installed Fonts tab and an empty current path are refused with a message.
        Dim preadFolders As frmReadFolders
        Dim pFonts As ArrayList
        Dim pfrm As frmPrint = Nothing
        Dim sMsg As String = Nothing
        Dim sPath As String
        pFonts = New ArrayList

        sPath = Nothing
        ForceEmulationMode = True
        UseToolWindowOnXP = False

        If mnActiveFontList = FontListSelection.InstalledFonts Then
            sMsg = "Please select a drive or folder in the ""Font Files"" or ""Font Groups"" tab."
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "No fonts are selected.", sMsg, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        ElseIf mnActiveFontList = FontListSelection.FontFiles Then
            sPath = Me.ctlFontFiles.pCurrentPath
            If (sPath.Length = 0) Then
                sMsg = "Please select a drive or folder in the ""Font Files"" tab."
            End If
        ElseIf mnActiveFontList = FontListSelection.FontGroups Then
            sPath = ctlFontGroups.pCurrentPath
            If (sPath.Length = 0) Then
                sMsg = "Please select a drive or folder in the ""Font Groups"" tab."
            End If
        End If

        ' sMsg stays Nothing when a usable path was found, so Nothing, not an empty string, is the
        ' "go ahead" marker.
        If Not IsNothing(sMsg) Then
            cTaskDialog.MessageBox(modGlobals.oGlobal.appName, "No fonts are selected.", sMsg, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Return
        End If

        SelectNoFonts()

        If oPFC Is Nothing Then
            oPFC = New Drawing.Text.PrivateFontCollection
        End If

        preadFolders = New frmReadFolders
        preadFolders.Path = sPath
        preadFolders.lblFolder.Text = sPath

        ' The reader's enumerator receives the installed-font list before the modal read starts.
        preadFolders.EnumFontFolder.InstalledFonts = oInstalledFonts
        preadFolders.ShowDialog()

        Windows.Forms.Application.DoEvents()

        ' bCancelRead is checked after the modal read returns; when true no print form is created,
        ' but the reader is still disposed below.
        If (preadFolders.bCancelRead = False) Then
            pfrm = New frmPrint
            pfrm.lblStatus.Text = "Processing list of fonts to print..."

            pfrm.pActiveFontList = mnActiveFontList

            pfrm.pFontsToPrint.Clear()
            ' Sorting with SortFaceNameAscendingHelper before queuing means fonts are printed in
            ' ascending face-name order.
            preadFolders.EnumFontFolder.FontList.Sort(New cFontFamily.SortFaceNameAscendingHelper())
            For Each oFont As cFontFamily In preadFolders.EnumFontFolder.FontList
                pfrm.pFontsToPrint.Add(oFont)
            Next

            CenterFormToParent(Me, pfrm)

            pfrm.ShowDialog()
            pfrm.Dispose()
            pfrm = Nothing
        End If

        preadFolders.Dispose()
        preadFolders = Nothing

        ' if we created the PFC for printing then release it
        If bDisposePFC Then
            oPFC.Dispose()
            oPFC = Nothing
        End If

        RefreshFontViews(DirectCast(moFontSelectionArray(mnActiveFontList), cFontFamily), True, True, FontListSelection.None)
    End Sub

    ''' <summary>
    ''' Shows a print dialog limited to printer choice and its settings, with page ranges,
    ''' selection, print-to-file and help turned off. It starts from the global PrinterSettings.
    ''' Only on OK are the chosen settings stored back and CheckForPrinters run. The dialog is
    ''' disposed in either case.
    ''' </summary>
    Private Sub PrinterSetup()
        Dim pdlg As New System.Windows.Forms.PrintDialog
        pdlg.AllowCurrentPage = False
        pdlg.AllowPrintToFile = False
        pdlg.AllowSelection = False
        pdlg.AllowSomePages = False
        pdlg.PrinterSettings = modGlobals.oGlobal.PrinterSettings
        pdlg.ShowHelp = False
        If (pdlg.ShowDialog() = DialogResult.OK) Then
            modGlobals.oGlobal.PrinterSettings = pdlg.PrinterSettings
            modMenu.CheckForPrinters(Me)
        End If
        pdlg.Dispose()
        pdlg = Nothing
    End Sub


#End Region

#Region " Copy menu stuff "

    ''' <summary>
    ''' Copies the active font's sample from the selected tab to the clipboard. It returns at once
    ''' if the active tab has no selected font. The keyboard tab copies a bitmap, and the font info
    ''' tab copies its rich text box's RTF and plain text. The character and text tabs copy plain
    ''' text, an HTML fragment, and RTF when one was made.
    ''' </summary>
    Public Sub CopyMenuHandler()
        Dim sname, sRTFTemplate, sHTML As String
        Dim oData As System.Windows.Forms.DataObject
        Dim sPlainText, sRTFText As String
        Dim oHTML As Object
        Dim tp As TabPage
        Dim oFF As cFontFamily

        Dim bmpToCopy As System.Drawing.Bitmap  'for keyboard tab
        tp = tabMain.SelectedTab
        sname = ""
        sPlainText = ""
        sRTFText = ""
        sRTFTemplate = ""
        oFF = Nothing
        oData = New System.Windows.Forms.DataObject()

        Select Case mnActiveFontList
            Case FontListSelection.InstalledFonts
                oFF = ctlInstalledFonts.SelectedFont

            Case FontListSelection.FontFiles
                oFF = ctlFontFiles.SelectedFont

            Case FontListSelection.FontGroups
                oFF = ctlFontGroups.SelectedFont
        End Select

        If oFF Is Nothing Then Return

        sname = oFF.sFullName
        ' @font and @text are placeholders filled below. Example: font "Sample Serif" and text
        ' "Abc" give a span styled font-family:Sample Serif containing Abc.
        sRTFTemplate = "<html><body><span style='font-family:@font'>@text</span></body></html>"

        ' Tabs are matched by lower-cased caption against the TabNameStrings constants, so
        ' renaming a tab's caption without updating those constants makes this match fail.
        Select Case tp.Text.ToLower
            Case TabNameStrings.TAB_SINGLE.ToLower
                sPlainText = CtlTabSingleChar.pCharString
                sRTFText = MakeRtfFragment(sname, sPlainText, oFF)

            Case TabNameStrings.TAB_MULTI.ToLower
                sPlainText = ctlTabMultiChar.pSelectedCharString
                sRTFText = MakeRtfFragment(sname, sPlainText, oFF)

            Case TabNameStrings.TAB_TEXT.ToLower
                sPlainText = ctlTabText.pClipboardText
                sRTFText = MakeRtfFragment(sname, sPlainText, oFF)

            Case TabNameStrings.TAB_KEYBOARD.ToLower
                bmpToCopy = ctlTabKeyboard.ctlKeyboard.pBitmap
                Clipboard.SetImage(bmpToCopy)
                bmpToCopy.Dispose()
                bmpToCopy = Nothing
                Return
            Case TabNameStrings.TAB_FONTINFO.ToLower
                ' The font info tab supplies ready-made RTF and text, so it skips the HTML path
                ' and returns after setting the clipboard.
                sRTFText = CtlTabFontInfo.rtfInfo.Rtf
                sPlainText = CtlTabFontInfo.rtfInfo.Text

                oData.SetData(DataFormats.Text, sPlainText)
                oData.SetData(DataFormats.Rtf, Convert.ToString(sRTFText))

                Clipboard.SetDataObject(oData)

                Return

        End Select

        ' @font is replaced before @text, and both values are inserted as they stand.
        sHTML = sRTFTemplate.Replace("@font", sname)
        sHTML = sHTML.Replace("@text", sPlainText)

        ' MakeClipboardHtmlFragment wraps the HTML page for the clipboard's HTML format; its
        ' result is converted to a string when stored.
        oHTML = MakeClipboardHtmlFragment(sHTML)

        oData.SetData(DataFormats.Text, sPlainText)
        oData.SetData(DataFormats.Html, Convert.ToString(oHTML))

        If sRTFText.Length > 0 Then
            ' The overload with autoConvert False stores the RTF only under the RTF format. RTF is
            ' added only when a fragment was produced, so an unmatched tab yields text and HTML
            ' alone.
            oData.SetData(DataFormats.Rtf, False, sRTFText)
        End If

        Clipboard.SetDataObject(oData)

    End Sub

#End Region


    ''' <summary>
    ''' Writes the window placement, tab order, selected tab index and left panel width to settings,
    ''' then has each font list and each view tab save its own settings.
    ''' </summary>
    Private Sub SaveSettings()
        Dim sTabs As String = GetTabOrderString()

        SettingsUtility.SaveWindowLocation(Me, SettingKey.MainWindowPlacement)

        modGlobals.oGlobal.settings.SetValue(SettingKey.TabOrder, sTabs)
        modGlobals.oGlobal.settings.SetValue(SettingKey.SelectedTab, tabMain.SelectedIndex)

        Me.ctlInstalledFonts.mSaveSettings()


        ctlFontGroups.mSaveSettings()
        Me.ctlFontFiles.mSaveSettings()

        modGlobals.oGlobal.settings.SetValue(SettingKey.leftPanelWidth, pnlLeft.Width)

        CtlTabSingleChar.mSaveSettings()
        ctlTabMultiChar.mSaveSettings()
        ctlTabText.mSaveSettings()

        Me.ctlTabCompareFonts.mSaveSettings()
        ctlTabCompareSelected.mSaveSettings()

    End Sub

    ''' <summary>
    ''' Reverses SaveSettings. Tab order is restored before the selected index so that the saved
    ''' index refers to the same page order it was taken from.
    ''' </summary>
    Private Sub RestoreSettings()
        SettingsUtility.RestoreWindowLocation(Me, SettingKey.MainWindowPlacement)
        RestoreTabOrder()

        tabMain.SelectedIndex = modGlobals.oGlobal.settings.GetInt(SettingKey.SelectedTab)

        Me.ctlInstalledFonts.mRestoreSettings()

        Me.ctlFontFiles.mRestoreSettings()


        ctlFontGroups.mRestoreSettings()
        pnlLeft.Width = modGlobals.oGlobal.settings.GetInt(SettingKey.leftPanelWidth)

        CtlTabSingleChar.mRestoreSettings()
        ctlTabMultiChar.mRestoreSettings()
        ctlTabText.mRestoreSettings()

        Me.ctlTabCompareFonts.mRestoreSettings()
        ctlTabCompareSelected.mRestoreSettings()

    End Sub

#Region " Menu handlers "

    ''' <summary>
    ''' One handler serves the File menu and the print context-menu events of all three font tabs.
    ''' Pending messages are processed first so the menu closes before printing. Printer
    ''' availability is rechecked afterwards.
    ''' </summary>
    Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click, ctlFontFiles.emnuPrint_Click, _
         ctlInstalledFonts.emnuPrint_Click, ctlFontGroups.emnuPrint_Click
        Application.DoEvents()
        PrintFonts()
        CheckForPrinters(Me)

    End Sub

    ''' <summary>
    ''' Processes pending messages so the menu closes before the folder read and print begin.
    ''' </summary>
    Private Sub mnuFilePrintAllFontsInFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrintAllFontsInFolder.Click
        Application.DoEvents()
        PrintAllFontsInFolder()
    End Sub

    ''' <summary>
    ''' Processes pending messages so the menu closes before the printer dialog opens.
    ''' </summary>
    Private Sub mnuFilePrinterSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrinterSetup.Click
        Application.DoEvents()
        PrinterSetup()

    End Sub

    ''' <summary>
    ''' Serves the File menu and the uninstall context-menu events of all three font tabs,
    ''' processing pending messages before UninstallFonts runs.
    ''' </summary>
    Private Sub mnuFileUninstallFonts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUninstallFonts.Click, ctlFontFiles.emnuUninstall_Click, _
                 ctlInstalledFonts.emnuUninstall_Click, ctlFontGroups.emnuUninstall_Click
        Application.DoEvents()
        UninstallFonts()
    End Sub

#End Region

End Class
End Namespace
