Imports System.IO
Imports System.Collections.ObjectModel
Imports ueManager


Namespace WelteRia
''' <summary>
''' User control that lists installed fonts, one row per entry in EnumFonts.FontList. Each row's Tag
''' holds that entry's index, and every lookup below relies on it.
''' </summary>
Public Class ctlInstalledFonts

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to it. It must be assigned through
    ''' EnumFonts before ReadFonts runs.
    ''' </summary>
    Private WithEvents _EnumFonts As cEnumFonts
    Private _ParentForm As frmMain
    Private _SelectedFont As cFontFamily
    ''' <summary>
    ''' Picks the progress UI during enumeration: Initial reports to _Splash, Refresh to _Progress.
    ''' </summary>
    Private _ReadMode As FontReadMode = FontReadMode.Initial

    Private _FontInfoPanel As New cFontInfoPanel
    Private _Logger As cLogger = Nothing

    Private _FontPropertiesVisible As Boolean = True
    Private _IsMassSelecting As Boolean = False
    Private _HeaderImageList As New ImageList
    Private _FontCount As Integer = 0
    ''' <summary>
    ''' Number of checked rows. ItemCheck adjusts it by one per change, and bulk operations recount
    ''' it from CheckedItems.
    ''' </summary>
    Private _SelectionCount As Integer = 0
    Private _SelectionCounts As New cSelectionCounts

    Private _Progress As frmRefreshFonts
    Private _Splash As frmSplash

    Public Event eControlLoading(ByVal pMessage As String)
    Public Event FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily)
    Public Event FontCheckChanged(ByVal pLI As ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean)
    Public Event PropertyPanelClosed()

    Public Event emnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFontName_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleRegular_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleBold_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleBoldItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFormatTrueType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFormatOpenType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFormatType1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyDecorative_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyMonospaced_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySansSerif_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySerif_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyScript_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySymbol_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)


    Private Sub ctlInstalledFonts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If the host form is not a frmMain, the cast exception is swallowed and _ParentForm
            ' stays Nothing.
            _ParentForm = CType(Me.FindForm(), frmMain)
        Catch ex As Exception
        End Try

        RaiseEvent eControlLoading("Loading Installed Fonts interface")

        ' Image order matters: index 0 is the ascending arrow, index 1 the descending one.
        _HeaderImageList.Images.Add(My.Resources.sort_up)
        _HeaderImageList.Images.Add(My.Resources.sort_down)
        ' Overrides the designer value of False so the grid can show its command links.
        Me.PropertyGrid.CommandsVisibleIfAvailable = True
        Me.PropertyGrid.SelectedObject = _FontInfoPanel

        Me.lvInstalled.SmallImageList = modImageList.GetSmallImageList()
        Me.lvInstalled.LargeImageList = modImageList.GetLargeImageList()

        'hide the resource columns at load time

        Me.lvInstalled.Columns(4).Width = 0
        Me.lvInstalled.Columns(5).Width = 0
    End Sub

    Private Sub ctlInstalledFonts_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged

        ' UpdateStatusBar needs a frmMain host with oStatus, so it is skipped in the dev
        ' environment and while the control is hidden.
        If modUtility.IsDevEnv Then Exit Sub

        If Not Me.Visible Then Exit Sub

        Me.UpdateStatusBar()

    End Sub

    Public Property pLogger() As cLogger
        Get
            Return _Logger
        End Get
        Set(ByVal value As cLogger)
            _Logger = value
        End Set
    End Property

    Public Property FontPropertiesVisible() As Boolean
        Get
            Return _FontPropertiesVisible
        End Get
        Set(ByVal pVisible As Boolean)
            ' The designer fixes Panel2, so the grid keeps its height when the control resizes.
            Me.SplitContainer.Panel2Collapsed = Not pVisible
            _FontPropertiesVisible = pVisible
        End Set
    End Property

    Public Property SplashScreen() As frmSplash
        Get
            Return _Splash
        End Get
        Set(ByVal value As frmSplash)
            _Splash = value
        End Set
    End Property

    Public Property EnumFonts() As cEnumFonts
        Get
            Return _EnumFonts
        End Get
        Set(ByVal value As cEnumFonts)
            _EnumFonts = value
        End Set
    End Property

    Public ReadOnly Property SelectedFont() As cFontFamily
        Get
            Return _SelectedFont
        End Get
    End Property

    Public Property ReadMode() As FontReadMode
        Get
            Return _ReadMode
        End Get
        Set(ByVal value As FontReadMode)
            _ReadMode = value
        End Set
    End Property

    Public ReadOnly Property SelectionCounts() As cSelectionCounts
        Get
            Return _SelectionCounts
        End Get
    End Property

    Public Property IsMassSelecting() As Boolean
        Get
            Return _IsMassSelecting
        End Get
        Set(ByVal value As Boolean)
            _IsMassSelecting = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the list from scratch. Rows are added by FontEnumFamilyCreated while
    ''' _EnumFonts.ReadFonts runs, and ReadMode picks the progress window shown meanwhile.
    ''' </summary>
    Public Sub ReadFonts()

        Dim ParentForm As frmMain = CType(Me.FindForm(), frmMain)

        LogInfo("ctlInstalledFonts.ReadFonts() start", True)

        ' Clearing the rows also discards all checks, which is why _SelectionCount is reset to 0
        ' afterwards.
        Me.lvInstalled.Items.Clear()

        ParentForm.oStatus.State = StatusBarState.ReadingInstalledFonts
        If _ReadMode = FontReadMode.Refresh Then
            ' A fresh progress form is made on each refresh because it is disposed once the read
            ' ends.
            _Progress = New frmRefreshFonts()
            CenterFormToParent(_ParentForm, _Progress)
            _Progress.Owner = Me.FindForm()

            _Progress.DialogMode = frmRefreshFonts.RefreshFontsDlgMode.ReadInstalledFonts
            _Progress.lblCurrentFile.Text = ""
            _Progress.Visible = True
            ' Lets the progress form paint before the enumeration holds the UI thread.
            Application.DoEvents()
        End If

        _EnumFonts.Logger = _Logger
        _EnumFonts.EnableFontSmoothing = True   'enable font smoothing (if enabled in Windows)
        _EnumFonts.ClearFonts()
        _EnumFonts.hWnd = Me.FindForm().Handle
        ' Suspends repainting while one row per font is added, then repaints once at EndUpdate.
        Me.lvInstalled.BeginUpdate()

        'Call the font counting routine to get a count of
        'distinct font names installed.

        _EnumFonts.CountFonts()

        'Call the font enumeration routine. This will cause
        'FontEnumFamilyCreated to fire for every font found

        _EnumFonts.ReadFonts()

        Me.lvInstalled.EndUpdate()

        'sort the fonts alphabetically
        Me.lvInstalled.Sort()

        If _ReadMode = FontReadMode.Refresh Then
            _Progress.Hide()
            _Progress.Dispose()
            Application.DoEvents()
        End If


        Me.FindForm().Activate()

        ParentForm.oStatus.SaveState()
        ParentForm.oStatus.State = StatusBarState.ReadingInstalledFonts

        ' The font count comes from the rows actually added, not from CountFonts.
        _FontCount = Me.lvInstalled.Items.Count
        _SelectionCount = 0

        ParentForm.oStatus.State = StatusBarState.Normal
        UpdateStatusBar()

    End Sub

    ''' <summary>
    ''' Selects the first row that is neither selected nor checked. With MultiSelect off, this
    ''' replaces the current selection. Returns False for an empty list or when every row is
    ''' selected or checked.
    ''' </summary>
    Public Function SelectFirstUnselectedFont() As Boolean

        Dim bYes As Boolean = False

        For Each li As ListViewItem In Me.lvInstalled.Items
            If (Not (li.Selected) And Not (li.Checked)) Then
                li.Selected = True
                bYes = True
                Exit For
            End If
        Next

        Return bYes

    End Function

    Public Function RemoveListItemFromListView _
        (ByVal pFontFile As String, ByVal bComparePath As Boolean) As Boolean

        Dim bYes As Boolean = False
        For Each li As ListViewItem In Me.lvInstalled.Items

            ' Tag holds the row's index into FontList, not a list position.
            Dim nCol As Integer = CInt(li.Tag)
            Dim ff As cFontFamily = Me._EnumFonts.FontList.Item(nCol)

            Dim sFf As String
            If bComparePath = True Then
                'Compare the full paths to the fonts
                sFf = ff.sFontFile
            Else
                'Compare only the filenames
                sFf = Path.GetFileName(ff.sFontFile)
                ' Once reduced to a bare file name, later passes leave pFontFile unchanged.
                pFontFile = Path.GetFileName(pFontFile)
            End If

            ' Case-insensitive comparison. Only the first matching row is removed.
            If sFf.ToLower = pFontFile.ToLower Then
                'remove ff from the enumfont's fontlist() collection
                Me._EnumFonts.FontList.ClearEntry(nCol)
                'remove listviewitem from listview 
                Me.lvInstalled.Items.Remove(li)
                'force a redraw
                Me.lvInstalled.Refresh()
                'done
                bYes = True
                ' The loop must stop here because the Items collection it is enumerating was just
                ' changed.
                Exit For
            End If
        Next

        Return bYes

    End Function

    Public Sub RefreshFontPaths()

        Dim bShowFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)

        For Each li As ListViewItem In Me.lvInstalled.Items

            Dim nCol As Integer = CInt(li.Tag)
            Dim ff As cFontFamily = Me._EnumFonts.FontList.Item(nCol)

            If bShowFullPath Then
                ' SubItems 2 and 4 are the font file and resource file columns. The size columns
                ' are left untouched.
                li.SubItems(2).Text = ff.sFontFile
                li.SubItems(4).Text = ff.sMetricFile
            Else
                li.SubItems(2).Text = Path.GetFileName(ff.sFontFile)
                li.SubItems(4).Text = Path.GetFileName(ff.sMetricFile)
            End If

        Next

    End Sub

    Public Sub SelectFontsByFileName(ByVal pFileName As String, ByVal pScrollIntoView As Boolean)

        'this function is called only when the user selects
        'a font from the treeview

        Dim lb As ListView = Me.lvInstalled
        Dim ffc As cFontFamilyCollection = Me._EnumFonts.FontList
        Dim nCurrentIndex As Integer = -1

        nCurrentIndex = modGeneric.lvSelectByFileName(lb, ffc, pFileName)
        ' The helper returns -1 when no row matches, and then nothing is scrolled.
        If nCurrentIndex > -1 And pScrollIntoView Then
            lb.Items(nCurrentIndex).EnsureVisible()
        End If

        ' Recounted from the list, because the helper may change many checks at once.
        Me._SelectionCount = Me.lvInstalled.CheckedItems.Count
        Me.UpdateStatusBar()

    End Sub
    Public Sub SelectFontsByAttribute(ByVal pAttribute As String)

        'this function is called only when the user invokes a select-by menu option:
        Dim lb As ListView = Me.lvInstalled
        Dim ffc As cFontFamilyCollection = Me._EnumFonts.FontList

        ' The upper-cased value is used only for matching. Only the three format branches pass a
        ' fixed upper-case string, and the others pass pAttribute with its original casing.
        Select Case pAttribute.ToUpper
            Case "ALL", "NONE", "REGULAR", "BOLD", "BOLDITALIC", "ITALIC"
                modGeneric.SelectFontsInListbox(lb, ffc, pAttribute)
            Case "DECORATIVE", "MONOSPACED", "SANSSERIF", "SERIF", "SCRIPT", "SYMBOL"
                modGeneric.SelectFontsInListbox(lb, ffc, pAttribute)
            Case "TRUETYPE"
                modGeneric.SelectFontsInListbox(lb, ffc, "TRUETYPE")
            Case "OPENTYPE"
                modGeneric.SelectFontsInListbox(lb, ffc, "OPENTYPE")
            Case "TYPE1"
                modGeneric.SelectFontsInListbox(lb, ffc, "TYPE1")
            Case Else
                modGeneric.SelectFontsInListbox(lb, ffc, pAttribute)
        End Select

        'refresh count
        Me._SelectionCount = Me.lvInstalled.CheckedItems.Count
        Me.UpdateStatusBar()

    End Sub

    ''' <summary>
    ''' Fills SelectionCounts from the rows the user acts on: the checked rows, or the selected row
    ''' when nothing is checked. CopyFonts uses the same rule.
    ''' </summary>
    Public Sub mRefreshSelectionCounts()

        Dim nNonChecked As Integer = 0
        Dim nChecked As Integer
        Dim nTotal As Integer

        nChecked = Me.lvInstalled.CheckedItems.Count
        Me._SelectionCounts.ResetToZero()
        Me._SelectionCount = Me.lvInstalled.CheckedItems.Count

        For Each li As ListViewItem In Me.lvInstalled.Items
            ' Example: with 3 rows checked, only those 3 are counted. With none checked and 1 row
            ' selected, that 1 row is counted.
            If li.Checked Or (li.Selected And nChecked = 0) Then
                nTotal = CInt(li.Tag)
                Dim ff As cFontFamily = Me._EnumFonts.FontList(nTotal)
                With Me._SelectionCounts
                    .nTotalSelected += 1
                    ' OpenType fonts are split by outline. Type1, Unknown and PrinterDevice count
                    ' as PostScript. A type not listed here adds to nTotalSelected only.
                    Select Case ff.nFontType
                        Case FontType.OpenType
                            If ff.nOutlineType = FontOutlineType.TrueType Then
                                .nTrueTypeOutline += 1
                            Else
                                .nPostScriptOutline += 1
                            End If
                        Case FontType.TrueType : .nTrueTypeOutline += 1
                        Case FontType.Type1, FontType.Unknown, FontType.PrinterDevice
                            .nPostScriptOutline += 1
                    End Select
                    ' A status not listed adds to nTotalSelected only.
                    Select Case ff.nInstallStatus.NumericValue
                        Case FontInstallStatus.StatusValue.Installed : .nInstalled += 1
                        Case FontInstallStatus.StatusValue.SameNameInstalled : .nSameNameInstalled += 1
                        Case FontInstallStatus.StatusValue.Uninstalled : .nUninstalled += 1
                    End Select
                End With
            End If
        Next

    End Sub


    Private Sub FontEnumStart(ByVal pFaceName As String) Handles _EnumFonts.FontEnumStart

        Dim cPointer As Cursor = Me.Cursor

        ' In Initial mode _Splash must have been set through SplashScreen. In Refresh mode
        ' _Progress exists only while ReadFonts runs.
        Select Case _ReadMode
            Case FontReadMode.Initial
                _Splash.lblCurrentFont.Text = pFaceName
                _Splash.lblCurrentFont.Visible = True
                _Splash.lblCurrentFont.Refresh()
                _Splash.RefreshStatusLabels()
            Case FontReadMode.Refresh
                _Progress.lblCurrentFont.Text = pFaceName
                _Progress.lblCurrentFile.Text = ""
                _Progress.lblCurrentFont.Refresh()
        End Select

        ' Keeps the splash or progress window painting, since enumeration runs on the UI thread.
        Application.DoEvents()

        ' Puts back the cursor captured on entry, so any change made during DoEvents does not
        ' stay.
        Me.Cursor = cPointer


    End Sub

    Private Sub FontEnumEnd(ByVal pIndex As Integer, ByVal pTotal As Integer) Handles _EnumFonts.FontEnumEnd

        '  This function fires when the enumeration ends

        Dim cPointer As Cursor = Me.Cursor
        Select Case _ReadMode
            Case FontReadMode.Initial
                _Splash.lblStatus.Text = _
                    "Reading " & FormatNumber(pIndex, 0) & " of " & FormatNumber(pTotal, 0) & " fonts"
                _Splash.lblStatus.Visible = True
                _Splash.lblStatus.Refresh()
                _Splash.RefreshStatusLabels()
            Case FontReadMode.Refresh
                _Progress.lblStatus.Text = _
                    "Reading " & FormatNumber(pIndex, 0) & " of " & FormatNumber(pTotal, 0) & " fonts"
                _Progress.lblStatus.Refresh()
        End Select
        Me.Cursor = cPointer

    End Sub

    ''' <summary>
    ''' Builds one row per font with six columns in the order of the designer's headers: name,
    ''' family, font file, size, resource file, size.
    ''' </summary>
    Private Sub FontEnumFamilyCreated(ByVal pFf As cFontFamily, ByVal pIndex As Integer) Handles _EnumFonts.FontEnumFamilyCreated

        '  This function fires each time a font is enumerated on the system; it's
        '  called by the NEXTFONT function internally inside EnumFontFamiliesEx.

        '  Warning: Do not rely on information contained in the NEWTEXTMETRICEX 
        '           or ENUMLOGFONTEX structs to create the font object: these structs
        '           are unreliable, particularly the font vector header!

        '  Information from NEWTEXTMETRIEX and ENUMLOGFONTEX: the Family, Charset, and PitchAndFamily members

        Dim bShowFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        Dim sDescription As String = ""

        Dim lvi As New ListViewItem
        lvi.Text = pFf.sFullName
        lvi.SubItems.Add(pFf.sPitchAndFamily)
        If bShowFullPath Then
            lvi.SubItems.Add(pFf.sFontFile.ToLower)
        Else
            lvi.SubItems.Add(Path.GetFileName(pFf.sFontFile).ToLower)
        End If
        lvi.SubItems.Add(pFf.sFontFileSize)
        If bShowFullPath Then
            lvi.SubItems.Add(pFf.sMetricFile.ToLower)
        Else
            lvi.SubItems.Add(Path.GetFileName(pFf.sMetricFile).ToLower)
        End If
        lvi.SubItems.Add(pFf.sMetricFileSize)

        lvi.ImageIndex = pFf.nIcon

        ' This index links the row back to its FontList entry.
        lvi.Tag = pIndex
        Me.lvInstalled.Items.Add(lvi)

        If Not IsNothing(_Logger) Then
            _Logger.WriteLine( _
                "Added '" & pFf.sFullName & "' to Installed Fonts tab", False)
        End If

    End Sub

    ''' <summary>
    ''' Updates, in place, the row whose Tag equals pIndex once the font file has been found on
    ''' disk. Every row with that Tag is updated, because the loop does not stop.
    ''' </summary>
    Private Sub FontEnumFontPassTwoFound(ByVal pFf As cFontFamily, ByVal pIndex As Integer) Handles _EnumFonts.FontPassTwoFound

        '  This function fires every time a font file is located on disk.
        '  For linked font files, only the first-listed file (the primary
        '  file) is located by the font enum function.

        Dim bShowFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        Dim sDescription As String = ""

        For Each lvi As ListViewItem In Me.lvInstalled.Items

            If lvi.Tag = pIndex Then
                lvi.ImageIndex = pFf.nIcon
                If bShowFullPath Then
                    lvi.SubItems(2).Text = pFf.sFontFile
                Else
                    lvi.SubItems(2).Text = Path.GetFileName(pFf.sFontFile).ToLower
                End If
                lvi.SubItems(3).Text = pFf.sFontFileSize
                If bShowFullPath Then
                    lvi.SubItems(4).Text = pFf.sMetricFile
                Else
                    lvi.SubItems(4).Text = Path.GetFileName(pFf.sMetricFile).ToLower
                End If
                lvi.SubItems(5).Text = pFf.sMetricFileSize
            End If

        Next

        If Not IsNothing(_Logger) Then
            _Logger.WriteLine( _
                "Added '" & pFf.sFullName & "' on Installed Fonts tab (via FontEnumPassTwo())", False)
        End If

    End Sub


    Private Sub lvInstalled_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvInstalled.ColumnClick
    End Sub

    Private Sub lvInstalled_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvInstalled.SelectedIndexChanged

        Dim sFaceName As String
        Dim nIndexInTag As Integer

        ' With no selection, the previous _SelectedFont and the panel contents are kept.
        If Me.lvInstalled.SelectedItems.Count = 0 Then Exit Sub

        'here, we only count 1 selected item since Me only
        'gets fired when the selection changes, not when the
        'font is checked:

        Dim li As ListViewItem = Me.lvInstalled.SelectedItems(0)

        'get the index to the full font collection:
        nIndexInTag = CInt(li.Tag)
        sFaceName = li.Text

        'get corresponding record:
        Dim ff As cFontFamily = Me._EnumFonts.FontList(nIndexInTag)

        'cache it:
        _SelectedFont = ff

        'now, fire event to main form
        RaiseEvent FontSelectionChanged(sFaceName, Me._SelectedFont)

        'update the menu
        Me.mnuSelectFontName.Text = _
            "Select '" & Me._SelectedFont.sFaceName & "' Fonts"


        Me._FontInfoPanel.FullName = ff.sFullName
        Me._FontInfoPanel.FontType = ff.nFontType
        Me._FontInfoPanel.FaceName = ff.sFaceName
        Me._FontInfoPanel.FontFile = ff.sFontFile
        ' Example: an lFontFileSize of 53248 adds " (53,248 bytes)" to the short size text, with
        ' digits grouped by the current culture.
        Me._FontInfoPanel.FontFileSize = _
            ff.sFontFileSize & " (" & _
            FormatNumber(ff.lFontFileSize, 0) & " bytes)"
        Me._FontInfoPanel.FontMetricFile = ff.sMetricFile
        ' A zero size leaves the field empty rather than showing "(0 bytes)".
        If ff.lMetricFileSize > 0 Then
            Me._FontInfoPanel.FontMetricFileSize = _
                ff.sMetricFileSize & " (" & _
                FormatNumber(ff.lMetricFileSize, 0) & " bytes)"
        Else
            Me._FontInfoPanel.FontMetricFileSize = ""
        End If

        ' "unknown" marks a font whose file was not resolved, so no name=value entry can be shown.
        If ff.sFontFile <> "unknown" Then
            Me._FontInfoPanel.RegistryEntry = ff.sIniEntry & "=" & ff.sIniValue
        Else
            Me._FontInfoPanel.RegistryEntry = "Unknown"
        End If
        Me._FontInfoPanel.Installed = ff.nInstallStatus.StringValue

        Me.PropertyGrid.Refresh()

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so CheckedItems.Count is not yet current
    ''' here. The count is adjusted from e.NewValue instead.
    ''' </summary>
    Private Sub lvInstalled_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvInstalled.ItemCheck

        Dim lvi As ListViewItem = Me.lvInstalled.Items(e.Index)
        ' Unchecked (0) gives False. Checked (1) and Indeterminate (2) both give True.
        Dim bChecked As Boolean = CBool(e.NewValue)

        Me._SelectionCount += IIf(bChecked, 1, -1)


        'update the menu
        RaiseEvent FontCheckChanged(lvi, bChecked, Me.IsMassSelecting)

        ' During batch selection the status bar is left alone. The batch caller recounts from
        ' CheckedItems afterwards.
        If Not _ParentForm.pBatchSelectingFonts Then
            Me.UpdateStatusBar()
        End If

    End Sub

    Private Sub lvInstalled_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvInstalled.MouseDown

        'Displays the menu when user right-clicks
        Dim lvi As ListViewItem = Me.lvInstalled.GetItemAt(e.X, e.Y)
        ' The menu appears only when the right-click lands on a row.
        If e.Button = MouseButtons.Right Then
            If Not IsNothing(lvi) Then
                Me.mnuContext.Show(CType(sender, ListView), New Point(e.X, e.Y))
            End If
        End If

    End Sub

    Private Sub pcProperties_CloseClicked() Handles pcProperties.CloseClicked

        'Hides the properties panel
        Me.FontPropertiesVisible = False
        RaiseEvent PropertyPanelClosed()

    End Sub

    Public Sub UpdateStatusBar()

        Dim ParentForm As frmMain = CType(Me.FindForm(), frmMain)
        Dim sFontCount As String = _
            FormatNumber(_FontCount, 0) & " font" & IIf(_FontCount = 1, "", "s")
        Dim sSelectionCount As String = ""

        If _SelectionCount > 0 Then
            sSelectionCount = _
                FormatNumber(_SelectionCount, 0) & " selected"
        End If

        ParentForm.oStatus.SetValues(sFontCount, sSelectionCount)

    End Sub

    Public Sub mSaveSettings()

        ' Column indexes follow the designer's AddRange order. Reordering the columns means
        ' changing these keys and the SubItems indexes together.
        oGlobal.Settings.SetValue(SettingKey.installedColNameWidth, Me.lvInstalled.Columns(0).Width)
        oGlobal.Settings.SetValue(SettingKey.installedColFamilyWidth, Me.lvInstalled.Columns(1).Width)
        oGlobal.Settings.SetValue(SettingKey.installedColFontFileWidth, Me.lvInstalled.Columns(2).Width)
        oGlobal.Settings.SetValue(SettingKey.installedColFontFileSizeWidth, Me.lvInstalled.Columns(3).Width)
        oGlobal.Settings.SetValue(SettingKey.installedColResourceFileWidth, Me.lvInstalled.Columns(4).Width)
        oGlobal.Settings.SetValue(SettingKey.installedColResourceFileSizeWidth, Me.lvInstalled.Columns(5).Width)
        oGlobal.Settings.SetValue(SettingKey.installedPropertySheetVisible, Not Me.SplitContainer.Panel2Collapsed)
        oGlobal.Settings.SetValue(SettingKey.installedSplitterPos, Me.SplitContainer.SplitterDistance)

    End Sub

    Public Sub mRestoreSettings()

        Dim PropertySheetVisible As Boolean
        Dim nSplitPos As Integer
        Dim ParentForm As frmMain = Nothing

        Try
            ParentForm = CType(Me.FindForm(), frmMain)
        Catch ex As Exception
        End Try


        Me.lvInstalled.Columns(0).Width = oGlobal.Settings.GetInt(SettingKey.installedColNameWidth)
        Me.lvInstalled.Columns(1).Width = oGlobal.Settings.GetInt(SettingKey.installedColFamilyWidth)
        Me.lvInstalled.Columns(2).Width = oGlobal.Settings.GetInt(SettingKey.installedColFontFileWidth)
        Me.lvInstalled.Columns(3).Width = oGlobal.Settings.GetInt(SettingKey.installedColFontFileSizeWidth)
        Me.lvInstalled.Columns(4).Width = oGlobal.Settings.GetInt(SettingKey.installedColResourceFileWidth)
        Me.lvInstalled.Columns(5).Width = oGlobal.Settings.GetInt(SettingKey.installedColResourceFileSizeWidth)

        ' A saved width of 0 means the column is hidden. The View menu checks mirror that.
        If Me.lvInstalled.Columns(4).Width > 0 Or Me.lvInstalled.Columns(5).Width > 0 Then
            ParentForm.mnuViewInstalledResourceCols.Checked = True
        Else
            ParentForm.mnuViewInstalledResourceCols.Checked = False
        End If


        If Me.lvInstalled.Columns(1).Width > 0 Then
            ParentForm.mnuViewInstalledFontFamilyCol.Checked = True
        Else
            ParentForm.mnuViewInstalledFontFamilyCol.Checked = False
        End If


        PropertySheetVisible = oGlobal.Settings.GetBool(SettingKey.installedPropertySheetVisible, True)
        Me.SplitContainer.Panel2Collapsed = Not (PropertySheetVisible)
        If Not IsNothing(ParentForm) Then ParentForm.mnuViewInstalledFontProperties.Checked = PropertySheetVisible

        nSplitPos = oGlobal.Settings.GetInt(SettingKey.installedSplitterPos)
        ' A value of 0 is treated as "not saved". A distance the current size cannot hold throws,
        ' and then the designer value is kept.
        If nSplitPos <> 0 Then
            Try
                Me.SplitContainer.SplitterDistance = nSplitPos
            Catch ex As Exception
            End Try
        End If

    End Sub

    Public Sub mToggleResourceColumns(ByVal pVisible As Boolean)

        If pVisible Then
            ' Showing gives a fixed 60 pixels, and hiding sets 0. mSaveSettings stores whichever
            ' width is current.
            Me.lvInstalled.Columns(4).Width = 60
            Me.lvInstalled.Columns(5).Width = 60
        Else
            Me.lvInstalled.Columns(4).Width = 0
            Me.lvInstalled.Columns(5).Width = 0
        End If
    End Sub

    Public Sub mToggleFontFamilyColumn(ByVal pVisible As Boolean)

        If pVisible Then
            Me.lvInstalled.Columns(1).Width = 60
        Else
            Me.lvInstalled.Columns(1).Width = 0
        End If
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        RaiseEvent emnuSelectAll_Click(sender, e)
    End Sub

    Private Sub mnuSelectFontName_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFontName.Click
        RaiseEvent emnuSelectFontName_Click(sender, e)

    End Sub

    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectNone.Click
        RaiseEvent emnuSelectNone_Click(sender, e)

    End Sub

    Private Sub mnuSelectStyleRegular_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectStyleRegular.Click
        RaiseEvent emnuSelectStyleRegular_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBold_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectStyleBold.Click
        RaiseEvent emnuSelectStyleBold_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleItalic_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectStyleItalic.Click
        RaiseEvent emnuSelectStyleItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBoldItalic_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectStyleBoldItalic.Click
        RaiseEvent emnuSelectStyleBoldItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatTrueType_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFormatTrueType.Click
        RaiseEvent emnuSelectFormatTrueType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatOpenType_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFormatOpenType.Click
        RaiseEvent emnuSelectFormatOpenType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatType1_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFormatType1.Click
        RaiseEvent emnuSelectFormatType1_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyDecorative_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFamilyDecorative.Click
        RaiseEvent emnuSelectFamilyDecorative_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyMonospaced_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFamilyMonospaced.Click
        RaiseEvent emnuSelectFamilyMonospaced_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySansSerif_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFamilySansSerif.Click
        RaiseEvent emnuSelectFamilySansSerif_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilySerif_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFamilySerif.Click
        RaiseEvent emnuSelectFamilySerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyScript_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFamilyScript.Click
        RaiseEvent emnuSelectFamilyScript_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySymbol_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectFamilySymbol.Click
        RaiseEvent emnuSelectFamilySymbol_Click(sender, e)
    End Sub


    Private Sub mnuPrint_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuPrint.Click
        RaiseEvent emnuPrint_Click(sender, e)
    End Sub

    Private Sub mnuUninstall_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuUninstall.Click
        RaiseEvent emnuUninstall_Click(sender, e)
    End Sub

    Private Sub mnuProperties_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuProperties.Click
        RaiseEvent emnuProperties_Click(sender, e)
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RaiseEvent emnuRefresh_Click(sender, e)
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuCopy.Click
        Me.CopyFonts(eCopyMoveMode.CopyToFolder)
    End Sub

    Private Sub mnuMove_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuMove.Click
        Me.CopyFonts(eCopyMoveMode.MoveToFolder)
    End Sub

    Private Sub mnuCopyToFontGroup_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuCopyToFontGroup.Click
        Me.CopyFonts(eCopyMoveMode.CopyToGroup)
    End Sub

    Private Sub mnuMoveToFontGroup_Click(ByVal sender As System.Object, _
             ByVal e As System.EventArgs) Handles mnuMoveToFontGroup.Click
        Me.CopyFonts(eCopyMoveMode.MoveToGroup)
    End Sub

    Private Sub mnuShowInWindowsExplorer_Click(ByVal sender As System.Object, _
             ByVal e As System.EventArgs) Handles mnuShowInWindowsExplorer.Click

        Dim sSysFontsFolder As String = oGlobal.SystemFontFolder
        Dim sCmd As String = "explorer.exe " & sSysFontsFolder
        modUtility.RunApplication(sSysFontsFolder, ProcessWindowStyle.Normal)

    End Sub


    ''' <summary>
    ''' Collects the checked rows, or the selected row when nothing is checked. Their fonts are
    ''' handed to frmAddtoFontGroup, which performs the copy or move.
    ''' </summary>
    Public Sub CopyFonts(ByVal pMode As eCopyMoveMode)

        Dim lvi As ListViewItem = Nothing
        Dim bIsOK As Boolean = False
        Dim ffc As cFontFamilyCollection = Nothing
        Dim nIndex As Integer = -1
        Dim nChecked As Integer = 0
        Dim li As ListViewItem = Nothing
        Dim ff As cFontFamily = Nothing
        Dim lvSourceList As ListView = Nothing
        Dim bMoveFonts As Boolean = False

        Dim sMsg As String = ""
        Dim sTitle As String = ""

        'get a reference to the listview object
        lvSourceList = Me.lvInstalled
        ffc = Me._EnumFonts.FontList
        nChecked = lvSourceList.CheckedItems.Count

        If pMode = eCopyMoveMode.CopyToGroup Or pMode = eCopyMoveMode.MoveToGroup Then
            ' Group modes need a valid Font Groups folder. Without one, the user is warned and no
            ' dialog opens.
            If Not oGlobal.FontGroup.pIsValid Then
                PSTaskDialog.cTaskDialog.ForceEmulationMode = True
                PSTaskDialog.cTaskDialog.UseToolWindowOnXP = False
                sMsg = "The Font Groups folder is missing or invalid."
                sTitle = "Use the Font Groups tab on the Options screen to specify a path for the Font Groups folder."
                PSTaskDialog.cTaskDialog.ForceEmulationMode = True
                PSTaskDialog.cTaskDialog.UseToolWindowOnXP = False
                PSTaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMsg, sTitle, _
                    "", "", "", _
                    PSTaskDialog.eTaskDialogButtons.OK, PSTaskDialog.eSysIcons.Warning, PSTaskDialog.eSysIcons.Information)
                Exit Sub
            End If
        End If

        bMoveFonts = (pMode = eCopyMoveMode.MoveToFolder Or _
                      pMode = eCopyMoveMode.MoveToGroup)
        If bMoveFonts Then _ParentForm.SelectNoFonts()

        Dim frmDlg As New frmAddtoFontGroup(pMode, oGlobal.SystemFontFolder)
        frmDlg.pHostForm = CType(Me.FindForm(), frmMain)

        For Each li In lvSourceList.Items

            bIsOK = False

            If li.Checked Or (li.Selected And nChecked = 0) Then

                'get the index of the font object in the font collection:
                nIndex = CInt(li.Tag)

                'dereference the font object:
                ff = ffc(nIndex)

                ' Unknown and PrinterDevice fonts are never passed to the dialog. Any type not
                ' listed also leaves bIsOK False.
                Select Case ff.nFontType
                    Case FontType.OpenType, FontType.TrueType, FontType.TrueTypeCollection, _
                         FontType.Type1
                        bIsOK = True
                    Case FontType.Unknown, FontType.PrinterDevice
                        bIsOK = False
                End Select

                If bIsOK Then frmDlg.pFonts.Add(ff)

            End If

        Next

        'the copy code is in the form...
        ff = Nothing
        li = Nothing

        Dim oRet As DialogResult = frmDlg.ShowDialog()
        frmDlg.Dispose()

        ' After a successful move, the counts are taken again from the list instead of being
        ' adjusted.
        If oRet = Windows.Forms.DialogResult.OK And _
            bMoveFonts Then
            lvInstalled.Items(0).Selected = True
            lvInstalled.Items(0).EnsureVisible()
            Me._FontCount = Me.lvInstalled.Items.Count
            Me._SelectionCount = Me.lvInstalled.CheckedItems.Count
            Me.UpdateStatusBar()

        ElseIf oRet = Windows.Forms.DialogResult.Cancel And _
                (pMode = eCopyMoveMode.CopyToFolder Or pMode = eCopyMoveMode.CopyToGroup) Then
            Return

        Else
            _ParentForm.RefreshFontViews( _
              Me.SelectedFont, True, True, FontListSelection.InstalledFonts)
        End If

    End Sub

    Private Sub LogInfo(ByVal pLine As String, ByVal pNoisy As Boolean)

        If _Logger Is Nothing Then Exit Sub
        _Logger.WriteLine(pLine, pNoisy)

    End Sub


End Class

End Namespace
