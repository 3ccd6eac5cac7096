Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.IO
Imports LogicNP.FolderViewControl
Imports BrightIdeasSoftware

Imports System.Windows.Forms

Imports lorsarex.TaskDialog

Namespace lorsarex
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "  Private Variables  "

#End Region

#Region "  Uninstall  "

    ''' <summary>
    ''' Uninstall all of the selected fonts.
    ''' This applies to only one font list, but includes
    ''' Installed, Font Files, Font Groups and Font Search
    ''' and their selection checkboxes or highlights.
    ''' </summary>
    ''' <remarks>
    ''' Opens a form to ask the user for their instructions 
    ''' for how to move each font file before uninstalling it.
    ''' </remarks>
    Private Sub UninstallFonts()

        Dim oUninstallFontForm As frmUninstallFonts = Nothing
        Dim sSelectionErrorText As String = ""
        Dim sSelectionErrorCaption As String = ""
        Dim nResponse As DialogResult
        Dim oFontFamilyList As cFontFamilyCollection = Nothing
        Dim oFontFamily As New cFontFamily
        Dim oLV As ListView = Nothing
        Dim ctlFLV As ctlFontListview = Nothing
        Dim nCount As Integer = 0
        Dim oSelectionCounts As cSelectionCounts = Nothing
        Dim bIsCheckbox As Boolean = False
        Dim nFontFileSource As eFontFileSource = eFontFileSource.FromFolder
        Dim sFontFileSourceName As String = ""
        Dim nFontListIndex As Integer
        Dim nSelectionError As DialogResult
        Dim oSelectNext As ListViewItem = Nothing
        Dim bGetItemSelected As Boolean = False
        Dim bThisItemSelected As Boolean = False
        Dim colFilesToCheck As ArrayList = Nothing
        Dim sFontFileName As String = ""
        Dim nSelectionCountTypeKit As Integer = 0
        Dim nSelectionCountMicrosoftStore As Integer = 0
        Dim nSelectionCountUserProfile As Integer = 0

        '  -- select the active font list --

        Dim oSystemFonts As cSystemFonts = oGlobal.pSystemFonts

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts

                oFontFamilyList = oInstalledFonts.pFontList
                oLV = Me.ctlInstalledFonts.ctlFLV.lv
                ctlFLV = Me.ctlInstalledFonts.ctlFLV
                bIsCheckbox = oLV.CheckBoxes
                Me.ctlInstalledFonts.mRefreshSelectionCounts()
                oSelectionCounts = Me.ctlInstalledFonts.pSelectionCounts
                nCount = ctlInstalledFonts.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromFolder
                sFontFileSourceName = ""

            Case eFontListSelection.UninstalledFonts

                oFontFamilyList = oEnumFontFolder.pFontList
                oLV = Me.ctlFontFiles.ctlFLV.lv
                ctlFLV = Me.ctlFontFiles.ctlFLV
                bIsCheckbox = oLV.CheckBoxes
                Me.ctlFontFiles.mRefreshSelectionCounts()
                oSelectionCounts = Me.ctlFontFiles.pSelectionCounts
                nCount = Me.ctlFontFiles.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromFolder
                sFontFileSourceName = Me.ctlFontFiles.pCurrentShortPath

            Case eFontListSelection.FontGroups

                oFontFamilyList = oEnumFontGroup.pFontList
                oLV = ctlFontGroups.ctlFLV.lv
                ctlFLV = ctlFontGroups.ctlFLV
                bIsCheckbox = oLV.CheckBoxes
                ctlFontGroups.mRefreshSelectionCounts()
                oSelectionCounts = ctlFontGroups.pSelectionCounts
                nCount = ctlFontGroups.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromGroups
                sFontFileSourceName = ctlFontGroups.pCurrentShortPath

            Case eFontListSelection.FontSearch

                oFontFamilyList = oEnumFontSearch.pFontList
                oLV = Me.ctlFontSearch.ctlFLV.lv
                ctlFLV = Me.ctlFontSearch.ctlFLV
                bIsCheckbox = oLV.CheckBoxes
                Me.ctlFontSearch.mRefreshSelectionCounts()
                oSelectionCounts = Me.ctlFontSearch.SelectionCounts
                nCount = Me.ctlFontSearch.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromSearch
                sFontFileSourceName = ""

        End Select

        ' When mnActiveFontList matches none of the four cases, both stay Nothing and the method
        ' returns here. oSelectionCounts is dereferenced next, so it must be set in the same case
        ' as these two.
        If IsNothing(oFontFamilyList) = True Or IsNothing(oLV) = True Then
            Exit Sub ' erroneous condition
        End If

        '  -- detect whether there are no fonts selected --
        If oSelectionCounts.nTotalSelected = 0 Then

            sSelectionErrorCaption = "There are no fonts selected!"
            sSelectionErrorText = "Please select one or more fonts to uninstall."
            nSelectionError = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                               "", "", "", eTaskDialogButtons.OK, _
                                               eSysIcons.Application, eSysIcons.Application)
            ' This returns before any selection, dialog or list state has changed.
            Exit Sub

        End If

        '  -- detect whether the selected fonts are also installed --
        If oSelectionCounts.nTotalInstalled = 0 Then

            ' In the folder, group or search lists a selection can consist only of uninstalled
            ' files, and there is nothing to remove then.
            sSelectionErrorCaption = "There are no fonts selected!"
            sSelectionErrorText = "None of the selected fonts are currently installed."
            nSelectionError = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                               "", "", "", eTaskDialogButtons.OK, _
                                               eSysIcons.Application, eSysIcons.Application)
            Exit Sub

        End If

        '  -- cancel uninstall of system fonts --
        If oGlobal.Settings.GetBool(SettingKey.ProtectSystemFonts, True) = True Then

            colFilesToCheck = New ArrayList
            For Each oListItem As ListViewItem In oLV.Items

                '  - get item selection status from checkbox or hilite -
                If bIsCheckbox = True Then
                    ' In checkbox mode a row counts as selected when it is checked. A row that is
                    ' only highlighted counts only when pSelectionCount is zero, so highlighting
                    ' stands in for checking only while nothing is checked. The second loop below
                    ' uses the same rule, and both loops must stay in step so that the system-font
                    ' check covers exactly the fonts passed to the dialog.
                    bThisItemSelected = (oListItem.Checked = True) Or ((oListItem.Selected = True) And (nCount = 0))
                Else
                    bThisItemSelected = (oListItem.Selected = True)
                End If

                '  - if the item is selected, add the font file name to the list -
                If bThisItemSelected = True Then

                    nFontListIndex = GetFontFamilyListIndex(oListItem)
                    sFontFileName = oFontFamilyList(nFontListIndex).pFontFile
                    ' Only the lower-cased file name, without its folder, is compared against the
                    ' system font set. For example, C:\Fonts\Arial.TTF becomes arial.ttf.
                    sFontFileName = Path.GetFileName(sFontFileName).ToLower()
                    colFilesToCheck.Add(sFontFileName)

                End If
            Next

            '  - test the list against the system fonts collection -
            oSystemFonts.pFilesToCheck = colFilesToCheck
            ' pFilesToCheck must be assigned before pProtectedCount and pProtectedList are read,
            ' because both are read from the list set here.
            If oSystemFonts.pProtectedCount > 0 Then

                sSelectionErrorCaption = "You are about to uninstall Windows system fonts!"
                sSelectionErrorText = "One or more of the fonts you have selected are used by @windows." & vbCrLf & vbCrLf & _
                    "It is not recommended that you uninstall them." & vbCrLf & vbCrLf
                sSelectionErrorText += oSystemFonts.pProtectedList & vbCrLf
                sSelectionErrorText += "Do you wish to continue?"
                ' The placeholder is replaced only after the whole text is built. Replace swaps
                ' every occurrence, including any inside the appended protected list.
                sSelectionErrorText = sSelectionErrorText.Replace("@windows", fontindex.modUI.GetOSVersionString())
                nSelectionError = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                                   "", "", "", eTaskDialogButtons.YesNo, _
                                                   eSysIcons.Warning, eSysIcons.Application)
                ' Only an explicit No cancels; any other result goes on with the uninstall.
                If nSelectionError = DialogResult.No Then

                    '  - dump font file list -
                    colFilesToCheck = Nothing

                    '  - cancel uninstall, return to font list -
                    Exit Sub

                End If

            End If
            '  - dump font file list -
            colFilesToCheck = Nothing

        End If

        '  -- detect AdobeTypeKit Selected fonts --

        nSelectionCountTypeKit = ctlFLV.pSelectionCountTypeKit

        ' This and the two checks below only warn and do not return. The affected fonts are
        ' skipped when the uninstall list is built.
        If nSelectionCountTypeKit > 0 Then
            '  - warn if selected fonts include TypeKit fonts 
            sSelectionErrorCaption = "One or more of the fonts you have selected are Adobe TypeKit fonts."
            sSelectionErrorText = "These cannot be uninstalled with Printer's Apprentice. " & vbCrLf & vbCrLf
            sSelectionErrorText += "Please use Adobe Creative Cloud to manage your TypeKit fonts."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                               "", "", "", eTaskDialogButtons.OK, _
                                               eSysIcons.Warning, eSysIcons.Application)
        End If

        '  -- detect MicrosoftStore Selected fonts --

        nSelectionCountMicrosoftStore = ctlFLV.pSelectionCountMicrosoftStore

        If nSelectionCountMicrosoftStore > 0 Then
            '  - warn if selected fonts include MicrosoftStore fonts 
            sSelectionErrorCaption = "One or more of the fonts you have selected are Microsoft Store fonts."
            sSelectionErrorText = "These cannot be uninstalled with Printer's Apprentice. " & vbCrLf & vbCrLf
            sSelectionErrorText += "Please use Windows Settings or the Microsoft Store to manage these fonts."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                               "", "", "", eTaskDialogButtons.OK, _
                                               eSysIcons.Warning, eSysIcons.Application)
        End If

        '  -- detect Current-User Selected fonts --

        nSelectionCountUserProfile = ctlFLV.pSelectionCountUserProfile

        If nSelectionCountUserProfile > 0 Then
            '  - warn if selected fonts include Current-User fonts 
            sSelectionErrorCaption = "One or more of the fonts you have selected are installed in the current Windows User Profile."
            sSelectionErrorText = "These cannot be uninstalled with Printer's Apprentice. " & vbCrLf & vbCrLf
            sSelectionErrorText += "Please use Windows Control Panel to manage these fonts."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                               "", "", "", eTaskDialogButtons.OK, _
                                               eSysIcons.Warning, eSysIcons.Application)
        End If

        '  -- exit if no selected installed fonts remain that can be uninstalled here --
        If oSelectionCounts.nTotalInstalled - (nSelectionCountTypeKit + nSelectionCountMicrosoftStore + nSelectionCountUserProfile) <= 0 Then

            ' This counts the selected installed fonts that this program can remove. For example,
            ' 4 installed selected minus (1 TypeKit + 2 Store + 1 user profile) = 0, so nothing
            ' would reach the dialog and the method returns. The three warnings above have already
            ' been shown by then.
            Exit Sub

        End If

        '  -- find the closest unselected font to select afterwards --
        oSelectNext = SelectClosestUnselectedItem(oLV)

        '  -- configure the uninstall font options form
        oUninstallFontForm = New frmUninstallFonts
        ' The next item to select was found above, while the selection was still intact. After
        ' SelectNoFonts runs, the selection needed to find it is gone.
        oUninstallFontForm.pHostForm = Me
        oUninstallFontForm.pHostFontFamilyCollection = oFontFamilyList
        oUninstallFontForm.pHostListView = oLV
        oUninstallFontForm.pFontFileSourceName = sFontFileSourceName
        oUninstallFontForm.pFontFileSource = nFontFileSource

        '  -- create and configure each font to uninstall --

        oUninstallFontForm.pFontsToUninstall.Clear()

        ' This second pass must come before SelectNoFonts, because that call clears the checks and
        ' highlights this loop reads. Each row's selection state is worked out again here instead
        ' of reusing the first pass, which ran only when ProtectSystemFonts was on.
        For Each oListItem As ListViewItem In oLV.Items

            '  - get item selection status from checkbox or hilite -
            If bIsCheckbox = True Then
                bThisItemSelected = (oListItem.Checked = True) Or ((oListItem.Selected = True) And (nCount = 0))
            Else
                bThisItemSelected = (oListItem.Selected = True)
            End If

            '  - get item font reference and add to list
            If bThisItemSelected = True Then

                nFontListIndex = GetFontFamilyListIndex(oListItem)

                ' These three skips match the warnings shown above. Such fonts still count in
                ' nTotalInstalled but are never handed to the dialog.
                If oFontFamilyList(nFontListIndex).pIsTypeKit = True Then Continue For ' don't move AdobeTypeKit fonts
                If oFontFamilyList(nFontListIndex).pIsMicrosoftStore = True Then Continue For ' don't move WindowsStore fonts
                If oFontFamilyList(nFontListIndex).pIsCurrentUser = True Then Continue For ' don't move CurrentUser fonts

                ' The uninstall list gets the result of Clone rather than the collection entry
                ' itself. The SameNameInstalled branch below edits the paths on that returned
                ' object.
                oFontFamily = CType(oFontFamilyList(nFontListIndex).Clone, cFontFamily)

                ' -- add the font to uninstall, and add an adjusted target font file if needed --
                Select Case oFontFamily.pInstallStatus.NumericValue
                    Case cFontInstallStatus.StatusValue.Installed
                        '  - add the font as is because it is installed here. -
                        oUninstallFontForm.pFontsToUninstall.Add(oFontFamily)
                    Case cFontInstallStatus.StatusValue.SameNameInstalled
                        '  - set the target file with the same name as the system file and add the font because there is an other file with the same name installed
                        oFontFamily.pFontFile = ChangePathForFileName(oFontFamily.pFontFile, oGlobal.SystemFontFolder)
                        oFontFamily.sMetricFile = ChangePathForFileName(oFontFamily.sMetricFile, oGlobal.SystemFontFolder)
                        oUninstallFontForm.pFontsToUninstall.Add(oFontFamily)
                    ' Selected fonts that are not installed are dropped without a message. The
                    ' nTotalInstalled check above guarantees at least one installed font was
                    ' selected.
                    Case cFontInstallStatus.StatusValue.NotInstalled
                        '  - do not add font to uninstall list
                End Select
            End If
        Next

        '  -- deselect any selected fonts in the listview to be uninstalled --
        SelectNoFonts(False)

        '  -- discover whether we are moving a current font and let it release its resources --
        ctlFontFiles.UninstallCurrentFont()
        ' Both the folder and group controls are told, whatever list is active, before the dialog
        ' moves any file.
        ctlFontGroups.UninstallCurrentFont()

        '  -- load the font move list form to fill the list
        CenterFormToParent(Me, oUninstallFontForm)
        nResponse = oUninstallFontForm.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' its result has been read.
        oUninstallFontForm.Dispose()
        oUninstallFontForm = Nothing

        '  -- discover whether we originally moved the current font and tell it to react --
        ctlFontFiles.InstallCurrentFont()
        ctlFontGroups.InstallCurrentFont()

        '  -- select the closest unselected font --

        If nResponse = DialogResult.Cancel Then

            ' On Cancel the active list is redrawn from its saved selection in
            ' moFontSelectionArray, which is indexed by the eFontListSelection value.
            RefreshFontViews(moFontSelectionArray(mnActiveFontList), True, True, eFontListSelection.None)

        Else

            ' Every result other than Cancel, including OK, lands here and moves the selection to
            ' the next font.
            If IsNothing(oSelectNext) = False Then
                ' -- select the next item because the current one was uninstalled
                oSelectNext.EnsureVisible()
                oSelectNext.Selected = True
            Else
                ' -- if the next item does not exist, then select the first item because the last item was uninstalled
                SelectFirstFont()
            End If

        End If

        '  -- update any relevant statistics for the current font list --

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts

                Me.ctlInstalledFonts.mRefreshSelectionCounts()
                Me.ctlInstalledFonts.mUpdateStatusBar()

            Case eFontListSelection.UninstalledFonts

                Me.ctlFontFiles.mRefreshSelectionCounts()
                Me.ctlFontFiles.mUpdateStatusBar()

            Case eFontListSelection.FontGroups

                ctlFontGroups.mRefreshSelectionCounts()
                ctlFontGroups.mUpdateStatusBar()

            Case eFontListSelection.FontSearch

                Me.ctlFontSearch.mRefreshSelectionCounts()
                Me.ctlFontSearch.mUpdateStatusBar()

        End Select

        RefreshFontViews(moFontSelectionArray(mnActiveFontList), True, True, eFontListSelection.None)

        '  -- refresh the font search results after uninstalling --
        If nResponse = DialogResult.OK Then
            '  - clear the search what were found for uninstalled fonts in installed folder
            If mnActiveFontList = eFontListSelection.FontSearch Then
                ' After an OK from the search tab, the results are rebuilt because the entries
                ' found may refer to files the dialog has just moved.
                RefreshFonts()
            End If
        End If

        oSystemFonts = Nothing

    End Sub

    ''' <summary>
    ''' Uninstall a single font with the specified index.
    ''' This applies to only one font list, but includes
    ''' Installed, Font Files, Font Groups and Font Search
    ''' and their selection checkboxes or highlights.
    ''' </summary>
    ''' <remarks>
    ''' Opens a form to ask the user for their instructions 
    ''' for how to move the font file before uninstalling it.
    ''' </remarks>
    Private Sub UninstallSingleFont(pListViewIndex As Integer)

        Dim oUninstallFontForm As frmUninstallFonts = Nothing
        Dim olv As ObjectListView = Nothing
        Dim oItem As OLVListItem = Nothing
        Dim oLVI As ListViewItem = Nothing
        Dim oFontFamilyList As cFontFamilyCollection = Nothing
        Dim oFontFamily As New cFontFamily
        Dim nFontFileSource As eFontFileSource = eFontFileSource.FromFolder
        Dim sFontFileSourceName As String = ""
        Dim nFontListIndex As Integer = -1
        Dim colFilesToCheck As ArrayList = Nothing
        Dim sFontFileName As String = ""
        Dim sSelectionErrorCaption As String = Nothing
        Dim sSelectionErrorText As String = Nothing
        Dim nSelectionError As DialogResult
        Dim nResponse As DialogResult

        '  -- select the active font list --

        Dim oSystemFonts As cSystemFonts = oGlobal.pSystemFonts

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts

                oFontFamilyList = oInstalledFonts.pFontList
                olv = Me.ctlInstalledFonts.ctlFLV.lv
                nFontFileSource = eFontFileSource.FromFolder
                sFontFileSourceName = ""

            Case eFontListSelection.UninstalledFonts

                oFontFamilyList = oEnumFontFolder.pFontList
                olv = Me.ctlFontFiles.ctlFLV.lv
                nFontFileSource = eFontFileSource.FromFolder
                sFontFileSourceName = Me.ctlFontFiles.pCurrentShortPath

            Case eFontListSelection.FontGroups

                oFontFamilyList = oEnumFontGroup.pFontList
                olv = ctlFontGroups.ctlFLV.lv
                nFontFileSource = eFontFileSource.FromGroups
                sFontFileSourceName = ctlFontGroups.pCurrentShortPath

            Case eFontListSelection.FontSearch

                oFontFamilyList = oEnumFontSearch.pFontList
                olv = Me.ctlFontSearch.ctlFLV.lv
                nFontFileSource = eFontFileSource.FromSearch
                sFontFileSourceName = ""

        End Select

        '  -- get the font family object to uninstall --

        oItem = CType(olv.Items.Item(pListViewIndex), OLVListItem)
        ' pListViewIndex is a row position in the list view. GetFontFamilyListIndex gives the
        ' position used to index oFontFamilyList.
        nFontListIndex = GetFontFamilyListIndex(oItem)
        ' This is a copy of the collection's object, so path edits below leave the list intact.
        oFontFamily = CType(oFontFamilyList(nFontListIndex).Clone, cFontFamily)

        '  -- cancel uninstall of system fonts --
        If oGlobal.Settings.GetBool(SettingKey.ProtectSystemFonts, True) = True Then

            ' The global system font set is created on demand here if it is missing.
            If oSystemFonts Is Nothing Then oSystemFonts = New cSystemFonts
            colFilesToCheck = New ArrayList

            '  - add the font file name to the list -

            sFontFileName = oFontFamily.pFontFile
            sFontFileName = Path.GetFileName(sFontFileName).ToLower()
            ' As in the multi-font path, only the lower-cased bare file name is tested.
            colFilesToCheck.Add(sFontFileName)

            '  - test the list against the system fonts collection -

            oSystemFonts.pFilesToCheck = colFilesToCheck
            If oSystemFonts.pProtectedCount > 0 Then

                sSelectionErrorCaption = "You are about to uninstall Windows system fonts!"
                sSelectionErrorText = "One or more of the fonts you have selected are used by @windows." & vbCrLf & vbCrLf & _
                    "It is not recommended that you uninstall them." & vbCrLf & vbCrLf
                sSelectionErrorText += oSystemFonts.pProtectedList & vbCrLf
                sSelectionErrorText += "Do you wish to continue?"
                sSelectionErrorText = sSelectionErrorText.Replace("@windows", fontindex.modUI.GetOSVersionString())
                nSelectionError = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, sSelectionErrorText, _
                                                   "", "", "", eTaskDialogButtons.YesNo, _
                                                   eSysIcons.Warning, eSysIcons.Application)
                If nSelectionError = DialogResult.No Then

                    '  - dump font file list -
                    colFilesToCheck = Nothing

                    ' if user has selected No, cancel uninstall of a font; return to font list.
                    Exit Sub

                End If

            End If
            '  - dump font file list -
            colFilesToCheck = Nothing

        End If

        '  -- find the closest unselected font to select afterwards --
        oLVI = SelectClosestUnselectedItem(olv)

        '  -- configure the uninstall font options form
        oUninstallFontForm = New frmUninstallFonts
        oUninstallFontForm.pHostForm = Me
        oUninstallFontForm.pHostFontFamilyCollection = oFontFamilyList
        oUninstallFontForm.pHostListView = olv
        oUninstallFontForm.pFontFileSourceName = sFontFileSourceName
        oUninstallFontForm.pFontFileSource = nFontFileSource

        '  -- create and configure the font to uninstall --

        oUninstallFontForm.pFontsToUninstall.Clear()

        Select Case oFontFamily.pInstallStatus.NumericValue
            Case cFontInstallStatus.StatusValue.Installed
                '  - add the font as is because it is installed here. -
                oUninstallFontForm.pFontsToUninstall.Add(oFontFamily)
            Case cFontInstallStatus.StatusValue.SameNameInstalled
                '  - set the target file with the same name as the system file and add the font because there is an other file with the same name installed
                oFontFamily.pFontFile = ChangePathForFileName(oFontFamily.pFontFile, oGlobal.SystemFontFolder)
                oFontFamily.sMetricFile = ChangePathForFileName(oFontFamily.sMetricFile, oGlobal.SystemFontFolder)
                oUninstallFontForm.pFontsToUninstall.Add(oFontFamily)
            Case cFontInstallStatus.StatusValue.NotInstalled
                ' there is nothing to do: do not add font to uninstall list
        End Select

        '  -- deselect any selected fonts in the listview to be uninstalled --
        ' The focus leaves the title panel's link first: deselecting clears its links, and Mono
        ' looks up the focused link again when the focus moves on to the dialog.
        olv.Focus()
        SelectNoFonts(False)

        '  -- discover whether we are moving a current font and let it release its resources --
        ctlFontFiles.UninstallCurrentFont()
        ctlFontGroups.UninstallCurrentFont()

        '  -- load the font move list form to fill the list
        CenterFormToParent(Me, oUninstallFontForm)
        nResponse = oUninstallFontForm.ShowDialog()
        ' A modal form is not disposed on close, so it is disposed here.
        oUninstallFontForm.Dispose()
        oUninstallFontForm = Nothing

        '  -- discover whether we originally moved the current font and tell it to react --
        ctlFontFiles.InstallCurrentFont()
        ctlFontGroups.InstallCurrentFont()

        '  -- select the closest unselected font --

        If nResponse = DialogResult.Cancel Then

            ' On Cancel the list is restored from its saved selection.
            RefreshFontViews(moFontSelectionArray(mnActiveFontList), True, True, eFontListSelection.None)

        Else

            If IsNothing(oLVI) = False Then
                ' -- select the next item because the current one was uninstalled
                oLVI.EnsureVisible()
                oLVI.Selected = True
            Else
                ' -- if the next item does not exist, then select the first item because the last item was uninstalled
                SelectFirstFont()
            End If

        End If


        '  -- update any relevant statistics for the current font list --

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts

                Me.ctlInstalledFonts.mRefreshSelectionCounts()
                Me.ctlInstalledFonts.mUpdateStatusBar()

            Case eFontListSelection.UninstalledFonts

                Me.ctlFontFiles.mRefreshSelectionCounts()
                Me.ctlFontFiles.mUpdateStatusBar()

            Case eFontListSelection.FontGroups

                ctlFontGroups.mRefreshSelectionCounts()
                ctlFontGroups.mUpdateStatusBar()

            Case eFontListSelection.FontSearch

                Me.ctlFontSearch.mRefreshSelectionCounts()
                Me.ctlFontSearch.mUpdateStatusBar()

        End Select

        RefreshFontViews(moFontSelectionArray(mnActiveFontList), True, True, eFontListSelection.None)

    End Sub

