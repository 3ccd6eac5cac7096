' Shows the font files held in EnumFontFolder.FontList as rows of the lvFonts list view and keeps
' the two collections in step as fonts are installed, uninstalled, removed or deleted from disk.
' Each row's Tag holds the position of its family in FontList, and every lookup goes from a row
' through that Tag to the family; the family's nListViewIndex records the row's position in the
' other direction. DeleteFonts checks the selection, asks for confirmation, deletes the font and
' metric files, then removes the rows and families through RemoveListItemFromListView.
' mSaveSettings and mRestoreSettings keep column widths, splitter positions and property-pane
' visibility under separate keys for font-files and font-groups mode.
Option Explicit On

Imports PSTaskDialog
Imports System.ComponentModel

Namespace WelteRia
Partial Public Class ctlFontFiles
    Inherits UserControl

    ' === Events ==========================================================================================


    ' === Functions =======================================================================================
    ' --- Load Font To ListView -------------------------------------------------------------------------
    Public Sub LoadFontToListView(ByVal pFontIndex As Integer)
        ' --- Local Declarations ----------------------------------------------------------------------
        Dim ShowFullPaths As Boolean
        ' Appends one row for FontList entry pFontIndex and stores the row's position back into
        ' the family. The row has the same columns as rows built by LoadFontsToListView.
        Dim lFonts As cFontFamily
        Dim i As Integer
        ' --- Initialize ------------------------------------------------------------------------------
        ShowFullPaths = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        i = -1
        lFonts = Nothing
        ' ---------------------------------------------------------------------------------------------
        lFonts = EnumFontFolder.FontList.Item(pFontIndex)
        Dim lLVI As New ListViewItem
        i += 1
        lLVI.Text = lFonts.sFullName
        lLVI.SubItems.Add(lFonts.sPitchAndFamily)
        ' Paths are shown lowercased; with ShowFullPath off only the file name is kept, so
        ' C:\Fonts\Arial.TTF appears as arial.ttf.
        If ShowFullPaths = True Then
            lLVI.SubItems.Add(lFonts.sFontFile.ToLower)
        Else
            lLVI.SubItems.Add(IO.Path.GetFileName(lFonts.sFontFile).ToLower)
        End If

        lLVI.SubItems.Add(lFonts.sFontFileSize)
        If ShowFullPaths = True Then
            lLVI.SubItems.Add(lFonts.sMetricFile.ToLower)
        Else
            lLVI.SubItems.Add(IO.Path.GetFileName(lFonts.sMetricFile).ToLower)
        End If
        lLVI.SubItems.Add(lFonts.sMetricFileSize)
        ' nIcon is an enum value used directly as the index into the list view's image list.
        lLVI.ImageIndex = CType(lFonts.nIcon, Integer)
        lLVI.Tag = pFontIndex
        lvFonts.Items.Add(lLVI)
        ' IndexOf is used rather than Count - 1, so the stored position is the row's actual place
        ' in Items.
        lFonts.nListViewIndex = lvFonts.Items.IndexOf(lLVI)
    End Sub


    ' --- Mark Fonts As Removed -------------------------------------------------------------------------
    Public Function MarkFontsAsUninstalled(ByVal pFullname As String, ByVal pFileName As String) As Boolean

        Dim lFamily As cFontFamily = Nothing
        Dim Found As Boolean = False
        Dim lItem As ListViewItem
        Dim lIndex As Integer


        ' Only the file name part is compared, so a caller may pass a full path or a bare name;
        ' the family's sFontFile is stripped the same way below.
        pFileName = IO.Path.GetFileName(pFileName)

        ' The loop does not stop at the first hit: every row whose full name and file name both
        ' match, ignoring case, is reset, and Found reports whether at least one did.
        For Each lItem In lvFonts.Items
            lIndex = CType(lItem.Tag, Integer)
            lFamily = _EnumFontFolder.FontList.Item(lIndex)

            If pFullname.ToUpper = lFamily.sFullName.ToUpper And _
                pFileName.ToUpper = IO.Path.GetFileName(lFamily.sFontFile).ToUpper Then
                lFamily.bInstalled = False
                ' The family's nIcon and the row image both go back to nOriginalIcon, undoing the
                ' icon change made by MarkFontsAsInstalledByIndex and
                ' MarkFontsAsInstalledByFilename.
                lFamily.nIcon = lFamily.nOriginalIcon
                lFamily.nInstallStatus.NumericValue = FontInstallStatus.StatusValue.NotInstalled
                lItem.ImageIndex = lFamily.nOriginalIcon

                Found = True
            End If
        Next

        ' Refresh repaints the list so the changed images show at once.
        lvFonts.Refresh()

        Return Found

    End Function

    ' --- Remove ListItem from FontList --------------------------------------------------------------
    Public Function RemoveListItemFromListView(ByVal pFontFile As String) As Boolean

        Dim lItem As ListViewItem
        Dim lIndex As Integer
        Dim lFamily As cFontFamily
        Dim lName As String

        ' Stays False when no row's file name matches.
        RemoveListItemFromListView = False
        For Each lItem In lvFonts.Items
            lIndex = CType(lItem.Tag, Integer)
            lFamily = _EnumFontFolder.FontList.Item(lIndex)

            lName = IO.Path.GetFileName(lFamily.sFontFile)
            pFontFile = IO.Path.GetFileName(pFontFile)

            ' Matching compares file names only, ignoring case and folder, so among files with the
            ' same name in different folders the first in list order is the one removed.
            If lName.ToLower = pFontFile.ToLower Then
                EnumFontFolder.FontList.Remove(lFamily)
                lvFonts.Items.Remove(lItem)
                lvFonts.Refresh()
                RemoveListItemFromListView = True
                ' Leaving the loop right after Remove matters: the For Each enumerates
                ' lvFonts.Items, which has just changed, and only the first match is removed.
                Exit For
            End If
        Next


    End Function

    ' --- Remove ListItem from FontList --------------------------------------------------------------
    Public Function RemoveListItemFromListView(ByVal nIndex As Integer) As Boolean
        'Pass in the listview index of the item to remove (Item.Index)

        RemoveListItemFromListView = False

        ' -----------------
        Dim lItem As ListViewItem
        Dim lIndex As Integer
        Dim lFamily As cFontFamily

        ' The row's Tag, not nIndex, locates the family in FontList.
        lItem = lvFonts.Items.Item(nIndex)

        lIndex = CType(lItem.Tag, Integer)
        lFamily = _EnumFontFolder.FontList.Item(lIndex)

        ' Both the family and the row are removed so the two collections stay in step; the result
        ' is True whenever no exception is thrown, as there is no not-found path.
        EnumFontFolder.FontList.Remove(lFamily)
        lvFonts.Items.Remove(lItem)
        lvFonts.Refresh()

        RemoveListItemFromListView = True

    End Function


    ' === Functions =======================================================================================
    ' --- Mark Fonts As Installed By Index ----------------------------------------------------
    Public Function MarkFontsAsInstalledByIndex(ByVal pIndex As Integer, _
                                        ByVal pFontManager As cFontManager) As Boolean

        ' --- Local Declarations ----------------------------------------------------------------------/
        Dim lItem As ListViewItem = Nothing
        Dim lFamily As cFontFamily = Nothing

        MarkFontsAsInstalledByIndex = True

        ' An index past the last row returns False without changing anything; any index that
        ' passes this check ends with True.
        If pIndex > lvFonts.Items.Count - 1 Then Return False
        lItem = lvFonts.Items(pIndex)
        ' The row is scrolled into view, given image 5 and unchecked, so it drops out of
        ' lvFonts.CheckedItems for later batch actions.
        lItem.EnsureVisible()
        lItem.ImageIndex = 5
        lItem.Checked = False

        lFamily = _EnumFontFolder.FontList.Item(CType(lItem.Tag, Integer))

        With lFamily
            .bInstalled = True
            .nIcon = FontDocumentIcon.TVB_WINDOWS
            ' Status follows the manager's target option: leave-in-place gives Installed, any
            ' other option gives SameNameInstalled.
            If pFontManager.TargetOption = FontInstallTargetOption.nLeaveInPlace Then
                .nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed
            Else
                .nInstallStatus.NumericValue = FontInstallStatus.StatusValue.SameNameInstalled
            End If
            ' The INI entry and value are copied from the font manager, so the manager must
            ' already hold them for this font when this is called.
            .sIniEntry = pFontManager.sIniEntry
            .sIniValue = pFontManager.sIniValue
        End With

        Return True


    End Function


    ''' <summary>
    ''' Makes the same changes to the family as MarkFontsAsInstalledByIndex, but finds it by file
    ''' name and leaves the row's image and check box alone; returns True only if a row matched.
    ''' </summary>
    Public Function MarkFontsAsInstalledByFilename(ByVal pFileName As String, _
                                       ByVal pFontManager As cFontManager) As Boolean

        ' --- Local Declarations ----------------------------------------------------------------------/
        Dim lItem As ListViewItem
        Dim lFamily As cFontFamily = Nothing

        MarkFontsAsInstalledByFilename = False

        ' --- Get File Names --------------------------------------------------------------------------
        pFileName = IO.Path.GetFileName(pFileName)
        ' --- Find Matching Font ----------------------------------------------------------------------
        For Each lItem In lvFonts.Items
            lFamily = _EnumFontFolder.FontList.Item(CType(lItem.Tag, Integer))
            ' File names are compared without folder and case; only the first matching row is
            ' marked, then the loop ends.
            If pFileName.ToUpper = IO.Path.GetFileName(lFamily.sFontFile).ToUpper Then
                With lFamily
                    .bInstalled = True
                    .nIcon = FontDocumentIcon.TVB_WINDOWS
                    If pFontManager.TargetOption = FontInstallTargetOption.nLeaveInPlace Then
                        .nInstallStatus.NumericValue = FontInstallStatus.StatusValue.Installed
                    Else
                        .nInstallStatus.NumericValue = FontInstallStatus.StatusValue.SameNameInstalled
                    End If
                    .sIniEntry = pFontManager.sIniEntry
                    .sIniValue = pFontManager.sIniValue
                End With
                MarkFontsAsInstalledByFilename = True

                Exit For
            End If
        Next

    End Function

    ' === Functions =======================================================================================
    ' --- Delete Fonts ----------------------------------------------------------------------------------
    Public Sub DeleteFonts()
        ' --- Local Declarations ----------------------------------------------------------------------
        Dim lStrArray As Array
        Dim lFonts As ArrayList
        Dim lLVIs As ArrayList  ' listviewitems; these get the list of removed fonts from EnumFonts
        Dim lDeleted As Boolean
        Dim lDeletedMetric As Boolean
        Dim lCaption As String
        Dim lTitle As String = ""
        Dim lText As String = ""
        Dim lResult As DialogResult
        Dim lFamily As cFontFamily
        Dim lException As frmException
        Dim lListViewItem As ListViewItem
        Dim lListViewItemClosest As ListViewItem
        Dim lFileC As Boolean

        Dim lFontFile As String = ""
        Dim lMetricFile As String = ""
        Dim lFailedDeletion As String = ""

        Dim lSelected As Integer
        Dim lInstalled As Integer
        Dim lStackTrace As String = ""
        Dim lErrMessage As String = ""
        Dim lListViewIdxClosest As Integer

        Dim lFontCount As Integer

        ' --- Initialize ------------------------------------------------------------------------------
        lCaption = ""
        ' lSelected counts checked rows; when it is zero the highlighted row is used instead, and
        ' this decides both the dialog text and which rows are deleted later.
        lSelected = lvFonts.CheckedItems.Count
        lListViewItemClosest = Nothing
        lDeleted = False
        lDeletedMetric = False
        lInstalled = 0

        lFontCount = lvFonts.Items.Count
        ' An empty list only shows an information box and changes nothing.
        If lFontCount = 0 Then
            lCaption = "This folder is empty."
            lTitle = "There are no fonts in this folder to delete."
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            lResult = cTaskDialog.MessageBox( _
                oGlobal.appName, _
                lCaption, _
                lTitle, _
                "", _
                "", _
                "", _
                eTaskDialogButtons.OK, _
                eSysIcons.Question, _
                eSysIcons.Information)
        Else

            ' Counts are refreshed first so nInstalled reflects the current checks; if any chosen
            ' font is installed the whole delete is refused before confirmation is asked.
            mRefreshSelectionCounts()
            lInstalled = _SelectionCounts.nInstalled
            If lInstalled > 0 Then
                lCaption = _
                  "Printer's Apprentice cannot delete installed fonts."
                lTitle = _
                  "One or more of the selected fonts is installed and in use by Windows and cannot be deleted. " & _
                  "Use the Uninstall Fonts button on the File menu to uninstall the fonts."
                cTaskDialog.ForceEmulationMode = True
                cTaskDialog.UseToolWindowOnXP = False
                lResult = cTaskDialog.MessageBox( _
                    oGlobal.appName, _
                    lCaption, _
                    lTitle, _
                    "", _
                    "", _
                    "", _
                    eTaskDialogButtons.OK, _
                    eSysIcons.Question, _
                    eSysIcons.Information)
                Exit Sub
            End If


            ' to keep on hand to restore font list
            ' we change this to the index in the list view before the file is removed
            ' after the file is removed, if the list view is not empty, we set the ListViewItemClosest
            ' index in the listview. That points to the next file - as close as possible to the one that
            ' was selected before. 
            ' So many files are deleted all at once (not one at at time)as if from the result of a 
            ' query, this is the next closest item index.
            Select Case True
                ' With nothing checked the first highlighted row stands in, and with no
                ' highlighted row either the method returns silently. lListViewIdxClosest here
                ' holds a FontList position taken from the row's Tag, not a list view index.
                Case lSelected = 0
                    If lvFonts.SelectedItems.Count = 0 Then Exit Sub
                    lListViewIdxClosest = CType(lvFonts.SelectedItems.Item(0).Tag, Integer)
                    lFamily = _EnumFontFolder.FontList.Item(lListViewIdxClosest)
                    lFontFile = lFamily.sFontFile
                    lMetricFile = lFamily.sMetricFile
                    lText = lFontFile & ControlChars.NewLine & ControlChars.NewLine
                    lText = lText & "Click Yes to delete the font file."
                    lTitle = "Are you sure you want to delete this font file? "

                    lFamily = Nothing
                Case lSelected = 1
                    lListViewIdxClosest = CType(lvFonts.CheckedItems.Item(0).Tag, Integer)
                    lFamily = _EnumFontFolder.FontList.Item(lListViewIdxClosest)
                    lFontFile = lFamily.sFontFile
                    lMetricFile = lFamily.sMetricFile
                    lText = lFontFile & ControlChars.NewLine & ControlChars.NewLine
                    lText = lText & "Click Yes to delete the font file."
                    lTitle = "Are your sure you want to delete this font file? "

                    lFamily = Nothing
                ' For several checked rows only the count is shown, e.g. three checked rows give
                ' "3 fonts are selected."
                Case lSelected > 1
                    lTitle = "Are you sure you want to delete these font files? "
                    lText = lSelected & " fonts are selected. " & ControlChars.NewLine & ControlChars.NewLine
                    lText = lText & "Click Yes to delete the font files."
            End Select

            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            lResult = cTaskDialog.MessageBox( _
                oGlobal.appName, _
                lTitle, _
                lText, _
                "", _
                "", _
                "", _
                eTaskDialogButtons.YesNo, _
                eSysIcons.Question, _
                eSysIcons.Information)

            ' Only No cancels; the dialog offers only Yes and No.
            If lResult = Windows.Forms.DialogResult.No Then
                Exit Sub


            End If

            ' The row to select afterwards is taken before any rows are removed, since rows vanish
            ' in the loop below.
            lListViewItemClosest = SelectClosestUnselectedItem(lvFonts)
            UninstallCurrentFont()

            _ParentForm.SelectNoFonts(False)
            _ParentForm.Cursor = Cursors.WaitCursor

            lFonts = New ArrayList
            lLVIs = New ArrayList

            ' --- Suspend Layout ----------------------------------------------------------------------
            _ParentForm.ctlTabCompareFonts.SuspendLayout()
            ' Both compare tabs are held from relayout while their entries for the files being
            ' deleted are removed, and resumed once collection ends.
            _ParentForm.ctlTabCompareSelected.SuspendLayout()
            ' ---- Get All Font File Names ------------------------------------------------------------
            For Each lListViewItem In lvFonts.Items
                ' In VB And binds tighter than Or, so a row is taken if it is checked, or if it is
                ' highlighted while nothing is checked, matching the choice made for the dialog.
                If lListViewItem.Checked = True Or _
                    lListViewItem.Selected = True And _
                    lSelected = 0 Then
                    lListViewIdxClosest = CType(lListViewItem.Tag, Integer)
                    lFamily = _EnumFontFolder.FontList.Item(lListViewIdxClosest)
                    lFontFile = lFamily.sFontFile
                    lMetricFile = lFamily.sMetricFile
                    ' Font and metric paths travel together as one "font|metric" string, and the
                    ' row is added to lLVIs at the same position, so index k in both lists refers
                    ' to the same font.
                    lFonts.Add(lFontFile & "|" & lMetricFile)
                    lLVIs.Add(lListViewItem)
                    lFileC = _ParentForm.ctlTabCompareFonts.RemoveEntryByFileName(lFontFile)
                    lFileC = _ParentForm.ctlTabCompareSelected.RemoveEntryByFileName(lFontFile)

                    lFamily = Nothing
                End If
            Next

            ' --- Remove Font File Data -------------------------------------------------------------/
            _ParentForm.ctlTabCompareFonts.ResumeLayout()
            _ParentForm.ctlTabCompareSelected.ResumeLayout()
            ' lListViewIdxClosest is reused here as the position in lFonts and lLVIs.
            For lListViewIdxClosest = 0 To lFonts.Count - 1

                lDeleted = False
                lDeletedMetric = False
                lErrMessage = ""
                lStackTrace = ""

                ' Splitting on "|" gives two parts: "c:\fonts\a.pfb|c:\fonts\a.pfm" yields both
                ' paths, while "c:\fonts\b.ttf|" yields an empty metric path.
                lStrArray = Split(CStr(lFonts.Item(lListViewIdxClosest)), "|")

                lFontFile = CStr(lStrArray(0))
                lMetricFile = CStr(lStrArray(1))

                ' An empty path counts as deleted, so a font with no metric file needs only its
                ' font file removed to pass the check below.
                If lFontFile.Length > 0 Then
                    Try
                        IO.File.Delete(lFontFile)
                        lDeleted = True
                    Catch ex As Exception
                        lDeleted = False
                        lErrMessage = ex.Message
                        lStackTrace = ex.StackTrace
                        lFailedDeletion = lFontFile
                    End Try
                Else
                    lDeleted = True
                End If

                If lMetricFile.Length > 0 Then
                    Try
                        IO.File.Delete(lMetricFile)
                        lDeletedMetric = True
                    Catch ex As Exception
                        lDeletedMetric = False
                        lErrMessage = ex.Message
                        lStackTrace = ex.StackTrace
                        lFailedDeletion = lMetricFile
                    End Try
                Else
                    lDeletedMetric = True
                End If

                ' The row is removed only when both files are gone; its current Index is read from
                ' the stored ListViewItem because earlier removals in this loop shift positions.
                If lDeleted = True And lDeletedMetric = True Then
                    lListViewItem = CType(lLVIs.Item(lListViewIdxClosest), ListViewItem)  ' delete each file from ListViewItem
                    RemoveListItemFromListView(lListViewItem.Index)
                Else
                    ' On a failure an exception dialog names the last file that could not be
                    ' deleted and control jumps to Complete, so the fonts after it are neither
                    ' deleted nor removed from the list, while files already deleted stay deleted.
                    lCaption = "Error deleting font file."
                    lTitle = "Printer's Apprentice could not delete the following file: " & ControlChars.NewLine & ControlChars.NewLine & lFailedDeletion & "."
                    lException = New frmException(lCaption, lTitle, "ctlFontFiles.mnuDelete_Click()", lErrMessage, lStackTrace)
                    lException.ShowDialog()
                    lException = Nothing

                    GoTo Complete

                End If

            Next

