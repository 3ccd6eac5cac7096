' Wraps an ObjectListView of font rows so host forms can fill, filter, select, count and describe
' fonts without touching the list directly. The host sets pFontListSelection, then calls
' mInitObjectListview, which binds each column to a property of cFontListviewItem and picks the
' file-name display mode. Rows arrive through mAddItem: in batch mode they are queued in
' _ListToAdd until mBindListToListView pushes the whole list at once, and in single mode they are
' added immediately. The list kind also selects the settings keys that mRestoreColumnWidths and
' mSaveColumnWidth use for column widths and visibility. The list view's events are raised again
' under names starting with "e", so hosts subscribe to this control and not to the inner list.
Imports BrightIdeasSoftware
Imports System.IO
Namespace lorsarex
Public Class ctlFontListview
    ''' <summary>
    ''' Batch queues new rows in _ListToAdd so they can be bound in one call; Single adds each row
    ''' to the list view at once and can report its index.
    ''' </summary>
    Public Enum eAddMode
        Batch = 1
        [Single] = 2
    End Enum

    ''' <summary>
    ''' Chooses between the full-path and short file-name aspects for colFontFile; the pShowFullpath
    ''' setter keeps the column in step with it.
    ''' </summary>
    Private _ShowFullPath As Boolean = True
    ''' <summary>
    ''' Each public event below is raised by the matching lv handler near the end of the class, with
    ''' the inner list view's sender and arguments passed through unchanged.
    ''' </summary>
    Public Event eSelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event eItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
    Public Event eItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
    Public Event eMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event eAfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)

    ''' <summary>
    ''' Which kind of font list this control shows; it decides whether colInstalled exists, which
    ''' columns are visible by default and which settings keys hold the column layout.
    ''' </summary>
    Private _FontListSelection As eFontListSelection = eFontListSelection.None
    Private _ColVendorVisible As Boolean = True
    Private _ColResourceVisible As Boolean = True
    Private _ColFamilyVisible As Boolean = True
    ''' <summary>
    ''' In checkbox mode, checked rows count as the selection; otherwise the highlighted rows do.
    ''' </summary>
    Private _UseCheckBoxes As Boolean = False
    ''' <summary>
    ''' Batch is the default, so callers must call mBindListToListView after adding rows unless they
    ''' switch to Single first.
    ''' </summary>
    Private _AddMode As eAddMode = eAddMode.Batch
    ''' <summary>
    ''' Filled only by mRefreshSelectionCounts; it is stale until that method runs again after the
    ''' selection changes.
    ''' </summary>
    Private _SelectionCounts As New cSelectionCounts
    ''' <summary>
    ''' Holds rows added in batch mode; it is handed whole to the list view by mBindListToListView
    ''' and emptied by mClearItems.
    ''' </summary>
    Private _ListToAdd As List(Of cFontListviewItem) = New List(Of cFontListviewItem)
    ''' <summary>
    ''' Call after pFontListSelection has been set, because the decision to remove colInstalled and
    ''' the choice of full-path mode both read _FontListSelection here.
    ''' </summary>
    Public Sub mInitObjectListview()
        Dim bShowFullPath As Boolean = False
        Dim rectInstalledCellPadding As Rectangle = New Rectangle()

        'don't initialize if designing
        If IsDevEnv() = True Then
            Exit Sub
        End If
        bShowFullPath = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        lv.SmallImageList = modImageList.GetSmallImageList()
        lv.LargeImageList = modImageList.GetLargeImageList
        lv.ShowImagesOnSubItems = True
        lv.HideSelection = False
        lv.ShowGroups = False
        lv.FullRowSelect = True
        lv.HeaderUsesThemes = True
        lv.UseHotItem = True
        ' One pixel of horizontal padding on each side keeps a 16-pixel icon centred in the fixed
        ' 22-pixel icon columns set up below.
        rectInstalledCellPadding = New Rectangle(1, 0, 1, 0)

        colName.Name = "colName"
        ' AspectName is the name of the cFontListviewItem property that ObjectListView reads to
        ' fill each cell in the column, and the same name is what mGetColumnFromAspect maps back
        ' to the column.
        colName.AspectName = "pFullName"
        colName.ImageGetter = AddressOf delColName
        colName.ToolTipText = "Font Name"

        colInstalled.Name = "colInstalled"
        ' The icon columns have no aspect; their cells show only the image index returned by their
        ' getter.
        colInstalled.ImageGetter = AddressOf delColInstalled
        colInstalled.Width = 22
        colInstalled.MaximumWidth = 22
        colInstalled.MinimumWidth = 22
        colInstalled.CellPadding = rectInstalledCellPadding
        colInstalled.ToolTipText = "Is this font installed?"
        colInstalled.HeaderTextAlign = HorizontalAlignment.Center

        colSystem.Name = "colSystem"
        colSystem.ImageGetter = AddressOf delColSystem
        colSystem.Width = 22
        colSystem.MaximumWidth = 22
        colSystem.MinimumWidth = 22
        colSystem.CellPadding = rectInstalledCellPadding
        colSystem.ToolTipText = "Is this a Windows system font?"
        colSystem.HeaderTextAlign = HorizontalAlignment.Center

        colHidden.Name = "colHidden"
        colHidden.ImageGetter = AddressOf delColHidden
        colHidden.Width = 22
        colHidden.MaximumWidth = 22
        colHidden.MinimumWidth = 22
        colHidden.CellPadding = rectInstalledCellPadding
        colHidden.ToolTipText = "Is this font hidden by Windows?"
        colHidden.HeaderTextAlign = HorizontalAlignment.Center

        colFamily.Name = "colFamily"
        colFamily.AspectName = "pFontFamily"
        colFamily.ToolTipText = "Font family name"

        colFontFile.Name = "colFontFile"
        colFontFile.AspectName = "pFileNameShortForDisplay"
        colFontFile.ToolTipText = "Font file name"

        colFontFileSize.Name = "colFontFileSize"
        colFontFileSize.AspectName = "pFileNameSize"
        ' The size columns hold a byte count; delColSize turns it into the kilobyte text shown in
        ' the cell.
        colFontFileSize.AspectToStringConverter = AddressOf delColSize
        colFontFileSize.ToolTipText = "Font file size"

        colResourceFile.Name = "colResourceFileName"
        colResourceFile.AspectName = "pResourceFileNameShortForDisplay"
        colResourceFile.ToolTipText = "Font resource file name"

        colResourceFileSize.Name = "colResourceFileSize"
        colResourceFileSize.AspectName = "pResourceFileNameSize"
        colResourceFileSize.AspectToStringConverter = AddressOf delColSize
        colResourceFileSize.ToolTipText = "Font resource file size"

        colVendor.Name = "colVendor"
        colVendor.AspectName = "pVendor"
        colVendor.ToolTipText = "Vendor name"

        colAuthor.Name = "colAuthor"
        colAuthor.AspectName = "pAuthor"
        colAuthor.ToolTipText = "Author name"

        colVersion.Name = "colVersion"
        colVersion.AspectName = "pVersion"
        colVersion.ToolTipText = "Version"

        colWeight.Name = "colWeight"
        colWeight.AspectName = "pWeightString"
        colWeight.ToolTipText = "Weight"

        colRegular.AspectName = "pIsRegular"
        colRegular.ToolTipText = "Regular weight"

        colBold.AspectName = "pIsBold"
        colBold.ToolTipText = "Bold weight"

        colItalic.AspectName = "pIsItalic"
        colItalic.ToolTipText = "Is this font italic?"

        colStrike.AspectName = "pIsStrikeThrough"
        colStrike.ToolTipText = "Is this font strike-through?"

        colUnderline.AspectName = "pIsUnderline"
        colUnderline.ToolTipText = "Is this font underlined?"

        colEmbedding.AspectName = "pEmbeddingString"
        colEmbedding.ToolTipText = "Can this font be embedded?"

        colPanoseFamily.AspectName = "pPanoseFamily"
        colPanoseFamily.ToolTipText = "PANOSE Family"

        colPanoseSerif.AspectName = "pPanoseSerif"
        colPanoseSerif.ToolTipText = "PANOSE Serif"

        colPanoseWeight.AspectName = "pPanoseWeight"
        colPanoseWeight.ToolTipText = "PANOSE Weight"

        colPanoseProportion.AspectName = "pPanoseProportion"
        colPanoseProportion.ToolTipText = "PANOSE Proportion"

        colPanoseContrast.AspectName = "pPanoseContrast"
        colPanoseContrast.ToolTipText = "PANOSE Contrast"

        colPanoseStroke.AspectName = "pPanoseStroke"
        colPanoseStroke.ToolTipText = "PANOSE Stroke"

        colPanoseArmStyle.AspectName = "pPanoseArmStyle"
        colPanoseArmStyle.ToolTipText = "PANOSE Arm Style"

        colPanoseLetterForm.AspectName = "pPanoseLetterForm"
        colPanoseLetterForm.ToolTipText = "PANOSE Letter Form"

        colPanoseMidline.AspectName = "pPanoseMidline"
        colPanoseMidline.ToolTipText = "PANOSE Midline"

        colPanoseXHeight.AspectName = "pPanoseXHeight"
        colPanoseXHeight.ToolTipText = "PANOSE X-Height"

        ' Taking colInstalled out of AllColumns also shrinks the column list that the saved width
        ' and visibility strings are matched against, so the installed-fonts layout holds one
        ' entry fewer than the other kinds.
        If _FontListSelection = eFontListSelection.InstalledFonts Then
            'no need for installed column in an installed fonts list
            lv.AllColumns.Remove(Me.colInstalled)
            lv.RebuildColumns()
        End If
        ' Search results always show full paths, since matching files can come from different
        ' folders; other lists follow the saved ShowFullPath setting. Assigning the property also
        ' rebuilds the list.
        Select Case _FontListSelection
            Case eFontListSelection.FontSearch
                pShowFullpath = True
            Case Else
                pShowFullpath = bShowFullPath
        End Select
    End Sub

    ''' <summary>
    ''' Sorts again on the column last sorted by the user, or on column 0 when nothing has been
    ''' sorted yet, so rows added afterwards follow the current order.
    ''' </summary>
    Public Sub mApplySort()
        Dim i As Integer = 0
        Dim c As OLVColumn = Nothing
        c = lv.LastSortColumn
        If c IsNot Nothing Then
            i = c.Index
        End If
        lv.Sort(i)
    End Sub

    ''' <summary>
    ''' Changing the value swaps the aspect that colFontFile reads and rebuilds the list so that
    ''' existing rows show the new form of the file name.
    ''' </summary>
    Public Property pShowFullpath As Boolean
        Get
            Return _ShowFullPath
        End Get
        Set(value As Boolean)
            _ShowFullPath = value
            If _ShowFullPath = True Then
                colFontFile.AspectName = "pFileNameForDisplay"
            Else
                colFontFile.AspectName = "pFileNameShortForDisplay"
            End If
            lv.BuildList()
        End Set
    End Property
    ''' <summary>
    ''' Only shows colInstalled for the three kinds that can hold uninstalled fonts; None and
    ''' InstalledFonts leave its visibility as it was.
    ''' </summary>
    Public Property pFontListSelection As eFontListSelection
        Get
            Return _FontListSelection
        End Get
        Set(value As eFontListSelection)
            _FontListSelection = value
            Select Case _FontListSelection
                Case eFontListSelection.None

                Case eFontListSelection.InstalledFonts
                    'no need for 'installed' column if we are listing installed fonts

                Case eFontListSelection.UninstalledFonts
                    colInstalled.IsVisible = True

                Case eFontListSelection.FontGroups
                    colInstalled.IsVisible = True

                Case eFontListSelection.FontSearch
                    colInstalled.IsVisible = True
            End Select
            lv.RebuildColumns()
        End Set
    End Property
    ''' <summary>
    ''' Each column-visibility setter records the flag, applies it to its column(s) and rebuilds the
    ''' columns so the change shows at once.
    ''' </summary>
    Public Property pColVendorVisible As Boolean
        Get
            Return _ColVendorVisible
        End Get
        Set(value As Boolean)
            _ColVendorVisible = value
            colVendor.IsVisible = value
            lv.RebuildColumns()
        End Set
    End Property
    Public Property pColResourceVisible As Boolean
        Get
            Return _ColResourceVisible
        End Get
        Set(value As Boolean)
            _ColResourceVisible = value
            colResourceFile.IsVisible = _ColResourceVisible
            colResourceFileSize.IsVisible = _ColResourceVisible
            lv.RebuildColumns()
        End Set
    End Property

    Public Property pColFamilyVisible As Boolean
        Get
            Return _ColFamilyVisible
        End Get
        Set(value As Boolean)
            _ColFamilyVisible = value
            colFamily.IsVisible = value
            lv.RebuildColumns()
        End Set
    End Property


    ''' <summary>
    ''' Checkbox mode turns off multi-select, so at most one row can be highlighted besides the
    ''' checked ones; the selection is cleared first so no highlighted rows carry over between
    ''' modes.
    ''' </summary>
    Public Property pUseCheckboxes As Boolean
        Get
            Return _UseCheckBoxes
        End Get
        Set(value As Boolean)
            _UseCheckBoxes = value
            lv.SelectedItems.Clear()
            If _UseCheckBoxes = True Then
                lv.CheckBoxes = True
                lv.MultiSelect = False
            Else
                lv.CheckBoxes = False
                lv.MultiSelect = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the same object every time; its counts change only when mRefreshSelectionCounts
    ''' runs.
    ''' </summary>
    Public ReadOnly Property pSelectionCounts As cSelectionCounts
        Get
            Return _SelectionCounts
        End Get
    End Property
    ''' <summary>
    ''' Counts checked model objects in checkbox mode and selected ones otherwise.
    ''' </summary>
    Public ReadOnly Property pSelectionCount As Integer
        Get
            Dim rtn As Integer = 0
            If _UseCheckBoxes = True Then
                rtn = lv.CheckedObjects.Count
            Else
                rtn = lv.SelectedObjects.Count
            End If
            Return rtn
        End Get
    End Property
    ''' <summary>
    ''' Number of rows currently shown, which can differ from _ListToAdd.Count while batch rows are
    ''' not yet bound.
    ''' </summary>
    Public ReadOnly Property pItemCount As Integer
        Get
            Return lv.Items.Count
        End Get
    End Property
    Public Property pAddMode As eAddMode
        Get
            Return _AddMode
        End Get
        Set(value As eAddMode)
            _AddMode = value
        End Set
    End Property

    ''' <summary>
    ''' Counts TypeKit fonts among the rows treated as chosen, using the same row test as
    ''' mRefreshSelectionCounts.
    ''' </summary>
    Public ReadOnly Property pSelectionCountTypeKit As Integer
        Get
            Dim bUseCheckBoxes As Boolean = False
            Dim bCheckIt As Boolean = False
            Dim intCount As Integer = 0
            Dim lviFont As cFontListviewItem = Nothing
            Dim nrtn As Integer = 0
            intCount = pSelectionCount

            bUseCheckBoxes = pUseCheckboxes
            For Each li As OLVListItem In lv.Items
                If bUseCheckBoxes = True Then
                    ' And binds tighter than Or, so a row counts when it is checked, or when it is
                    ' highlighted and nothing at all is checked.
                    bCheckIt = li.Checked Or li.Selected And intCount = 0 'no fonts selected, get all fonts
                Else
                    bCheckIt = li.Selected
                End If
                If bCheckIt Then
                    lviFont = li.RowObject
                    If lviFont.pIsTypeKit = True Then
                        nrtn += 1
                    End If
                End If
            Next
            Return nrtn
        End Get
    End Property


    ''' <summary>
    ''' Same loop as pSelectionCountTypeKit, counting rows whose pIsUserSpecific is set.
    ''' </summary>
    Public ReadOnly Property pSelectionCountUserProfile As Integer
        Get
            Dim bUseCheckBoxes As Boolean = False
            Dim bCheckIt As Boolean = False
            Dim intCount As Integer = 0
            Dim lviFont As cFontListviewItem = Nothing
            Dim nrtn As Integer = 0
            intCount = pSelectionCount

            bUseCheckBoxes = pUseCheckboxes
            For Each li As OLVListItem In lv.Items
                If bUseCheckBoxes = True Then
                    bCheckIt = li.Checked Or li.Selected And intCount = 0 'no fonts selected, get all fonts
                Else
                    bCheckIt = li.Selected
                End If
                If bCheckIt Then
                    lviFont = li.RowObject
                    If lviFont.pIsUserSpecific = True Then
                        nrtn += 1
                    End If
                End If
            Next
            Return nrtn
        End Get
    End Property


    ''' <summary>
    ''' Same loop again, counting rows whose pIsMicrosoftStore is set.
    ''' </summary>
    Public ReadOnly Property pSelectionCountMicrosoftStore As Integer
        Get
            Dim bUseCheckBoxes As Boolean = False
            Dim bCheckIt As Boolean = False
            Dim intCount As Integer = 0
            Dim lviFont As cFontListviewItem = Nothing
            Dim nrtn As Integer = 0
            intCount = pSelectionCount

            bUseCheckBoxes = pUseCheckboxes
            For Each li As OLVListItem In lv.Items
                If bUseCheckBoxes = True Then
                    bCheckIt = li.Checked Or li.Selected And intCount = 0 'no fonts selected, get all fonts
                Else
                    bCheckIt = li.Selected
                End If
                If bCheckIt Then
                    lviFont = li.RowObject
                    If lviFont.pIsMicrosoftStore = True Then
                        nrtn += 1
                    End If
                End If
            Next
            Return nrtn
        End Get
    End Property


    ''' <summary>
    ''' Maps a property name, or one of the single-letter codes I, S and H, to its column, ignoring
    ''' case. Several file-name aspects all map to colFontFile because that column swaps between
    ''' them. An unknown name shows a message box and returns Nothing, which callers must check.
    ''' </summary>
    Public Function mGetColumnFromAspect(pAspectName As String) As BrightIdeasSoftware.OLVColumn
        Dim rtn As BrightIdeasSoftware.OLVColumn = Nothing
        Dim aspect As String = pAspectName.ToLower
        If aspect = "pFullName".ToLower Then
            rtn = colName
        ElseIf aspect = "pInstalled".ToLower OrElse aspect = "I".ToLower Then
            rtn = colInstalled
        ElseIf aspect = "pSystem".ToLower OrElse aspect = "S".ToLower Then
            rtn = colSystem
        ElseIf aspect = "H".ToLower Then
            rtn = colHidden
        ElseIf aspect = "pFontFamily".ToLower Then
            rtn = colFamily
        ElseIf aspect = "pFileName".ToLower Then
            rtn = colFontFile
        ElseIf aspect = "pFileNameShort".ToLower Then
            rtn = colFontFile
        ElseIf aspect = "pFileNameForDisplay".ToLower Then
            rtn = colFontFile
        ElseIf aspect = "pFileNameShortForDisplay".ToLower Then
            rtn = colFontFile
        ElseIf aspect = "pFileNamesize".ToLower Then
            rtn = colFontFileSize
        ElseIf aspect = "pResourceFileName".ToLower Then
            rtn = colResourceFile
        ElseIf aspect = "pResourceFileNameShort".ToLower Then
            rtn = colResourceFile
        ElseIf aspect = "pResourceFileNameShortForDisplay".ToLower Then
            rtn = colResourceFile
        ElseIf aspect = "pResourceFileNameSize".ToLower Then
            rtn = colResourceFileSize
        ElseIf aspect = "pVendor".ToLower Then
            rtn = colVendor
        ElseIf aspect = "pAuthor".ToLower Then
            rtn = colAuthor
        ElseIf aspect = "pVersion".ToLower Then
            rtn = colVersion
        ElseIf aspect = "pWeightString".ToLower Then
            rtn = colWeight
        ElseIf aspect = "pIsRegular".ToLower Then
            rtn = colRegular
        ElseIf aspect = "pIsBold".ToLower Then
            rtn = colBold
        ElseIf aspect = "pIsItalic".ToLower Then
            rtn = colItalic
        ElseIf aspect = "pIsStrikeThrough".ToLower Then
            rtn = colStrike
        ElseIf aspect = "pIsUnderline".ToLower Then
            rtn = colUnderline
        ElseIf aspect = "pEmbeddingString".ToLower Then
            rtn = colEmbedding
        ElseIf aspect = "pPanoseFamily".ToLower Then
            rtn = colPanoseFamily
        ElseIf aspect = "pPanoseSerif".ToLower Then
            rtn = colPanoseSerif
        ElseIf aspect = "pPanoseWeight".ToLower Then
            rtn = colPanoseWeight
        ElseIf aspect = "pPanoseProportion".ToLower Then
            rtn = colPanoseProportion
        ElseIf aspect = "pPanoseContrast".ToLower Then
            rtn = colPanoseContrast
        ElseIf aspect = "pPanoseStroke".ToLower Then
            rtn = colPanoseStroke
        ElseIf aspect = "pPanoseArmStyle".ToLower Then
            rtn = colPanoseArmStyle
        ElseIf aspect = "pPanoseLetterForm".ToLower Then
            rtn = colPanoseLetterForm
        ElseIf aspect = "pPanoseMidline".ToLower Then
            rtn = colPanoseMidline
        ElseIf aspect = "pPanoseXHeight".ToLower Then
            rtn = colPanoseXHeight
        Else
            MsgBox("unknown column-" & pAspectName)
        End If

        Return rtn
    End Function

    ''' <summary>
    ''' In batch mode the row is only queued and -1 is returned; in single mode it is added to the
    ''' view and its displayed row index is returned.
    ''' </summary>
    Public Function mAddItem(pFontFamily As cFontFamily, pIndex As Integer) As Integer
        Dim lviFont As cFontListviewItem = New cFontListviewItem(pFontFamily, pIndex)
        Dim nrtn As Integer = -1

        Select Case _AddMode
            Case eAddMode.Batch
                _ListToAdd.Add(lviFont)
            Case eAddMode.Single
                lv.AddObject(lviFont)
                nrtn = lv.ModelToItem(lviFont).Index
        End Select

        mAddItem = nrtn
    End Function

    ''' <summary>
    ''' SetObjects replaces every row in the view with the queued list, so rows added earlier in
    ''' single mode are dropped unless they were also queued.
    ''' </summary>
    Public Sub mBindListToListView()
        lv.SetObjects(_ListToAdd)
    End Sub

    ''' <summary>
    ''' Clears both the batch queue and the view, so a later mBindListToListView does not bring the
    ''' old rows back.
    ''' </summary>
    Public Sub mClearItems()
        _ListToAdd.Clear()
        lv.ClearObjects()
    End Sub

    Public Sub mClearSelection()
        lv.SelectedObjects = Nothing
    End Sub

    Public Sub mSelectFirst()
        If lv.Items.Count > 0 Then
            lv.Items(0).Selected = True
            lv.Items(0).EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Removes every row whose file name matches, ignoring case: short names are compared when
    ''' pComparePath is False and full paths when it is True. For example "C:\Fonts\Arial.TTF"
    ''' without path comparison becomes "arial.ttf" and matches rows in any folder. Returns True if
    ''' at least one row was removed.
    ''' </summary>
    Public Function mRemoveListViewItemByFileName(pFileName As String, pComparePath As Boolean) As Boolean
        Dim rtn As Integer = 0
        Dim mylist As List(Of cFontListviewItem) = New List(Of cFontListviewItem)
        Dim sFlname As String = ""

        If pComparePath <> True Then
            pFileName = System.IO.Path.GetFileName(pFileName).ToLower
        Else
            pFileName = pFileName.ToLower
        End If

        ' Matches are gathered first and removed in a second loop, so the object collection is not
        ' changed while it is being enumerated.
        For Each o As cFontListviewItem In lv.Objects
            If pComparePath <> True Then
                sFlname = o.pFileNameShort.ToLower
            Else
                sFlname = o.pFileName.ToLower
            End If

            If sFlname = pFileName Then
                mylist.Add(o)
            End If
        Next

        For Each o As cFontListviewItem In mylist
            rtn += 1
            lv.RemoveObject(o)
        Next

        mylist = Nothing
        Return rtn > 0
    End Function

    ''' <summary>
    ''' Removes all rows whose pFontListIndex equals the argument, using the same
    ''' collect-then-remove pattern, and returns True if any were removed.
    ''' </summary>
    Public Function mRemoveListViewItemByFontListIndex(pFontListIndex As Integer) As Boolean
        Dim mylist As List(Of cFontListviewItem) = New List(Of cFontListviewItem)
        Dim intCountDeleted As Integer = 0

        For Each o As cFontListviewItem In lv.Objects
            If pFontListIndex = o.pFontListIndex Then
                mylist.Add(o)
            End If
        Next
        For Each o As cFontListviewItem In mylist
            intCountDeleted += 1
            lv.RemoveObject(o)
        Next

        mylist = Nothing

        Return intCountDeleted > 0

    End Function

    ''' <summary>
    ''' Removes the model behind the given list item; returns False without changing anything when
    ''' the item has no row object.
    ''' </summary>
    Public Function mRemoveListItem(pOLI As OLVListItem) As Boolean

        Dim lvi As cFontListviewItem = pOLI.RowObject
        Dim rtn As Boolean = False

        If IsNothing(lvi) = False Then
            lv.RemoveObject(lvi)
            rtn = True
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Returns the displayed row index of the first row whose file name matches, ignoring case, or
    ''' -1 when none does. Without pUseFullPath the name part of each row's pFileName is compared,
    ''' so two files of the same name in different folders give the first one found.
    ''' </summary>
    Public Function mGetItemIndexByFileName(pFileName As String, pUseFullPath As Boolean) As Integer
        Dim fn As String = ""
        Dim rtn As Integer = -1

        If pUseFullPath = True Then
            pFileName = pFileName.ToLower
        Else
            pFileName = System.IO.Path.GetFileName(pFileName).ToLower
        End If

        For Each lvFontListItem As cFontListviewItem In lv.Objects
            If pUseFullPath = True Then
                fn = lvFontListItem.pFileName.ToLower
            Else
                fn = System.IO.Path.GetFileName(lvFontListItem.pFileName).ToLower
            End If
            If fn = pFileName Then
                rtn = lv.ModelToItem(lvFontListItem).Index

                Exit For
            End If
        Next
        Return rtn
    End Function

    ''' <summary>
    ''' Compares vendors exactly apart from case, and sets every row, so rows from other vendors are
    ''' unchecked or deselected rather than left as they were.
    ''' </summary>
    Public Sub mSelectFontsByVendor(pVendor As String)
        Dim sVendor As String = ""
        Dim bSelect As Boolean = False
        Dim lviFont As cFontListviewItem = Nothing

        For Each li As OLVListItem In lv.Items
            lviFont = li.RowObject
            sVendor = lviFont.pVendor
            bSelect = (sVendor.ToLower = pVendor.ToLower)
            li = lv.ModelToItem(lviFont)
            If _UseCheckBoxes = True Then
                li.Checked = bSelect
            Else
                li.Selected = bSelect
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the column chooser for this list kind and, on OK only, applies each checked state to
    ''' the column found by aspect name; names the lookup does not know are skipped after its
    ''' message box.
    ''' </summary>
    Public Sub mShowColumnSelectionDialog()
        'fill checklistbox with items 
        'matching listview column names
        Dim f As frmChooseColumns = Nothing
        Dim dr As DialogResult = DialogResult.None
        Dim olvcol As OLVColumn = Nothing

        f = New frmChooseColumns(lv, _FontListSelection)
        dr = f.ShowDialog
        If dr = DialogResult.OK Then
            For Each lbi As frmChooseColumns.cColumnItem In f.pList
                olvcol = mGetColumnFromAspect(lbi.AspectName)
                If olvcol IsNot Nothing Then
                    olvcol.IsVisible = lbi.Checked
                End If
            Next
            lv.RebuildColumns()
        End If

        f = Nothing

    End Sub

    ''' <summary>
    ''' pAttribute is passed ByRef and uppercased in place, so the caller's variable is changed too.
    ''' Weight 700 and above counts as bold: weight 400 non-italic matches REGULAR, and 700 italic
    ''' matches BOLDITALIC only. ALL selects every row and NONE clears them; any other word selects
    ''' fonts whose face name equals it or whose full or face name contains it. Every row is set, so
    ''' rows that do not match are cleared.
    ''' </summary>
    Public Sub mSelectFontsByAttributes(ByRef pAttribute As String)
        Dim bSelect As Boolean = False
        Dim lviFont As cFontListviewItem = Nothing

        pAttribute = pAttribute.ToUpper
        For Each li As OLVListItem In lv.Items
            lviFont = li.RowObject
            bSelect = False
            Select Case pAttribute.ToUpper

                Case "ALL", "NONE"
                    bSelect = pAttribute.ToUpper = "ALL"

                Case "REGULAR"
                    bSelect = lviFont.pFontWeight < 700 And Not lviFont.pFontItalic

                Case "BOLD"
                    bSelect = lviFont.pFontWeight >= 700 And Not lviFont.pFontItalic

                Case "ITALIC"
                    bSelect = lviFont.pFontItalic And lviFont.pFontWeight < 700

                Case "BOLDITALIC"
                    bSelect = lviFont.pFontItalic And lviFont.pFontWeight >= 700

                Case "TRUETYPE"
                    ' TrueType collections count as TrueType here.
                    bSelect = lviFont.pFontType = eFontType.TrueType Or lviFont.pFontType = eFontType.TrueTypeCollection

                Case "TYPE1"
                    bSelect = lviFont.pFontType = eFontType.Type1

                Case "OPENTYPE"
                    bSelect = lviFont.pFontType = eFontType.OpenType

                Case "DECORATIVE"
                    ' The family-class words are compared with the whole pFontFamily value, so
                    ' only an exact match apart from case selects a row.
                    bSelect = lviFont.pFontFamily.ToUpper = "DECORATIVE"

                Case "MONOSPACED"
                    bSelect = lviFont.pFontFamily.ToUpper = "MONOSPACED"

                Case "SANS SERIF"
                    bSelect = lviFont.pFontFamily.ToUpper = "SANS SERIF"

                Case "SERIF"
                    bSelect = lviFont.pFontFamily.ToUpper = "SERIF"

                Case "SCRIPT"
                    bSelect = lviFont.pFontFamily.ToUpper = "SCRIPT"

                Case "SYMBOL"
                    bSelect = lviFont.pFontFamily.ToUpper = "SYMBOL"

                Case Else 'compare to face name, old school
                    If lviFont.pFaceName.ToUpper = pAttribute Or
                           InStr(lviFont.pFullName.ToUpper, pAttribute) > 0 Or
                           InStr(lviFont.pFaceName.ToUpper, pAttribute) Then
                        bSelect = True
                    End If
            End Select

            If _UseCheckBoxes = True Then
                li.Checked = bSelect
            Else
                li.Selected = bSelect
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds _SelectionCounts from scratch over the rows treated as chosen: checked rows, or
    ''' with checkboxes on and nothing checked the highlighted rows, or in list mode the highlighted
    ''' rows.
    ''' </summary>
    Public Sub mRefreshSelectionCounts()
        Dim totalct As Integer = 0
        Dim lviFont As cFontListviewItem
        Dim intNumSelected As Integer = -1
        Dim bUseCheckBoxes As Boolean = _UseCheckBoxes
        Dim bCheckIt As Boolean = False

        If _UseCheckBoxes = True Then
            intNumSelected = lv.CheckedItems.Count
        Else
            intNumSelected = lv.SelectedItems.Count
        End If
        ' Counts are zeroed first so repeated calls do not accumulate.
        _SelectionCounts.ResetToZero

        For Each li As OLVListItem In lv.Items
            If bUseCheckBoxes = True Then
                bCheckIt = li.Checked Or li.Selected And intNumSelected = 0 'no fonts selected, get all fonts
            Else
                bCheckIt = li.Selected

            End If
            If bCheckIt Then
                lviFont = li.RowObject
                _SelectionCounts.nTotalSelected += 1
                'font type counts
                Select Case lviFont.pFontType
                    Case eFontType.OpenType
                        If lviFont.pFontOutLineType = fontindex.eFontOutlineType.TrueType Then
                            _SelectionCounts.nTrueTypeOutline += 1
                        Else
                            _SelectionCounts.nPostScriptOutline += 1
                        End If

                    Case eFontType.TrueType
                        _SelectionCounts.nTrueTypeOutline += 1

                    Case eFontType.Type1, eFontType.PrinterDevice, eFontType.Unknown
                        _SelectionCounts.nPostScriptOutline += 1
                    Case eFontType.TrueTypeCollection
                End Select
                'installed font counts
                Select Case lviFont.pInstalledStatus.NumericValue
                    Case cFontInstallStatus.StatusValue.Installed
                        _SelectionCounts.nInstalled += 1
                    Case cFontInstallStatus.StatusValue.SameNameInstalled
                        _SelectionCounts.nSameNameInstalled += 1
                    Case cFontInstallStatus.StatusValue.NotInstalled
                        _SelectionCounts.nUninstalled += 1

                End Select


            End If
        Next
    End Sub


    ''' <summary>
    ''' Reads comma-separated widths and 1/0 visibility flags from the settings keys for this list
    ''' kind and applies them to AllColumns in order. With three columns, "200,22,150" and "1,0,1"
    ''' give widths 200, 22 and 150 with the middle column hidden. A list kind of None keeps the
    ''' current layout.
    ''' </summary>
    Public Sub mRestoreColumnWidths()
        Dim key As SettingKey = SettingKey.UserName
        Dim visibleKey As SettingKey = SettingKey.UserName
        Dim widths As String = ""
        Dim sVisible As String = ""
        Dim nWidth As Integer = 0
        Dim nVis As Integer = 0
        Dim aWidths() As String
        Dim aVis() As String
        Dim i As Integer = -1


        Select Case _FontListSelection
            Case eFontListSelection.InstalledFonts
                key = SettingKey.installedColumnWidths
                visibleKey = SettingKey.installedColumnVisible
            Case eFontListSelection.UninstalledFonts
                key = SettingKey.fontfilesColumnWidths
                visibleKey = SettingKey.fontfilesColumnVisible
            Case eFontListSelection.FontGroups
                key = SettingKey.fontgroupsColumnWidths
                visibleKey = SettingKey.fontgroupsColumnVisible
            Case eFontListSelection.FontSearch
                key = SettingKey.searchColumnWidths
                visibleKey = SettingKey.searchColumnVisible
            Case Else
                Exit Sub
        End Select

        widths = oGlobal.Settings.GetString(key)
        If widths.Length > 0 Then
            aWidths = widths.Split(",")
            ' A string with fewer entries than columns, or a value that will not convert to an
            ' integer, raises an exception that is swallowed; columns before that point keep their
            ' restored values and the rest keep their current ones.
            Try
                i = -1
                For Each col In lv.AllColumns
                    i += 1
                    nWidth = aWidths(i)
                    col.Width = nWidth
                Next
            Catch ex As Exception

            End Try
        End If
        sVisible = oGlobal.Settings.GetString(visibleKey)
        ' With no visibility saved yet, the default layout is applied instead; the defaults also
        ' reset widths, so they override widths restored just above for the name and file columns.
        If sVisible.Length = 0 Then
            mSetDefaultColWidthsEtc()
        Else
            aVis = sVisible.Split(",")
            Try
                i = -1
                For Each col In lv.AllColumns
                    i += 1
                    nVis = aVis(i)
                    ' Only the value 1 makes a column visible; any other number hides it.
                    col.IsVisible = nVis = 1
                Next
            Catch ex As Exception

            End Try
        End If

        ' Column visibility changes take effect only once the columns are rebuilt.
        lv.RebuildColumns()
    End Sub

    ''' <summary>
    ''' Hides every column, then shows the name column at 200 pixels and the file column at 150;
    ''' installed lists add the system and hidden icon columns, and any real list kind shows the
    ''' installed column. Callers must rebuild the columns themselves, as mRestoreColumnWidths does.
    ''' </summary>
    Public Sub mSetDefaultColWidthsEtc()
        For Each col In lv.AllColumns
            col.IsVisible = False
        Next

        colName.IsVisible = True
        colName.Width = 200

        colFontFile.IsVisible = True
        colFontFile.Width = 150

        If _FontListSelection = eFontListSelection.InstalledFonts Then
            colSystem.IsVisible = True
            colHidden.IsVisible = True
        End If

        If _FontListSelection <> eFontListSelection.None Then
            colInstalled.IsVisible = True
        End If

    End Sub

    ''' <summary>
    ''' Writes the layout in the format mRestoreColumnWidths reads: one entry per column of
    ''' AllColumns in order, so widths 200 and 22 with only the first visible are saved as "200,22"
    ''' and "1,0". A list kind of None saves nothing.
    ''' </summary>
    Public Sub mSaveColumnWidth()

        Dim key As SettingKey = SettingKey.UserName
        Dim visibleKey As SettingKey = SettingKey.UserName
        Dim widths As String = ""
        Dim sVisible As String = ""
        Dim nWidth As Integer = 0
        Dim nVis As Integer = 0

        Select Case _FontListSelection
            Case eFontListSelection.InstalledFonts
                key = SettingKey.installedColumnWidths
                visibleKey = SettingKey.installedColumnVisible
            Case eFontListSelection.UninstalledFonts
                key = SettingKey.fontfilesColumnWidths
                visibleKey = SettingKey.fontfilesColumnVisible
            Case eFontListSelection.FontGroups
                key = SettingKey.fontgroupsColumnWidths
                visibleKey = SettingKey.fontgroupsColumnVisible
            Case eFontListSelection.FontSearch
                key = SettingKey.searchColumnWidths
                visibleKey = SettingKey.searchColumnVisible
            Case Else
                Exit Sub
        End Select
        widths = ""
        For Each col In lv.AllColumns
            nWidth = col.Width
            ' A comma is added before every entry after the first, so the string has no leading or
            ' trailing separator.
            widths &= IIf(widths.Length > 0, ",", "") & nWidth
        Next
        'save column widths
        oGlobal.Settings.SetValue(key, widths)

        sVisible = ""
        For Each col In lv.AllColumns
            nVis = IIf(col.IsVisible, 1, 0)
            sVisible &= IIf(sVisible.Length > 0, ",", "") & nVis
        Next
        'save visible columns
        oGlobal.Settings.SetValue(visibleKey, sVisible)

    End Sub

    ''' <summary>
    ''' The image getters return an index into the small and large image lists assigned in
    ''' mInitObjectListview.
    ''' </summary>
    Private Function delColName(pRow As Object) As Integer

        Dim fontobject As cFontListviewItem = CType(pRow, cFontListviewItem)

        Return fontobject.pIcon

    End Function

    Private Function delColInstalled(pRow As Object) As Integer
        Dim fontobject As cFontListviewItem = CType(pRow, cFontListviewItem)
        Return fontobject.pInstalledIcon
    End Function

    Private Function delColHidden(pRow As Object) As Integer
        Dim fontobject As cFontListviewItem = CType(pRow, cFontListviewItem)
        Dim rowobject As String = ""

        Return fontobject.pHiddenIcon

    End Function

    ''' <summary>
    ''' An Integer of -1 converts to True and 0 to False when the Boolean result is returned.
    ''' </summary>
    Private Function delColHiddenBool(prow As Object) As Boolean
        Dim fontobject As cFontListviewItem = CType(prow, cFontListviewItem)
        Dim rtn As Integer = 0

        If fontobject.pIsHidden = True Then
            rtn = -1
        Else
            rtn = 0
        End If


        Return rtn
    End Function

    Private Function delColSystem(pRow As Object) As Integer
        Dim fontobject As cFontListviewItem = CType(pRow, cFontListviewItem)

        Return fontobject.pSystemIcon
    End Function

    Private Function delColTest(e As System.EventArgs, g As Graphics, r As Rectangle, pRow As Object) As Boolean
        Dim fontobject As cFontListviewItem = CType(pRow, cFontListviewItem)
        Dim image As Image = Nothing
        Dim rtn As Boolean = False

        If fontobject.pIsHidden = True Then
            image = cIcons.GetIcon(cIcons.eIcon.FolderGroup, eIconStyle.Windows10, cIcons.eSize.s16)
            g.DrawImage(image, New Rectangle(10, 10, 16, 16))
        End If
        image = Nothing
        Return True
    End Function


    ''' <summary>
    ''' Receives the size aspect, a byte count, and shows it in kilobytes; zero or negative sizes
    ''' give an empty cell. CInt rounds halves to even, so 1536 bytes (1.5) shows "2k" and 2560
    ''' bytes (2.5) also shows "2k".
    ''' </summary>
    Private Function delColSize(pRowObject As Object) As String
        Dim sSize As String = ""
        Dim nSize As Long = CType(pRowObject, Long)
        If nSize > 0 Then
            sSize = CInt(nSize / 1024).ToString & "k"
        End If
        Return sSize
    End Function

    ''' <summary>
    ''' Per-cell formatting events are off by default in ObjectListView; turning them on for each
    ''' row is what makes lv_FormatCell run.
    ''' </summary>
    Private Sub lv_FormatRow(sender As Object, e As FormatRowEventArgs) Handles lv.FormatRow
        e.UseCellFormatEvents = True
    End Sub

    ''' <summary>
    ''' Only the name cell is coloured: grey for hidden fonts, and red for invalid ones, which wins
    ''' because it is applied second. Every cell gets a new grid-line decoration.
    ''' </summary>
    Private Sub lv_FormatCell(sender As Object, e As FormatCellEventArgs) Handles lv.FormatCell
        Dim fontobject As cFontListviewItem = Nothing
        If e.ColumnIndex = colName.Index = True Then
            fontobject = e.Model
            If fontobject.pIsHidden = True Then
                e.SubItem.ForeColor = SystemColors.GrayText
            End If
            If fontobject.pIsValid = False Then
                e.SubItem.ForeColor = Color.Red
            End If
        End If
        e.SubItem.Decoration = New GridLineCellDecoration
    End Sub

    Private Sub lv_AfterLabelEdit(sender As Object, e As LabelEditEventArgs) Handles lv.AfterLabelEdit
        RaiseEvent eAfterLabelEdit(sender, e)
    End Sub

    Private Sub lv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv.SelectedIndexChanged
        RaiseEvent eSelectedIndexChanged(sender, e)
    End Sub

    Private Sub lv_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lv.ItemCheck
        RaiseEvent eItemCheck(sender, e)
    End Sub

    Private Sub lv_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lv.ItemSelectionChanged
        RaiseEvent eItemSelectionChanged(sender, e)
    End Sub

    Private Sub lv_MouseDown(sender As Object, e As MouseEventArgs) Handles lv.MouseDown
        RaiseEvent eMouseDown(sender, e)
    End Sub

    ''' <summary>
    ''' The tooltip title is the font name; the body lists the file path, then one installed-status
    ''' line, then system and hidden lines, each added on a new line only when something is already
    ''' in front of it.
    ''' </summary>
    Private Sub lv_CellToolTipShowing(sender As Object, e As ToolTipShowingEventArgs) Handles lv.CellToolTipShowing
        Dim fontobject As cFontListviewItem = CType(e.Model, cFontListviewItem)
        Dim s As String = ""
        Dim sInstalledStatus As String = ""
        Dim sHidden As String = ""
        Dim sSystem As String = ""

        e.Title = fontobject.pFullName
        s = fontobject.pFileName
        s = s & IIf(s.Length > 0, vbCrLf, "")

        Select Case fontobject.pInstalledStatus.NumericValue
            Case cFontInstallStatus.StatusValue.InstalledSourceFileUnknown
                sInstalledStatus = "This font is installed. The font file name cannot be determined."

            Case cFontInstallStatus.StatusValue.Installed
                ' Select Case True takes the first true branch, so a font flagged both TypeKit and
                ' user-specific is described as TypeKit.
                Select Case True
                    Case fontobject.pIsTypeKit
                        sInstalledStatus = "This font is installed with Adobe TypeKit."

                    Case fontobject.pIsMicrosoftStore
                        sInstalledStatus = "This font is installed from the Microsoft Store."

                    Case fontobject.pIsUserSpecific
                        sInstalledStatus = "This font is installed in the current Windows User Profile." & vbCrLf

                    Case Else
                        sInstalledStatus = "This font is installed."
                End Select

            Case cFontInstallStatus.StatusValue.NotInstalled
                sInstalledStatus = "This font is not installed."

            Case cFontInstallStatus.StatusValue.SameNameInstalled
                sInstalledStatus = "A font with the same font name is installed."

        End Select

        s &= sInstalledStatus

        If fontobject.pIsSystem = True Then
            s = s & IIf(s.Length > 0, vbCrLf, "")
            s &= "This is a Windows system font."
        End If

        If fontobject.pIsHidden = True Then
            s = s & IIf(s.Length > 0, vbCrLf, "")
            s &= "This font is hidden."
        End If

        e.Text = s
    End Sub


    ''' <summary>
    ''' Draws a single vertical grid line at the right edge of each cell instead of a full border,
    ''' so the cells read as columns.
    ''' </summary>
    Public Class GridLineCellDecoration
        Inherits CellBorderDecoration
        ''' <summary>
        ''' One shared pen serves every decoration instance, since lv_FormatCell creates a new
        ''' decoration for each cell it formats.
        ''' </summary>
        Private Shared ReadOnly _GridPen As Pen = New Pen(Color.FromArgb(255, 224, 236, 239), 1)
        Public Sub New()
            ' Use a light gray pen
            Me.BorderPen = _GridPen
        End Sub

        ''' <summary>
        ''' The first sub-item's bounds are moved one pixel left so its line lines up with the lines
        ''' drawn in the other columns; empty bounds are returned unchanged so Draw can skip them.
        ''' </summary>
        Protected Overrides Function CalculateBounds() As System.Drawing.Rectangle

            Dim r As Rectangle = Me.CellBounds
            If r.IsEmpty Then
                Return r
            Else
                If Me.ListItem.SubItems(0) Is Me.SubItem Then
                    r.X -= 1
                End If
                Return r
            End If

        End Function
        ''' <summary>
        ''' The rectangle passed in is ignored; the line is drawn one pixel inside the right edge of
        ''' the bounds from CalculateBounds, and nothing is drawn when there are no bounds or no
        ''' pen.
        ''' </summary>
        Public Overrides Sub Draw(olv As ObjectListView, g As System.Drawing.Graphics, r As System.Drawing.Rectangle)
            Dim rr As Rectangle = Me.CalculateBounds
            If (Not rr.IsEmpty AndAlso Me.BorderPen IsNot Nothing) Then
                g.DrawLine(Me.BorderPen, rr.Right - 1, rr.Top, rr.Right - 1, rr.Bottom)
            End If
        End Sub
    End Class
End Class
End Namespace