#End Region

#Region "  Install  "

    ''' <summary>
    ''' Install a single font.
    ''' This should only apply from the uninstalled font lists:
    ''' Font Files, Font Groups and Font Search.
    ''' It should be a list item to install.
    ''' </summary>
    ''' <param name="pListViewIndex">The index of the list item to install.</param>
    ''' <remarks>
    ''' Open a dialog to ask the user for their instructions 
    ''' for how to move the font file before installing it.
    ''' </remarks>
    Private Sub InstallSingleFont(pListViewIndex As Integer)

        Dim oInstallFontForm As frmInstallFonts = Nothing
        Dim oFontFamily As cFontFamily = Nothing
        Dim oFontFamilyList As cFontFamilyCollection = Nothing
        Dim nFontListIndex As Integer = -1
        Dim olv As ObjectListView = Nothing
        Dim oItem As OLVListItem = Nothing
        Dim nFontFileSource As eFontFileSource = eFontFileSource.FromFolder
        Dim sFontFileSourceName As String = ""
        Dim bSourceIsRemovableDrive As Boolean = False
        Dim nResponse As DialogResult

        Select Case mnActiveFontList

            ' Installed fonts have nothing to install, so this call is ignored for that list.
            Case eFontListSelection.InstalledFonts

                ' do nothing: this method does not apply to the installed list
                ' Thus it cannot install a single font.
                Exit Sub

            Case eFontListSelection.UninstalledFonts

                olv = Me.ctlFontFiles.ctlFLV.lv
                oFontFamilyList = oEnumFontFolder.pFontList
                ' GetAttributes returns a flag set; masking with NODE_IS_REMOVABLE and converting
                ' to Boolean tests that single bit. A tree node must be selected here.
                bSourceIsRemovableDrive = CBool(CInt(Me.ctlFontFiles.lvTree.SelectedNode.GetAttributes(LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)) And LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)
                nFontFileSource = eFontFileSource.FromFolder
                sFontFileSourceName = Me.ctlFontFiles.pCurrentShortPath

            Case eFontListSelection.FontGroups

                olv = ctlFontGroups.ctlFLV.lv
                oFontFamilyList = oEnumFontGroup.pFontList
                bSourceIsRemovableDrive = CBool(CInt(ctlFontGroups.lvTree.SelectedNode.GetAttributes(LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)) And LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)
                nFontFileSource = eFontFileSource.FromGroups
                sFontFileSourceName = ctlFontGroups.pCurrentShortPath

            Case eFontListSelection.FontSearch

                olv = Me.ctlFontSearch.ctlFLV.lv
                oFontFamilyList = oEnumFontSearch.pFontList
                ' Search results come from no single tree node, so they are never treated as being
                ' on a removable drive.
                bSourceIsRemovableDrive = False
                nFontFileSource = eFontFileSource.FromSearch
                sFontFileSourceName = ""

        End Select

        '  -- detect whether no font is listed --
        If olv.Items.Count = 0 Then
            ' An empty list returns before pListViewIndex is used. A non-empty list does not check
            ' the index range.
            Exit Sub
        End If

        oInstallFontForm = New frmInstallFonts
        oInstallFontForm.pHostForm = Me
        oInstallFontForm.pEnumFonts = oInstalledFonts
        oInstallFontForm.pHostFontFamilyCollection = oFontFamilyList
        oInstallFontForm.pHostListView = olv
        oInstallFontForm.pFontFileSourceName = sFontFileSourceName
        oInstallFontForm.pFontFileSource = nFontFileSource
        oInstallFontForm.pSourceIsRemovableDrive = bSourceIsRemovableDrive

        '  -- create and configure the font to install --

        oInstallFontForm.pFontsToInstall.Clear()

        oItem = CType(olv.Items.Item(pListViewIndex), OLVListItem)
        nFontListIndex = GetFontFamilyListIndex(oItem)

        oFontFamily = oFontFamilyList(nFontListIndex)
        ' The font is passed on whatever its install status. Only the multi-font path filters to
        ' NotInstalled.
        oInstallFontForm.pFontsToInstall.Add(oFontFamily)

        '  -- install the selected font --

        CenterFormToParent(Me, oInstallFontForm)
        nResponse = oInstallFontForm.ShowDialog

        oInstallFontForm.Dispose()
        oInstallFontForm = Nothing

        If nResponse = DialogResult.OK Then
            '  -- display the font if the font is installed --

            oItem = CType(olv.Items.Item(pListViewIndex), OLVListItem)
            nFontListIndex = GetFontFamilyListIndex(oItem)
            oFontFamily = oFontFamilyList(nFontListIndex)

            ctlTabSingleChar.pFontFamily = oFontFamily
            ctlTabMultiChar.pFontFamily = oFontFamily
            ctlTabText.pFontFamily = oFontFamily
            Me.ctlTabKeyboard.pFontFamily = oFontFamily
            Me.ctlTabFontInfo.pFontFamily = oFontFamily

        End If

    End Sub

    ''' <summary>
    ''' Install all of the selected fonts.
    ''' This should only apply from the uninstalled font lists:
    ''' Font Files, Font Groups and Font Search.
    ''' It should be a list item to install.
    ''' </summary>
    ''' <remarks>
    ''' Open a dialog to ask the user for their instructions 
    ''' for how to move each font file before installing it.
    ''' </remarks>
    Private Sub InstallFonts()

        Dim oInstallFontForm As frmInstallFonts = Nothing
        Dim oFontFamilyList As cFontFamilyCollection = Nothing
        Dim oFontFamily As cFontFamily = Nothing
        Dim olv As ObjectListView = Nothing
        Dim oLVI As OLVListItem = Nothing
        Dim nFontListIndex As Integer = -1
        Dim nFontCount As Integer = 0
        Dim sSelectionErrorText As String = ""
        Dim sSelectionErrorCaption As String = ""
        Dim nSelectionError As DialogResult
        Dim nSelectionCount As Integer = 0
        Dim nCount As Integer = 0
        Dim bIsOkToInstall As Boolean = False
        Dim oSelectionCounts As cSelectionCounts = Nothing
        Dim nResponse As DialogResult
        Dim nFontFileSource As eFontFileSource = eFontFileSource.FromFolder
        Dim sFontFileSourceName As String = ""
        Dim bSourceIsRemovableDrive As Boolean = False
        Dim bIsCheckbox As Boolean = False
        Dim bGetItemSelected As Boolean = False

        '  -- select the active font list --

        Select Case mnActiveFontList

            Case eFontListSelection.InstalledFonts

                ' Installing starts from the folder, group or search lists only, so the installed
                ' list just explains this and returns.
                sSelectionErrorCaption = "No fonts are selected."
                sSelectionErrorText = "Please use the Font Files or Font Groups tabs to select which fonts to install."
                nSelectionError = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sSelectionErrorCaption, _
                    sSelectionErrorText, "", "", "", _
                    eTaskDialogButtons.OK, eSysIcons.Application, eSysIcons.Application)
                Exit Sub

            Case eFontListSelection.UninstalledFonts

                oFontFamilyList = oEnumFontFolder.pFontList
                olv = Me.ctlFontFiles.ctlFLV.lv
                bIsCheckbox = olv.CheckBoxes
                bSourceIsRemovableDrive = CBool(CInt(Me.ctlFontFiles.lvTree.SelectedNode.GetAttributes(LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)) And LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)
                ' nCount is read before mRefreshSelectionCounts runs. Only oSelectionCounts
                ' reflects the refresh.
                nCount = Me.ctlFontFiles.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromFolder
                sFontFileSourceName = Me.ctlFontFiles.pCurrentShortPath
                Me.ctlFontFiles.mRefreshSelectionCounts()
                oSelectionCounts = Me.ctlFontFiles.pSelectionCounts

            Case eFontListSelection.FontGroups

                oFontFamilyList = oEnumFontGroup.pFontList
                olv = ctlFontGroups.ctlFLV.lv
                bIsCheckbox = olv.CheckBoxes
                bSourceIsRemovableDrive = CBool(CInt(ctlFontGroups.lvTree.SelectedNode.GetAttributes(LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)) And LogicNP.FolderViewControl.NodeAttributes.NODE_IS_REMOVABLE)
                nCount = ctlFontGroups.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromGroups
                sFontFileSourceName = ctlFontGroups.pCurrentShortPath
                ctlFontGroups.mRefreshSelectionCounts()
                oSelectionCounts = ctlFontGroups.pSelectionCounts

            Case eFontListSelection.FontSearch

                oFontFamilyList = oEnumFontSearch.pFontList
                olv = Me.ctlFontSearch.ctlFLV.lv
                bIsCheckbox = olv.CheckBoxes
                bSourceIsRemovableDrive = False
                nCount = Me.ctlFontSearch.ctlFLV.pSelectionCount
                nFontFileSource = eFontFileSource.FromSearch
                sFontFileSourceName = ""
                Me.ctlFontSearch.mRefreshSelectionCounts()
                oSelectionCounts = Me.ctlFontSearch.ctlFLV.pSelectionCounts

        End Select

        If IsNothing(oFontFamilyList) = True Or IsNothing(olv) = True Then
            Exit Sub ' erroneous condition
        End If

        '  -- detect whether there are no fonts selected --
        If oSelectionCounts.nTotalSelected = 0 Then

            sSelectionErrorText = "Please select one or more fonts to install."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "No fonts are selected.", _
                                               sSelectionErrorText, "", "", "", _
                                               eTaskDialogButtons.OK, eSysIcons.Application, eSysIcons.Application)

            Exit Sub

        End If

        ' For example, 3 selected of which 3 are Installed or SameNameInstalled gives nUninstalled
        ' = 0, so there is nothing to install.
        If oSelectionCounts.nTotalSelected > 0 And oSelectionCounts.nUninstalled = 0 Then

            sSelectionErrorText = "The selected fonts are already installed."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "Cannot install fonts.", _
                                               sSelectionErrorText, "", "", "", _
                                               eTaskDialogButtons.OK, eSysIcons.Application, eSysIcons.Application)

            Exit Sub

        End If

        '  -- detect whether there are any (invisible) installed fonts checked --
        If (oSelectionCounts.nInstalled > 0 Or oSelectionCounts.nSameNameInstalled > 0) And oSelectionCounts.nUninstalled > 0 Then

            ' For example, with 5 selected and 2 installed, the text reads "5 font files are
            ' selected." followed by "2 fonts are already installed." IIf picks the singular only
            ' when the count is exactly 1.
            sSelectionErrorText = oSelectionCounts.nTotalSelected.ToString & " font files are selected." & vbCrLf
            sSelectionErrorText += oSelectionCounts.nTotalInstalled & " " & IIf(oSelectionCounts.nTotalInstalled = 1, _
                "font is ", "fonts are ") & "already installed." & vbCrLf & vbCrLf
            sSelectionErrorText += "Only the uninstalled fonts will be installed." & vbCrLf & vbCrLf
            sSelectionErrorText += "Do you wish to continue?"
            nSelectionError = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, "Some fonts are already installed.", _
                                               sSelectionErrorText, "", "", "", _
                                               eTaskDialogButtons.YesNo, eSysIcons.Application, eSysIcons.Application)
            ' Only No cancels; the dialog then receives just the NotInstalled fonts.
            If nSelectionError = DialogResult.No Then

                Exit Sub

            End If

        End If

        '  -- configure the install font options form
        oInstallFontForm = New frmInstallFonts
        oInstallFontForm.pHostForm = Me
        oInstallFontForm.pEnumFonts = oInstalledFonts
        oInstallFontForm.pHostFontFamilyCollection = oFontFamilyList
        oInstallFontForm.pHostListView = olv
        oInstallFontForm.pFontFileSourceName = sFontFileSourceName
        oInstallFontForm.pFontFileSource = nFontFileSource
        oInstallFontForm.pSourceIsRemovableDrive = bSourceIsRemovableDrive

        '  -- create and configure each font to install --

        oInstallFontForm.pFontsToInstall.Clear()

        For Each oListItem As ListViewItem In olv.Items

            ' This is reset for every row, so an earlier row's result never carries over.
            bIsOkToInstall = False

            '  - get item selection status from checkbox or hilite -
            If bIsCheckbox = True Then
                ' This uses the same rule as the uninstall loops: checked rows count, and
                ' highlighted rows count only while pSelectionCount is zero.
                bGetItemSelected = (oListItem.Checked = True) Or ((oListItem.Selected = True) And (nCount = 0))
            Else
                bGetItemSelected = (oListItem.Selected = True)
            End If

            '  - get item font reference and add to list
            If bGetItemSelected = True Then

                nFontListIndex = GetFontFamilyListIndex(oListItem)
                oFontFamily = oFontFamilyList(nFontListIndex)

                ' only add to InstallList if the status is correct
                bIsOkToInstall = (oFontFamily.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.NotInstalled)

                If bIsOkToInstall = True Then
                    oInstallFontForm.pFontsToInstall.Add(oFontFamily)
                Else
                    ' Do not install fonts that do not have the NotInstalled status.
                    Continue For
                End If

            End If
        Next

        '  -- install the selected fonts --

        CenterFormToParent(Me, oInstallFontForm)
        nResponse = oInstallFontForm.ShowDialog
        ' The search results are rebuilt before the form is disposed. Any result other than OK
        ' leaves them as they are.
        If nResponse = DialogResult.OK Then
            '  -- clear the search what were found for uninstalled fonts in installed folder
            If mnActiveFontList = eFontListSelection.FontSearch Then
                RefreshFonts()
            End If
        End If

        oInstallFontForm.Dispose()
        oInstallFontForm = Nothing
    End Sub

#End Region

End Class

End Namespace