' Complete is reached after both a normal end and a failure: it reselects the remembered row,
' falls back to the first row, or tells the parent there are no fonts when the list is empty.
Complete:
            If lvFonts.Items.Count > 0 Then
                If IsNothing(lListViewItemClosest) = False Then
                    lListViewItemClosest.Selected = True
                    lListViewItemClosest.EnsureVisible()
                Else
                    lvFonts.Items.Item(0).Selected = True
                    lvFonts.Items.Item(0).EnsureVisible()
                End If
            Else
                _ParentForm.SelectNoFonts()
            End If

            ' Cached totals are recomputed from the list view before the status bar is redrawn.
            _FontCount = lvFonts.Items.Count
            _SelectionCount = lvFonts.CheckedItems.Count

            UpdateStatusBar()
            _ParentForm.Cursor = Cursors.Default

        End If

    End Sub

    ' --- Save Settings ---------------------------------------------------------------------------------
    Public Sub mSaveSettings()
        ' --- Set Values ------------------------------------------------------------------------------
        Select Case _Mode
            ' Each mode has its own keys, so font-files widths and splitter positions never
            ' overwrite font-groups ones. Columns 0 to 5 are name, family, font file, font file
            ' size, metric file and metric file size, with the metric columns stored under the
            ' ResourceFile keys.
            Case FontListSelection.nFontFiles
                oGlobal.Settings.SetValue(SettingKey.fontfilesColNameWidth, lvFonts.Columns.Item(0).Width())
                oGlobal.Settings.SetValue(SettingKey.fontfilesColFamilyWidth, lvFonts.Columns.Item(1).Width())
                oGlobal.Settings.SetValue(SettingKey.fontfilesColFontFileWidth, lvFonts.Columns.Item(2).Width())
                oGlobal.Settings.SetValue(SettingKey.fontfilesColFontFileSizeWidth, lvFonts.Columns.Item(3).Width())
                oGlobal.Settings.SetValue(SettingKey.fontfilesColResourceFileWidth, lvFonts.Columns.Item(4).Width())
                oGlobal.Settings.SetValue(SettingKey.fontfilesColResourceFileSizeWidth, lvFonts.Columns.Item(5).Width())
                ' Panel2Collapsed is inverted so the stored flag is True when the property sheet
                ' is shown.
                Dim lVisible As Boolean = Not spcBottom.Panel2Collapsed
                oGlobal.Settings.SetValue(SettingKey.fontfilesPropertySheetVisible, lVisible)
                oGlobal.Settings.SetValue(SettingKey.fontfilesSplitterTopPos, spcMain.SplitterDistance())
                oGlobal.Settings.SetValue(SettingKey.fontfilesSplitterBottomPos, spcBottom.SplitterDistance())
            Case FontListSelection.nFontGroups
                ' In font-groups mode nothing is saved while pnlBadPath is visible, unless
                ' IsDevEnvironment returns True.
                If pnlBadPath.Visible = True And IsDevEnvironment() = False Then Exit Sub
                oGlobal.Settings.SetValue(SettingKey.fontgroupsColNameWidth, lvFonts.Columns.Item(0).Width())
                oGlobal.Settings.SetValue(SettingKey.fontgroupsColFamilyWidth, lvFonts.Columns.Item(1).Width())
                oGlobal.Settings.SetValue(SettingKey.fontgroupsColFontFileWidth, lvFonts.Columns.Item(2).Width())
                oGlobal.Settings.SetValue(SettingKey.fontgroupsColFontFileSizeWidth, lvFonts.Columns.Item(3).Width())
                oGlobal.Settings.SetValue(SettingKey.fontgroupsColResourceFileWidth, lvFonts.Columns.Item(4).Width())
                oGlobal.Settings.SetValue(SettingKey.fontgroupsColResourceFileSizeWidth, lvFonts.Columns.Item(5).Width())
                Dim lVisible As Boolean = Not spcBottom.Panel2Collapsed
                oGlobal.Settings.SetValue(SettingKey.fontgroupsPropertySheetVisible, lVisible)
                oGlobal.Settings.SetValue(SettingKey.fontgroupsSplitterTopPos, spcMain.SplitterDistance())
                oGlobal.Settings.SetValue(SettingKey.fontgroupsSplitterBottomPos, spcBottom.SplitterDistance())
        End Select

    End Sub

    ' --- Restore Settings ------------------------------------------------------------------------------
    Public Sub mRestoreSettings()
        ' --- Local Declarations ----------------------------------------------------------------------
        Dim lMyPos As Integer = 0
        Dim lParentForm As frmMain = Nothing
        Try
            ' Nothing is restored unless the control sits on a frmMain: another form type makes
            ' the cast throw, which is swallowed, and no form gives Nothing; both cases end at the
            ' check below.
            lParentForm = CType(FindForm(), frmMain)
        Catch ex As Exception
        End Try

        If IsNothing(lParentForm) = True Then
            Exit Sub
        End If

        ' --- Set Values ------------------------------------------------------------------------------
        Select Case _Mode
            Case FontListSelection.nFontFiles

                lvFonts.Columns.Item(0).Width() = oGlobal.Settings.GetInt(SettingKey.fontfilesColNameWidth)
                lvFonts.Columns.Item(1).Width() = oGlobal.Settings.GetInt(SettingKey.fontfilesColFamilyWidth)
                lvFonts.Columns.Item(2).Width() = oGlobal.Settings.GetInt(SettingKey.fontfilesColFontFileWidth)
                lvFonts.Columns.Item(3).Width() = oGlobal.Settings.GetInt(SettingKey.fontfilesColFontFileSizeWidth)
                lvFonts.Columns.Item(4).Width() = oGlobal.Settings.GetInt(SettingKey.fontfilesColResourceFileWidth)
                lvFonts.Columns.Item(5).Width() = oGlobal.Settings.GetInt(SettingKey.fontfilesColResourceFileSizeWidth)

                ' The View menu checks follow column widths, a zero width meaning the column is
                ' hidden, so the resource-columns item is checked when either metric column has
                ' any width.
                If lvFonts.Columns(4).Width > 0 Or lvFonts.Columns(5).Width > 0 Then
                    lParentForm.mnuViewFontFilesResourceCols.Checked = True
                Else
                    lParentForm.mnuViewFontFilesResourceCols.Checked = False
                End If

                If lvFonts.Columns(1).Width > 0 Then
                    lParentForm.mnuViewFontFilesFontFamilyCol.Checked = True
                Else
                    lParentForm.mnuViewFontFilesFontFamilyCol.Checked = False
                End If

                ' Font properties pane in bottom splitter 
                Dim lVisible As Boolean = oGlobal.Settings.GetBool(SettingKey.fontfilesPropertySheetVisible, True)
                ' GetBool defaults to True here, so with no stored value the property pane is
                ' shown.
                spcBottom.Panel2Collapsed = Not lVisible
                If IsNothing(lParentForm) = False Then
                    lParentForm.mnuViewFontFilesFontProperties().Checked = lVisible
                End If
                '
                ' Top splitter
                lMyPos = oGlobal.Settings.GetInt(SettingKey.fontfilesSplitterTopPos)
                ' Zero is taken as no stored position. SplitterDistance throws when the value does
                ' not fit the current size, and such a value is ignored, keeping the existing
                ' position.
                If lMyPos <> 0 Then
                    Try
                        spcMain.SplitterDistance = lMyPos
                    Catch ex As Exception
                    End Try
                End If

                ' Bottom splitter
                lMyPos = oGlobal.Settings.GetInt(SettingKey.fontfilesSplitterBottomPos)
                If lMyPos <> 0 Then
                    Try
                        spcBottom.SplitterDistance = lMyPos
                    Catch ex As Exception
                    End Try
                End If

                ' Fixing Panel1 of the main splitter and Panel2 of the bottom one keeps those
                ' panes' sizes when the control is resized, so the restored distances hold.
                spcMain.FixedPanel = FixedPanel.Panel1
                spcBottom.FixedPanel = FixedPanel.Panel2

            ' Font-groups mode repeats the same steps with its own keys and menu items.
            Case FontListSelection.nFontGroups

                lvFonts.Columns.Item(0).Width() = oGlobal.Settings.GetInt(SettingKey.fontgroupsColNameWidth)
                lvFonts.Columns.Item(1).Width() = oGlobal.Settings.GetInt(SettingKey.fontgroupsColFamilyWidth)
                lvFonts.Columns.Item(2).Width() = oGlobal.Settings.GetInt(SettingKey.fontgroupsColFontFileWidth)
                lvFonts.Columns.Item(3).Width() = oGlobal.Settings.GetInt(SettingKey.fontgroupsColFontFileSizeWidth)
                lvFonts.Columns.Item(4).Width() = oGlobal.Settings.GetInt(SettingKey.fontgroupsColResourceFileWidth)
                lvFonts.Columns.Item(5).Width() = oGlobal.Settings.GetInt(SettingKey.fontgroupsColResourceFileSizeWidth)

                If lvFonts.Columns(4).Width > 0 Or lvFonts.Columns(5).Width > 0 Then
                    lParentForm.mnuViewFontGroupsResourceCols.Checked = True
                Else
                    lParentForm.mnuViewFontGroupsResourceCols.Checked = False
                End If

                If lvFonts.Columns(1).Width > 0 Then
                    lParentForm.mnuViewFontGroupsFontFamilyCol.Checked = True
                Else
                    lParentForm.mnuViewFontGroupsFontFamilyCol.Checked = False
                End If

                ' Font properties pane in bottom splitter 
                Dim lVisible As Boolean = oGlobal.Settings.GetBool(SettingKey.fontgroupsPropertySheetVisible, True)
                spcBottom.Panel2Collapsed = Not lVisible
                If IsNothing(lParentForm) = False Then
                    lParentForm.mnuViewFontGroupsFontProperties().Checked = lVisible
                End If
                '
                ' Top splitter
                lMyPos = oGlobal.Settings.GetInt(SettingKey.fontgroupsSplitterTopPos)
                If lMyPos <> 0 Then
                    Try
                        spcMain.SplitterDistance = lMyPos
                    Catch
                    End Try
                End If

                ' Bottom splitter
                lMyPos = oGlobal.Settings.GetInt(SettingKey.fontgroupsSplitterBottomPos)
                If lMyPos <> 0 Then

                    Try
                        spcBottom.SplitterDistance = lMyPos
                    Catch
                    End Try
                End If


                spcMain.FixedPanel = FixedPanel.Panel1
                spcBottom.FixedPanel = FixedPanel.Panel2

        End Select
    End Sub


    ''' <summary>
    ''' Rebuilds every row from FontList in one batch; each Tag is the family's position in
    ''' FontList, counted by i from 0.
    ''' </summary>
    Private Sub LoadFontsToListView()
        ' --- Local Declarations ----------------------------------------------------------------------
        Dim lFamily As cFontFamily
        Dim i As Integer
        Dim lCount As Integer
        Dim ShowFullPath As Boolean

        ' --- Initialize ------------------------------------------------------------------------------
        ShowFullPath = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        Dim lParentForm As frmMain = Nothing

        ' The cast has no guard, so this only works while the control is on a frmMain.
        lParentForm = CType(FindForm(), frmMain)

        _ToolstripProgressBar = lParentForm.tsProgress
        _ToolstripLabel = lParentForm.tsLabel2
        ' The label's current text is saved so it can be put back once loading ends.
        _ToolstripPrevText = lParentForm.tsLabel2.Text


        i = -1


        lCount = EnumFontFolder.FontList.Count
        ' --- Set Prev Value ---------------------------------------------------------------
        _ToolstripLabel.Text = "Adding fonts to list..."
        _ToolstripLabel.Visible = True
        _ToolstripProgressBar.Value = 0
        _ToolstripProgressBar.Visible = True
        ' Rows are cleared before building so Tags and list positions both start from 0.
        lvFonts.Items.Clear()

        For Each lFamily In EnumFontFolder.FontList
            Dim lLVI As New ListViewItem
            i += 1
            lLVI.Text = lFamily.sFullName
            lLVI.SubItems.Add(lFamily.sPitchAndFamily)
            If ShowFullPath = True Then
                lLVI.SubItems.Add(lFamily.sFontFile.ToLower)
            Else
                lLVI.SubItems.Add(IO.Path.GetFileName(lFamily.sFontFile).ToLower)
            End If
            lLVI.SubItems.Add(lFamily.sFontFileSize)

            If ShowFullPath = True Then
                lLVI.SubItems.Add(lFamily.sMetricFile.ToLower)
            Else
                lLVI.SubItems.Add(IO.Path.GetFileName(lFamily.sMetricFile).ToLower)
            End If
            lLVI.SubItems.Add(lFamily.sMetricFileSize)
            lLVI.ImageIndex = CType(lFamily.nIcon, Integer)
            lLVI.Tag = i
            ' Rows collect in _ListItems and go in with one AddRange, so the list view updates
            ' once rather than per font; the buffer is emptied afterwards for the next load.
            _ListItems.Add(lLVI)

        Next
        lvFonts.Items.AddRange(CType(_ListItems.ToArray(GetType(ListViewItem)), ListViewItem()))
        _ListItems.Clear()

        ' A second pass stores each row's final Index in its family, read after AddRange so it
        ' reflects the order the list view actually holds.
        For Each lItem As ListViewItem In lvFonts.Items
            i = CType(lItem.Tag, Integer)
            lFamily = _EnumFontFolder.FontList.Item(i)
            lFamily.nListViewIndex = lItem.Index
        Next

        If lvFonts.Items.Count > 0 Then
            lvFonts.Items.Item(0).Selected = True
        End If


        _ToolstripLabel.Text = _ToolstripPrevText
        _ToolstripProgressBar.Visible = False
    End Sub

    ' --- BackgroundWorker --------------------------------------------------------------------------
    Private Sub bwLoadFontsToListview()
        ' Builds rows like LoadFontsToListView but hands each one to AddListViewItem as it is
        ' made; Tag again holds the FontList position starting at 0.
        Dim i As Integer = -1
        Dim lPercentDone As Integer = 0
        Dim lCount As Integer = _EnumFontFolder.FontList.Count
        Dim ShowFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)

        For Each lFamily As cFontFamily In _EnumFontFolder.FontList
            Dim lLVI As New ListViewItem
            i += 1
            lLVI.Text = lFamily.sFullName

            If ShowFullPath = True Then
                lLVI.SubItems.Add(lFamily.sFontFile.ToLower)
            Else
                lLVI.SubItems.Add(IO.Path.GetFileName(lFamily.sFontFile).ToLower)
            End If
            lLVI.SubItems.Add(lFamily.sFontFileSize)

            If ShowFullPath = True Then
                lLVI.SubItems.Add(lFamily.sMetricFile.ToLower)
            Else
                lLVI.SubItems.Add(IO.Path.GetFileName(lFamily.sMetricFile).ToLower)
            End If
            lLVI.SubItems.Add(lFamily.sMetricFileSize)
            lLVI.ImageIndex = CType(lFamily.nIcon, Integer)
            lLVI.Tag = i
            AddListViewItem(lLVI)
            ' lPercentDone is i as a percentage of lCount; e.g. i = 49 of 200 gives CInt(24.5) =
            ' 24, as CInt rounds halves to even.
            lPercentDone = CInt((i / lCount) * 100)

        Next


    End Sub
    ''' <summary>
    ''' Runs the row building when the worker starts.
    ''' </summary>
    Private Sub bwBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim b As BackgroundWorker = CType(sender, BackgroundWorker)
        bwLoadFontsToListview()


    End Sub

    ''' <summary>
    ''' Moves the toolstrip progress bar to the percentage in the event arguments.
    ''' </summary>
    Private Sub bwBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        _ToolstripProgressBar.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' After the worker ends, selects the first row if there is one, puts back the label text held
    ''' in _ToolstripPrevText, hides the progress bar and refreshes the status bar.
    ''' </summary>
    Private Sub bwBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

        If lvFonts.Items.Count > 0 Then
            lvFonts.Items.Item(0).Selected = True
        End If
        _ToolstripLabel.Text = _ToolstripPrevText
        _ToolstripProgressBar.Visible = False
        UpdateStatusBar()
    End Sub

    Private Sub AddListViewItem(ByVal pLI As ListViewItem)
        ' A call from a thread other than the one that owns lvFonts returns without adding the
        ' row; only calls on the owning thread reach Add.
        If lvFonts.InvokeRequired Then Exit Sub

        lvFonts.Items.Add(pLI)

    End Sub


    ' === Handlers ========================================================================================
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        ' Menu clicks are passed on as the control's own events, so the code hosting the control
        ' handles the selection.
        RaiseEvent eMnuSelectAll_Click(sender, e)
    End Sub
    Private Sub mnuSelectFontName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFontName.Click
        RaiseEvent emnuSelectFontName_Click(sender, e)
    End Sub
    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectNone.Click
        RaiseEvent emnuSelectNone_Click(sender, e)
    End Sub

End Class
End Namespace
