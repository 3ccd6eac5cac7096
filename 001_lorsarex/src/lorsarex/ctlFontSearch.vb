' Runs the font search page: the search UI hands back results, and the results handlers clear the
' list and pass either file paths or index rows to _EnumFontFolder, then start ReadFontsBW. When
' _EnumFontFolder raises FontEnumerationFinished, mLoadFontsToListView fills ctlFLV and records
' each family's sorted row. Selection changes are gathered until Application.Idle, and then
' SetFont removes the previously previewed font with RemoveFontResourceEx, adds the new one
' privately and updates the property grid. _FontCount and _SelectionCount feed the host form's
' status bar, and most context menu clicks are passed on as events so the host form performs the
' action. EnumFontFolder must be assigned before any search result arrives, because both results
' handlers call it directly.
#Region "Imports directives"
Imports lorsarex.TaskDialog
Imports System.ComponentModel
Imports lorsarex.fontindex
Imports System.IO
Imports lorsarex.uemanager
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
#End Region

Namespace lorsarex
''' <summary>
''' Provides a container for the various controls that make up font index
''' search user interface.
''' </summary>

Public Class ctlFontSearch
    ''' <summary>
    ''' Filled by FindForm in Load and in the item check handler, and converted to frmMain
    ''' implicitly. CopyFonts and ctlFLV_SelectionFinished call into it without checking, so it is
    ''' Nothing until one of those two has run.
    ''' </summary>
    Private _ParentForm As frmMain

#Region "ctlFontSearch declarations"
    ''' <summary>
    ''' Declared WithEvents so that assigning the EnumFontFolder property also attaches
    ''' _EnumFontFolder_FontEnumerationFinished. That handler is where every search ends.
    ''' </summary>
    Private WithEvents _EnumFontFolder As cEnumFontFolder
    ''' <summary>
    ''' The font most recently added with AddFontResourceEx. SetFont calls UninstallCurrentFont
    ''' before replacing this field, so it is the only record of which private font resource has to
    ''' be removed.
    ''' </summary>
    Private _SelectedFont As cFontFamily
    Private _FontInfoPanel As cFontInfoPanel
    ''' <summary>
    ''' Only the FontPropertiesVisible setter keeps this in step with spcBottom.Panel2Collapsed.
    ''' mRestoreSettings and mSaveSettings work on the splitter directly.
    ''' </summary>
    Private _FontPropertiesVisible As Boolean = True
    Private _Logger As cLogger = Nothing
    ''' <summary>
    ''' Sent with FontCheckChanged so listeners can tell bulk changes from single clicks. It is True
    ''' only while mSelectFontsByVendorName or mSelectFontsByAttribute runs, unless a caller sets
    ''' pIsMassSelecting.
    ''' </summary>
    Private _IsMassSelecting As Boolean = False 'We are doing mass selection of fonts
    Private _RightClickItem As ListViewItem = Nothing
    Private _BeforeRightClickItem As ListViewItem = Nothing
    Private _IsRunTime As Boolean = False 'if designtime control can exit initalization routine

    ''' <summary>
    ''' Number of items loaded into ctlFLV. It is set after each load and after a confirmed copy or
    ''' move.
    ''' </summary>
    Private _FontCount As Integer = 0
    ''' <summary>
    ''' Kept up to date one step at a time: ItemCheck adds or subtracts one, and in Classic mode
    ''' each selection change does the same. After bulk operations it is reset from
    ''' ctlFLV.pSelectionCount so that the status bar count is exact again.
    ''' </summary>
    Private _SelectionCount As Integer = 0
    ''' <summary>
    ''' Count of results returned by the search, shown in lblResults. It can differ from _FontCount,
    ''' which counts the rows actually loaded.
    ''' </summary>
    Private _FontsFound As Integer = 0
    ''' <summary>
    ''' Decides which handler counts selections. In Checkbox mode only ItemCheck changes
    ''' _SelectionCount; in Classic mode ctlFLV_eItemSelectionChanged does.
    ''' </summary>
    Private _LvSelectionMode As eLvSelectionMode = eLvSelectionMode.Checkbox
    ''' <summary>
    ''' Index of the last item selected without Shift and outside mass selection. SetFont previews
    ''' this item when several are selected; -1 means none has been recorded yet.
    ''' </summary>
    Private _LastSelectedIndex As Integer = -1
    ''' <summary>
    ''' True from the first selection event of a burst until the Idle handler runs, so that
    ''' Application.Idle gets only one subscription at a time.
    ''' </summary>
    Private _idleHandlerSet As Boolean

    ''' <summary>
    ''' These toolstrip items belong to the host form and are only borrowed while
    ''' mLoadFontsToListView runs. _ToolstripPrevText holds the label text so it can be put back
    ''' afterwards.
    ''' </summary>
    Private _ToolstripProgressBar As ToolStripProgressBar
    Private _ToolstripLabel As ToolStripLabel
    Private _ToolstripPrevText As String = ""

    ''' <summary>
    ''' GDI flag that makes a font added by AddFontResourceEx private to this process.
    ''' RemoveFontResourceEx must be given the same flag, or the removal does not match the add.
    ''' </summary>
    Private Const FR_PRIVATE As Integer = &H10

    ' Adds a font resource from a file located anywhere on the file system
    Private Declare Unicode Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExW" ( _
      ByVal lpFileName As String, _
      ByVal fl As Integer, _
      ByVal pdv As IntPtr _
    ) As Integer

    ' Removes a font resource
    Private Declare Unicode Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExW" ( _
      ByVal lpFileName As String, _
      ByVal fl As Integer, _
      ByVal pdv As IntPtr _
    ) As Integer

#End Region

#Region "ctlFontSearch General Code"
    ''' <summary>
    ''' Sets the list's font-list ownership as early as possible. Load assigns it again just before
    ''' mInitObjectListview, so the value is in place when the list initialises.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ctlFLV.pFontListSelection = eFontListSelection.FontSearch
        ' pnFontListSelection set the fontlist that the ctlfontlistview list item belongs to

    End Sub
#End Region

#Region "ctlFontSearch Events"
    ''' <summary>
    ''' Raised at the start of Load with a status message for the host.
    ''' </summary>
    Public Event eControlLoading(ByVal pMessage As String)
    ''' <summary>
    ''' Raised by SetFont with the new font, and by FontEnumerationFinished with an empty title and
    ''' Nothing when a search returns no rows.
    ''' </summary>
    Public Event eFontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily)
    Public Event FontCheckChanged(ByVal pLI As ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean)
    Public Event eFontListChanged()
    Public Event ePropertyPanelClosed()
    Public Event eFinishedSelectingFonts()
    ''' <summary>
    ''' Each context menu event below is raised with the menu item's own sender and arguments. This
    ''' control does nothing else for these menu items; the subscriber decides what they do.
    ''' </summary>
    Public Event emnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFontName_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFontVendor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleRegular_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleBold_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectStyleBoldItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFormatTrueType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFormatOpenType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFormatType1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyDecorative_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyMonospaced_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySansSerif_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySerif_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyScript_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySymbol_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "ctlFontSearch Properties"
    Public Property pIsRunTime() As Boolean
        Get
            Return _IsRunTime
        End Get
        Set(ByVal value As Boolean)
            _IsRunTime = value
        End Set
    End Property
    ''' <summary>
    ''' Get/Set the enumfonts object used to enumerate and install/uninstall fonts
    ''' </summary>
    ''' <remarks></remarks>
    Public Property EnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
        Set(ByVal value As cEnumFontFolder)
            _EnumFontFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Get the selected font
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedFont() As cFontFamily
        Get
            Return _SelectedFont
        End Get
    End Property
    ''' <summary>
    ''' Get/Set the logger object
    ''' </summary>
    ''' <remarks></remarks>
    Public Property pLogger() As cLogger
        Get
            Return _Logger
        End Get
        Set(ByVal pLog As cLogger)
            _Logger = pLog
        End Set
    End Property
    ''' <summary>
    ''' Get/Set the font properties panel visible
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FontPropertiesVisible() As Boolean
        Get
            Return _FontPropertiesVisible
        End Get
        Set(ByVal value As Boolean)
            ' Collapsing Panel2 hides the property grid, so the panel shows exactly when value is
            ' True.
            spcBottom.Panel2Collapsed = Not value
            _FontPropertiesVisible = value
        End Set
    End Property
    ''' <summary>
    ''' Get the selection counts of the font list
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectionCounts() As cSelectionCounts
        Get
            Return ctlFLV.pSelectionCounts
        End Get
    End Property
    ''' <summary>
    ''' Get/Set the masselectionflag to indicate that the checks are changing because
    ''' the user is changing the select common or invert common controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Property pIsMassSelecting() As Boolean
        Get
            Return _IsMassSelecting
        End Get
        Set(ByVal bMassSelecting As Boolean)
            _IsMassSelecting = bMassSelecting
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the value by assigning to the property name. The setter turns checkboxes
    ''' on only for Checkbox mode and off for any other mode. That also changes how CopyFonts counts
    ''' the fonts it acts on, because it reads the CheckBoxes property.
    ''' </summary>
    Public Property pSelectionMode() As eLvSelectionMode
        Get
            pSelectionMode = _LvSelectionMode
        End Get
        Set(ByVal value As eLvSelectionMode)
            _LvSelectionMode = value
            ctlFLV.pUseCheckboxes = _LvSelectionMode = eLvSelectionMode.Checkbox
        End Set
    End Property
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Lays out ctlFLV under lblResults so that together they fill Panel1. For example, a panel 400
    ''' high with a 20-high label gives a list 380 high whose top is at lblResults.Bottom. Anchoring
    ''' on all four sides then keeps that fit as the splitter moves.
    ''' </summary>
    Private Sub ctlFontSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oPadding As Padding = Nothing
        Dim nTop As Integer = 0
        Dim nLeft As Integer = 0
        Dim nWidth As Integer = 0
        Dim nHeight As Integer = 0

        Try

            _ParentForm = Me.FindForm()

            RaiseEvent eControlLoading("Loading Search interface")

            nLeft = 0
            nTop = lblResults.Bottom
            ctlFLV.Location = New Point(nLeft, nTop)

            nWidth = spcBottom.Panel1.ClientRectangle.Width
            nHeight = spcBottom.Panel1.ClientRectangle.Height - lblResults.Height

            ctlFLV.Width = nWidth
            ctlFLV.Height = nHeight
            ' The AnchorStyles values are separate bits, so adding them gives the same result as
            ' combining them with Or.
            ctlFLV.Anchor = AnchorStyles.Left + AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Right

            ' oGlobal can be Nothing, as when the control is created without the application's
            ' globals. In that case the search UI gets no indexer or options.
            If Not IsNothing(oGlobal) Then
                ctlSearchUI.pGlobalFontIndexer = oGlobal.pFontIndexer
                ctlSearchUI.pGlobalFontIndexOptions = oGlobal.pFontIndexOptions
            End If

            ' The grid keeps showing this same panel object. SetFont only swaps its pFontFamily
            ' and refreshes the grid, so the grid's SelectedObject never needs to be set again.
            _FontInfoPanel = New cFontInfoPanel()

            PropertyGrid.CommandsVisibleIfAvailable = True
            PropertyGrid.SelectedObject = _FontInfoPanel
            PropertyGrid.ViewForeColor = Color.FromArgb(1, 1, 1)
            PropertyGrid.PropertySort = PropertySort.Categorized

            ctlFLV.pFontListSelection = eFontListSelection.FontSearch
            ctlFLV.mInitObjectListview()

        Catch ex As Exception
            Dim oEx As Exception = ex
        End Try
    End Sub
    ''' <summary>
    ''' The status bar belongs to the host form, so its font and selection counts are rewritten each
    ''' time this control becomes visible. Inside the development environment nothing is done.
    ''' </summary>
    Private Sub ctlFontSearch_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If modUtility.IsDevEnv() Then
            Return
        End If

        If Me.Visible Then
            mUpdateStatusBar()
        End If
    End Sub
    ''' <summary>
    ''' Shows a busy state when the search starts. _EnumFontFolder_FontEnumerationFinished undoes it
    ''' by restoring the default cursor and a black label with the count.
    ''' </summary>
    Private Sub ctlSearchUI_eSearchButtonClicked() Handles ctlSearchUI.eSearchButtonClicked
        Dim oForm As frmMain = Nothing
        Dim oFC As ctlFontSearch = Nothing

        oForm = Me.FindForm()
        If oForm Is Nothing Then
            Exit Sub
        End If

        oForm.Cursor = Cursors.WaitCursor
        lblResults.Text = "Searching..."
        lblResults.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Handles results given as a list of file paths. It clears both compare tabs on the host,
    ''' starts a new search log, empties the list in Batch add mode and starts reading the fonts.
    ''' Unlike the row-list handler, it does not set pDataSource.
    ''' </summary>
    Private Sub ctlSearchUI_eGotSearchResults(ByVal pFiles As ArrayList, ByVal pExecutionTime As Decimal) Handles ctlSearchUI.eGotSearchResults
        Dim oForm As frmMain = Nothing

        Try
            oForm = Me.FindForm()
        Catch ex As Exception

        End Try

        ' TypeOf returns False for Nothing, so this check also covers a failed or missing
        ' FindForm.
        If TypeOf oForm Is frmMain Then
            oForm.ctlTabCompareFonts.mClearFontCompareList()

            oForm.ctlTabCompareSelected.mClearFontCompareList()
        End If

        ' A new logger replaces _Logger for each search. FontEnumerationFinished closes it after
        ' writing its last lines.
        _Logger = New cLogger("log_search.txt", True, True, "Got search results...")
        _FontsFound = pFiles.Count
        ctlFLV.pAddMode = ctlFontListview.eAddMode.Batch
        ctlFLV.mClearItems()

        _EnumFontFolder.pFileList = pFiles
        _EnumFontFolder.pLogger = _Logger
        ' Work continues in _EnumFontFolder_FontEnumerationFinished, which loads the list and
        ' clears the busy state.
        _EnumFontFolder.ReadFontsBW()
    End Sub
    ''' <summary>
    ''' Same steps as the file-list handler, but the results are index rows. pDataSource is switched
    ''' to FontIndexRowList before the rows are assigned and reading starts.
    ''' </summary>
    Private Sub ctlSearchUI_eGotSearchResultsList(ByVal pFontIndexRowList As System.Collections.Generic.List(Of lorsarex.fontindex.cFontIndexRow), ByVal pExecutionTime As Decimal) Handles ctlSearchUI.eGotSearchResultsList
        Dim oForm As frmMain = Nothing

        Try
            oForm = Me.FindForm()
        Catch ex As Exception
        End Try

        If TypeOf oForm Is frmMain Then
            oForm.ctlTabCompareFonts.mClearFontCompareList()
            oForm.ctlTabCompareSelected.mClearFontCompareList()
        End If

        _Logger = New cLogger("log_search.txt", True, True, "Got search results...")
        _FontsFound = pFontIndexRowList.Count

        ctlFLV.pAddMode = ctlFontListview.eAddMode.Batch
        ctlFLV.mClearItems()

        _EnumFontFolder.pDataSource = cEnumFontFolder.eDataSource.FontIndexRowList
        _EnumFontFolder.pFontIndexRowList = pFontIndexRowList
        _EnumFontFolder.pLogger = _Logger
        _EnumFontFolder.ReadFontsBW()
    End Sub
    ''' <summary>
    ''' Goes through the property rather than the splitter so _FontPropertiesVisible stays in step,
    ''' then tells the host the panel was closed.
    ''' </summary>
    Private Sub pcProperties_CloseClicked() Handles pcProperties.CloseClicked
        FontPropertiesVisible = False
        RaiseEvent ePropertyPanelClosed()
    End Sub
    ''' <summary>
    ''' A right-click opens the context menu only when it lands on an item. The menu is placed at
    ''' the click point relative to the sender, and the item is remembered in _RightClickItem.
    ''' Right-clicking empty space does nothing.
    ''' </summary>
    Private Sub ctlFLV_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlFLV.eMouseDown
        Dim oItem As ListViewItem
        Dim sName As String = ""

        oItem = ctlFLV.lv.GetItemAt(e.X, e.Y)

        If e.Button = Windows.Forms.MouseButtons.Right _
            AndAlso Not IsNothing(oItem) Then
            mnuContext.Show(CType(sender, ListView), New Point(e.X, e.Y))
            _RightClickItem = oItem
        End If


    End Sub
    'This routine is called when a user clicks on the checkbox rather than the Name/description cell
    Private Sub ctlFLV_eItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ctlFLV.eItemCheck
        Dim oLI As ListViewItem = ctlFLV.lv.Items(e.Index)
        Dim bChecked As Boolean = CBool(e.NewValue)

        _ParentForm = Me.FindForm()

        RaiseEvent FontCheckChanged(oLI, bChecked, _IsMassSelecting)
        ' IIf returns Object, which works here because of late-bound arithmetic. For example, with
        ' 3 fonts checked, unchecking one leaves the count at 2.
        _SelectionCount += IIf(bChecked, 1, -1)

        ' While the host form is batch selecting fonts the status bar is not redrawn for each
        ' check. The caller is expected to refresh it once the batch is done.
        If Not _ParentForm.pBatchSelectingFonts Then

            mUpdateStatusBar()

        End If
    End Sub
    ''' <summary>
    ''' A range selection raises this event once per item. Waiting for Application.Idle means a
    ''' Shift-select of 50 rows leads to one SetFont instead of 50 font installs.
    ''' </summary>
    Private Sub ctlFLV_eSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlFLV.eSelectedIndexChanged
        If Not _idleHandlerSet Then
            _idleHandlerSet = True

            AddHandler Application.Idle, AddressOf ctlFLV_SelectionFinished

        End If
    End Sub
    ''' <summary>
    ''' Removing the handler first makes it run once per burst, and clearing the flag lets the next
    ''' selection subscribe again. With no items the host clears its font views; otherwise SetFont
    ''' previews the chosen font.
    ''' </summary>
    Private Sub ctlFLV_SelectionFinished(ByVal sender As Object, ByVal e As System.EventArgs)
        _idleHandlerSet = False
        RemoveHandler Application.Idle, AddressOf ctlFLV_SelectionFinished

        If ctlFLV.lv.Items.Count > 0 Then
            SetFont()
        Else
            _ParentForm.SelectNoFonts()
        End If

        mUpdateStatusBar()

        RaiseEvent eFinishedSelectingFonts()

        Debug.Print("SelectionFinished")
    End Sub

    Private Sub ctlFLV_eItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ctlFLV.eItemSelectionChanged
        Dim oLI As ListViewItem = e.Item
        Dim bSelected As Boolean = e.IsSelected
        Dim bIsMassSelecting As Boolean = False
        Dim nOriginalListIndex As Integer = 0

        ' A change counts as bulk if Shift is held or a mass selection is running. Bulk selections
        ' never move _LastSelectedIndex, so SetFont keeps showing the item the user last picked
        ' directly.
        bIsMassSelecting = (Control.ModifierKeys = Keys.Shift) Or _IsMassSelecting

        ' In Classic mode the selection is what marks a font, so counting and FontCheckChanged
        ' happen here. In Checkbox mode ItemCheck does both.
        If _LvSelectionMode = eLvSelectionMode.Classic Then
            _SelectionCount += IIf(bSelected, 1, -1)
        End If

        If bSelected Then
            If Not bIsMassSelecting Then
                _LastSelectedIndex = e.Item.Index
            End If
        End If

        If _LvSelectionMode = eLvSelectionMode.Classic Then
            RaiseEvent FontCheckChanged(oLI, bSelected, bIsMassSelecting)
        End If

    End Sub
    ''' <summary>
    ''' The order matters. The compare tab is marked dirty and the list is loaded first, then both
    ''' counts are taken from the loaded list. After that the busy state is cleared, the form is
    ''' enabled again and listeners are notified. The log is closed last, after every WriteLine.
    ''' CType to frmMain requires the control to sit on frmMain.
    ''' </summary>
    Private Sub _EnumFontFolder_FontEnumerationFinished() Handles _EnumFontFolder.FontEnumerationFinished
        Dim oForm As frmMain = CType(Me.FindForm, frmMain)

        _Logger.WriteLine("Seach: ReadFonts() end", False)

        _Logger.WriteLine("LoadFontsToListView() start", False)

        oForm.ctlTabCompareFonts.pIsDirty = True
        mLoadFontsToListView()
        _Logger.WriteLine("LoadFontsToListView() end", False)

        _FontCount = ctlFLV.lv.Items.Count
        _SelectionCount = ctlFLV.pSelectionCount

        oForm.Cursor = Cursors.Default
        ' _FontsFound is set by each results handler, so the label shows the number found
        ' rather than the number of rows loaded.
        lblResults.Text = String.Format("Search Results ({0:N0})", _FontsFound)
        lblResults.ForeColor = Color.Black
        oForm.oStatus.State = StatusBarState.Normal
        oForm.EnableForm(True)

        RaiseEvent eFontListChanged()

        ' An empty result still raises a selection change, with Nothing, so listeners clear
        ' whatever font they were showing.
        If ctlFLV.lv.Items.Count = 0 Then
            RaiseEvent eFontSelectionChanged("", Nothing)
        End If

        _Logger.CloseLog()

        mUpdateStatusBar()
    End Sub
#End Region

#Region "ctlFontSearch Methods"
    ''' <summary>
    ''' Applies accent colours to both title-bar panels. mRestoreSettings calls it last.
    ''' </summary>
    Public Sub SetAccentColors()
        modMenu.SetAccentColors(Me.pcTitleBar)
        modMenu.SetAccentColors(Me.pcProperties)
    End Sub
    ''' <summary>
    ''' Visibility is read from the splitter itself, so it is saved correctly even if it was changed
    ''' without the property.
    ''' </summary>
    Public Sub mSaveSettings()
        ctlFLV.mSaveColumnWidth()

        Dim bPropertiesSheetVisible As Boolean = Not spcBottom.Panel2Collapsed
        oGlobal.Settings.SetValue(SettingKey.searchPropertySheetVisible, bPropertiesSheetVisible)
        oGlobal.Settings.SetValue(SettingKey.searchSplitterTopPos, spcMain.SplitterDistance)
        oGlobal.Settings.SetValue(SettingKey.searchSplitterBottomPos, spcBottom.SplitterDistance)

    End Sub
    ''' <summary>
    ''' A splitter position of 0 or less is treated as not stored, which leaves the designer layout
    ''' in place. Setting SplitterDistance throws when the value falls outside the splitter's
    ''' allowed range, such as after a window size change, so each setting is tried on its own.
    ''' </summary>
    Public Sub mRestoreSettings()
        Dim oForm As frmMain = Nothing
        Dim bVisible As Boolean
        Dim nSplitterPos As Integer
        Try
            oForm = Me.FindForm()
        Catch ex As Exception

        End Try

        ctlFLV.mRestoreColumnWidths()

        ' The stored integer becomes the enum, and because it goes through the property the
        ' checkbox state of the list is updated too.
        pSelectionMode = oGlobal.Settings.GetInt(SettingKey.SelectionMode)

        bVisible = oGlobal.Settings.GetBool(SettingKey.searchPropertySheetVisible, True)
        spcBottom.Panel2Collapsed = Not bVisible

        If Not IsNothing(oForm) Then
            oForm.mnuViewSearchFontProperties.Checked = bVisible
        End If

        nSplitterPos = oGlobal.Settings.GetInt(SettingKey.searchSplitterTopPos)

        If nSplitterPos > 0 Then
            Try
                spcMain.SplitterDistance = nSplitterPos
            Catch ex As Exception

            End Try

        End If

        nSplitterPos = oGlobal.Settings.GetInt(SettingKey.searchSplitterBottomPos)

        If nSplitterPos > 0 Then
            Try
                spcBottom.SplitterDistance = nSplitterPos
            Catch ex As Exception

            End Try

        End If

        ' The fixed panels are set after the positions are restored, so later resizes keep the
        ' search area and the property panel at their restored sizes.
        Me.spcMain.FixedPanel = FixedPanel.Panel1
        Me.spcBottom.FixedPanel = FixedPanel.Panel2

        SetAccentColors()

    End Sub
#Region "Font Installation"
    ''' <summary>
    ''' Adds the selected font as a private GDI font so it can be previewed without being installed
    ''' for the whole system. TrueType and OpenType pass one file. Type1 passes metric and font file
    ''' joined by "|", with the metric file first. Other types are not added and bdone stays False.
    ''' On success, EnumSingleFont reads the font again now that GDI can see it.
    ''' </summary>
    Public Sub InstallCurrentFont()
        Dim nRc As Integer
        Dim bdone As Boolean

        If _SelectedFont Is Nothing Then
            Return
        End If

        Dim sFontFile As String = _SelectedFont.pFontFile
        Dim sMetricFile As String = _SelectedFont.sMetricFile
        Dim sFullName As String = _SelectedFont.pFullName

        Dim nFontsInstalled As Integer = 0

        If IsNothing(_SelectedFont) Then
            Debug.Print("ctlFontSearch_InstallFont - Nothing")
            Return
        End If

        Select Case _SelectedFont.nFontType
            Case eFontType.OpenType, eFontType.TrueType
                sFullName = _SelectedFont.pFullName
                nRc = AddFontResourceEx(sFontFile, FR_PRIVATE, IntPtr.Zero)
                bdone = nRc > 0
            Case eFontType.Type1 'file1|file2 
                Dim sTemp As String = sMetricFile & "|" & sFontFile

                nRc = AddFontResourceEx(sTemp, FR_PRIVATE, IntPtr.Zero)
                bdone = nRc > 0

        End Select

        If bdone Then
            nFontsInstalled = _EnumFontFolder.EnumSingleFont(_SelectedFont)
        End If

    End Sub
    ''' <summary>
    ''' Builds the same string InstallCurrentFont used, so GDI matches the removal to the earlier
    ''' add. Vector is included here as well. For a type not listed the string stays empty, and
    ''' RemoveFontResourceEx is still called with it.
    ''' </summary>
    Public Sub UninstallCurrentFont()
        Dim sInstallString As String = ""
        Dim nRc As Integer = 0

        If IsNothing(_SelectedFont) Then
            Debug.Print("ctlFontSearch_UninstallCurrentFont - Nothing")
            Return
        End If

        Select Case _SelectedFont.nFontType
            Case eFontType.OpenType, eFontType.TrueType, eFontType.Vector
                sInstallString = _SelectedFont.pFontFile
            Case eFontType.Type1 'file1|file2 
                sInstallString = _SelectedFont.sMetricFile & "|" & _SelectedFont.pFontFile

        End Select

        nRc = RemoveFontResourceEx(sInstallString, FR_PRIVATE, IntPtr.Zero)

        Debug.Print("ctlFontSearch_UninstallCurrentFont - " & sInstallString)

    End Sub
#End Region
#Region "Font Selection"
    ''' <summary>
    ''' Select fonts by filename.  Called from the navigation tree select font tree node
    ''' Font is selected, scrolled into view, and other fonts are deselected
    ''' </summary>
    ''' <param name="pFileName"></param>
    ''' <param name="pScrollIntoView"></param>
    ''' <param name="pSelect"></param>
    ''' <param name="pDeselectAll"></param>
    ''' <remarks></remarks>
    Public Sub mSelectFontsByFileName(ByVal pFileName As String, ByVal pScrollIntoView As Boolean, ByVal pSelect As Boolean, ByVal pDeselectAll As Boolean)
        ' A return of -1 means the file is not in the list, and then neither the selection nor the
        ' status bar changes.
        Dim nIndex As Integer = -1

        nIndex = ctlFLV.mGetItemIndexByFileName(pFileName, True)

        If nIndex > -1 Then
            If pScrollIntoView Then
                ctlFLV.lv.Items(nIndex).EnsureVisible()
            End If

            ' Existing selections are cleared only when the list does not have focus, so a request
            ' made while the user is working in the list adds to their selection rather than
            ' replacing it.
            If pDeselectAll And Not ctlFLV.lv.Focused Then
                ctlFLV.mClearSelection()
            End If

            If pSelect Then
                ctlFLV.lv.Items(nIndex).Selected = True
            End If

            ' The count is reset from the list rather than adjusted, because the clear and select
            ' steps can change any number of items.
            _SelectionCount = ctlFLV.pSelectionCount

            mUpdateStatusBar()
        End If
    End Sub
    ''' <summary>
    ''' Select font by vendor name
    ''' </summary>
    ''' <param name="pVendorName"></param>
    ''' <remarks></remarks>
    Public Sub mSelectFontsByVendorName(ByVal pVendorName As String)
        ' The mass flag surrounds only the call to ctlFLV, so the check and selection events it
        ' causes are reported as bulk. The count is then reset once from the list.
        pIsMassSelecting = True
        ctlFLV.mSelectFontsByVendor(pVendorName)
        pIsMassSelecting = False
        _SelectionCount = ctlFLV.pSelectionCount
        mUpdateStatusBar()
    End Sub
    ''' <summary>
    ''' Select by font format,style, or class
    ''' </summary>
    ''' <param name="pAttribute"></param>
    ''' <remarks></remarks>
    Public Sub mSelectFontsByAttribute(ByVal pAttribute As String)
        ' The comparison is case-insensitive, but every branch, including Case Else, passes the
        ' original string unchanged to ctlFLV.mSelectFontsByAttributes. The Case lists only group
        ' the words by kind.
        pIsMassSelecting = True
        Select Case pAttribute.ToUpper
            Case "ALL", "NONE", "REGULAR", "BOLD", "BOLDITALIC", "ITALIC"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case "DECORATIVE", "MONOSPACED", "SANSSERIF", "SERIF", "SCRIPT", "SYMBOL"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case "TRUETYPE", "OPENTYPE", "TYPE1"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case Else
                ctlFLV.mSelectFontsByAttributes(pAttribute)
        End Select
        pIsMassSelecting = False
        _SelectionCount = ctlFLV.pSelectionCount
        mUpdateStatusBar()
    End Sub
    Public Sub mRefreshSelectionCounts()
        ctlFLV.mRefreshSelectionCounts()
    End Sub
#End Region
    ''' <summary>
    ''' Builds the two status texts. For example, a _FontCount of 1 gives "1 font", 1234 gives
    ''' "1,234 fonts" where the culture groups thousands with commas, and zero selected leaves the
    ''' second text empty. Nothing is written when there is no host form.
    ''' </summary>
    Public Sub mUpdateStatusBar()
        Dim sFCount As String = FormatNumber(_FontCount, 0) + " font" + IIf(_FontCount = 1, "", "s")
        Dim sSCount As String = ""

        Dim oForm As frmMain = CType(Me.FindForm, frmMain)
        If _SelectionCount > 0 Then
            sSCount = FormatNumber(_SelectionCount, 0) & " selected"
        End If

        If oForm IsNot Nothing Then
            oForm.oStatus.SetValues(sFCount, sSCount)
        End If

    End Sub
    ''' <summary>
    ''' Runs the search again, which leads through the results handlers back to a full list reload.
    ''' </summary>
    Public Sub mRefreshSearch()
        ctlSearchUI.DoSearch()
    End Sub
#End Region

#Region "Context Menu"
    Private Sub mnuProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties.Click
        RaiseEvent emnuProperties_Click(sender, e)
    End Sub
    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RaiseEvent emnuRefresh_Click(sender, e)
    End Sub
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        RaiseEvent emnuSelectAll_Click(sender, e)
    End Sub
    Private Sub mnuSelectFontName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFontName.Click
        RaiseEvent emnuSelectFontName_Click(sender, e)
    End Sub
    Private Sub mnuSelectFontVendor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFontVendor.Click
        RaiseEvent emnuSelectFontVendor_Click(sender, e)
    End Sub
    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectNone.Click
        RaiseEvent emnuSelectNone_Click(sender, e)
    End Sub
    Private Sub mnuSelectStyleRegular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleRegular.Click
        RaiseEvent emnuSelectStyleRegular_Click(sender, e)
    End Sub
    Private Sub mnuSelectStyleBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleBold.Click
        RaiseEvent emnuSelectStyleBold_Click(sender, e)
    End Sub
    Private Sub mnuSelectStyleItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleItalic.Click
        RaiseEvent emnuSelectStyleItalic_Click(sender, e)
    End Sub
    Private Sub mnuSelectStyleBoldItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectStyleBoldItalic.Click
        RaiseEvent emnuSelectStyleBoldItalic_Click(sender, e)
    End Sub
    Private Sub mnuSelectFormatTrueType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFormatTrueType.Click
        RaiseEvent emnuSelectFormatTrueType_Click(sender, e)
    End Sub
    Private Sub mnuSelectFormatOpenType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFormatOpenType.Click
        RaiseEvent emnuSelectFormatOpenType_Click(sender, e)
    End Sub
    Private Sub mnuSelectFormatType1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFormatType1.Click
        RaiseEvent emnuSelectFormatType1_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilyDecorative_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilyDecorative.Click
        RaiseEvent emnuSelectFamilyDecorative_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilyMonospaced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilyMonospaced.Click
        RaiseEvent emnuSelectFamilyMonospaced_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilySansSerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilySansSerif.Click
        RaiseEvent emnuSelectFamilySansSerif_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilySerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilySerif.Click
        RaiseEvent emnuSelectFamilySerif_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilyScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilyScript.Click
        RaiseEvent emnuSelectFamilyScript_Click(sender, e)
    End Sub
    Private Sub mnuSelectFamilySymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFamilySymbol.Click
        RaiseEvent emnuSelectFamilySymbol_Click(sender, e)
    End Sub
    Private Sub mnuSelectColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectColumns.Click
        RaiseEvent emnuSelectColumns_Click(sender, e)
    End Sub
    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        RaiseEvent emnuPrint_Click(sender, e)
    End Sub
    Private Sub mnuUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUninstall.Click
        RaiseEvent emnuUninstall_Click(sender, e)
    End Sub
    Private Sub mnuInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInstall.Click
        RaiseEvent emnuInstall_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Copy and move are handled here rather than raised as events; each menu item only chooses the
    ''' CopyFonts mode.
    ''' </summary>
    Private Sub mnuCopy_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopy.Click
        CopyFonts(eCopyMoveMode.CopyToFolder)
    End Sub
    Private Sub mnuMove_Click(sender As System.Object, e As System.EventArgs) Handles mnuMove.Click
        CopyFonts(eCopyMoveMode.MoveToFolder)
    End Sub
    Private Sub mnuDelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuDelete.Click
    End Sub
    Private Sub mnuRename_Click(sender As System.Object, e As System.EventArgs) Handles mnuRename.Click
    End Sub
    Private Sub mnuCopyToFontGroup_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyToFontGroup.Click
        CopyFonts(eCopyMoveMode.CopyToGroup)
    End Sub
    Private Sub mnuMoveToFontGroup_Click(sender As System.Object, e As System.EventArgs) Handles mnuMoveToFontGroup.Click
        CopyFonts(eCopyMoveMode.MoveToGroup)
    End Sub
    ''' <summary>
    ''' Opens the file of the first selected item. The row is mapped through GetFontFamilyListIndex
    ''' because sorting means the row order no longer matches pFontList. At least one item must be
    ''' selected, or SelectedItems(0) throws.
    ''' </summary>
    Private Sub mnuShowInWindowsExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowInWindowsExplorer.Click
        Dim sFile As String
        Dim nIndex As Integer = 0
        Dim oFontFamily As cFontFamily

        nIndex = GetFontFamilyListIndex(ctlFLV.lv.SelectedItems(0))
        oFontFamily = _EnumFontFolder.pFontList(nIndex)
        sFile = oFontFamily.pFontFile

        ShowInWindowsExplorer(sFile, ProcessWindowStyle.Normal)

        oFontFamily = Nothing
    End Sub
#End Region

#Region "ctlFontSearch Private Methods"

#Region "Populate List on Fonts"
    ''' <summary>
    ''' Adds every family with its position in pFontList, binds and sorts the list, and then writes
    ''' the sorted row index back into each family's nListViewIndex. For example, the family at
    ''' position 5 that sorts to the top gets nListViewIndex 0. The host's progress bar is shown
    ''' from 0 and hidden again when the load ends.
    ''' </summary>
    Private Sub mLoadFontsToListView()
        Dim oFamily As cFontFamily
        Dim bShowFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)
        Dim nIndex As Integer = -1
        Dim oForm As frmMain = CType(Me.FindForm, frmMain)
        _ToolstripProgressBar = oForm.tsProgress
        _ToolstripLabel = oForm.tsLabel2
        _ToolstripPrevText = oForm.tsLabel2.Text

        Dim nFonts As Integer = _EnumFontFolder.pFontList.Count
        Dim nPercent As Integer = 0
        _ToolstripLabel.Text = "Adding fonts to list..."
        _ToolstripLabel.Visible = True 'restore tool progress info
        _ToolstripProgressBar.Value = 0
        _ToolstripProgressBar.Visible = True

        ctlFLV.mClearItems()

        For Each oFamily In _EnumFontFolder.pFontList
            ' nIndex starts at -1, so the first family is added with index 0 and the indexes match
            ' pFontList positions.
            nIndex += 1

            ctlFLV.mAddItem(oFamily, nIndex)

        Next
        ctlFLV.mBindListToListView()

        ctlFLV.mApplySort()

        ' Runs after mApplySort on purpose: only then are the final item indexes known.
        For Each oLi As BrightIdeasSoftware.OLVListItem In ctlFLV.lv.Items
            nIndex = GetFontFamilyListIndex(oLi)

            oFamily = _EnumFontFolder.pFontList(nIndex)
            oFamily.nListViewIndex = oLi.Index

        Next

        ctlFLV.mSelectFirst()
        ctlFLV.mSelectFirst() '8-03-13

        _ToolstripLabel.Text = _ToolstripPrevText
        _ToolstripProgressBar.Visible = False
    End Sub
#End Region
#Region "Preview and Properties Panel"
    ''' <summary>
    ''' Picks one item to preview. With a single selection it uses that item; with several it uses
    ''' _LastSelectedIndex. When that index is not valid, for example -1, the lookup throws and the
    ''' first item of the list is used instead, whether or not it is selected.
    ''' </summary>
    Private Sub SetFont()
        Dim oLi As ListViewItem = Nothing
        Dim oOLVItem As BrightIdeasSoftware.OLVListItem = Nothing
        Dim nListIndex As Integer = -1
        Dim sTitle As String = Nothing

        If ctlFLV.lv.SelectedItems.Count = 0 Then
            Return
        End If

        Dim oFont As cFontFamily = Nothing

        If ctlFLV.pSelectionCount = 1 Then
            oOLVItem = ctlFLV.lv.SelectedItem

        Else
            Try
                oOLVItem = ctlFLV.lv.Items(_LastSelectedIndex)
            Catch ex As Exception
                If ctlFLV.pSelectionCount > 0 Then
                    oOLVItem = ctlFLV.lv.Items(0)
                End If

            End Try

        End If

        If oOLVItem Is Nothing Then
            Exit Sub
        End If

        ' The row object holds the font's position in pFontList, which is how a sorted item finds
        ' its family.
        nListIndex = CType(oOLVItem.RowObject, cFontListviewItem).pFontListIndex
        oFont = _EnumFontFolder.pFontList(nListIndex)

        ' Has to run before _SelectedFont is replaced, because UninstallCurrentFont removes
        ' whatever that field currently holds. Reversing the two steps would leave the old private
        ' font loaded.
        UninstallCurrentFont()
        _SelectedFont = oFont
        If oFont.bRefreshInfo Then
            oFont.bRefreshInfo = False
        End If

        InstallCurrentFont()

        RaiseEvent eFontSelectionChanged(sTitle, _SelectedFont)

        ' The menu captions are rebuilt for the new font, so "Select by name" and "Select by
        ' vendor" always refer to the font being previewed.
        mnuSelectFontName.Text = "Select '" & _SelectedFont.sFaceName & "' Fonts"
        mnuSelectFontVendor.Text = "Select '" & _SelectedFont.pFontIndexRow.Vendor & "' Fonts"

        _FontInfoPanel.pFontFamily = oFont

        PropertyGrid.Refresh()


    End Sub
#End Region

#End Region

#Region "Add Fonts to Search, Font A, Font B, and FontGroups"
    ''' <summary>
    ''' Gathers the marked fonts into frmAddtoFontGroup for copy or move to a folder or font group.
    ''' With checkboxes on, checked items count, or the selected items when nothing is checked;
    ''' otherwise selected items count. Group modes stop early when the font group folder is not
    ''' valid, and an empty list stops with a message.
    ''' </summary>
    Public Sub CopyFonts(ByVal pMode As eCopyMoveMode)
        Dim frm As frmAddtoFontGroup
        Dim oFF As cFontFamily = Nothing
        Dim oLV As BrightIdeasSoftware.ObjectListView = Nothing
        Dim oCheckedLI As BrightIdeasSoftware.OLVListItem = Nothing
        Dim nFontsSelected As Integer = 0
        Dim oFonts As cFontFamilyCollection = Nothing
        Dim oRc As DialogResult
        Dim nItemIndex As Integer = -1

        Dim bValid As Boolean = False
        Dim nOrigListIndex As Integer = -1
        Dim bFamilyAdd As Boolean = False
        Dim nTotalItems As Integer
        Dim sMessage As String = ""
        Dim sRecommendation As String = ""
        Dim bChecked As Boolean = False
        Dim oResult As DialogResult
        Dim oLI As ListViewItem = Nothing

        oLV = ctlFLV.lv
        oFonts = EnumFontFolder.pFontList
        bChecked = oLV.CheckBoxes
        If bChecked Then
            nFontsSelected = oLV.CheckedItems.Count
        Else
            nFontsSelected = oLV.SelectedItems.Count
        End If

        If (pMode = eCopyMoveMode.CopyToGroup) Or (pMode = eCopyMoveMode.MoveToGroup) Then
            If Not oGlobal.FontGroup.pIsValid Then
                sMessage = "The Font Groups folder is missing or invalid."
                sRecommendation = "Use the Font Groups tab on the Options screen to specify a path for the Font Groups folder."

                cTaskDialog.MessageBox( _
                        oGlobal.appName, _
                        sMessage, _
                        sRecommendation, _
                        "", _
                        "", _
                        "", _
                        eTaskDialogButtons.OK, _
                        eSysIcons.Warning, eSysIcons.Information)

                Return

            End If

        End If

        nTotalItems = oLV.Items.Count
        If nTotalItems = 0 Then
            sMessage = "This folder is empty."
            Select Case pMode
                Case eCopyMoveMode.CopyToFolder, eCopyMoveMode.CopyToGroup
                    sRecommendation = "There are no fonts to copy."

                Case eCopyMoveMode.MoveToFolder, eCopyMoveMode.MoveToGroup
                    sRecommendation = "There are no fonts to move."

            End Select

            oResult = cTaskDialog.MessageBox( _
                    oGlobal.appName, _
                    sMessage, _
                    sRecommendation, _
                    "", _
                    "", _
                    "", _
                    eTaskDialogButtons.OK, _
                    eSysIcons.Question, eSysIcons.Information)

            Return

        End If

        ' An item near the selection that will stay is chosen before the dialog opens, so there is
        ' something to select after moved fonts leave the list.
        oLI = modListView.SelectClosestUnselectedItem(oLV)

        'If move, make sure all fonts are uninstalled before starting operation
        If (pMode = eCopyMoveMode.MoveToFolder) Or (pMode = eCopyMoveMode.MoveToGroup) Then
            ' For moves, the privately added preview font is removed and the host deselects all
            ' fonts before any file is handed to the dialog.
            UninstallCurrentFont()
            _ParentForm.SelectNoFonts(False)
        End If

        frm = New frmAddtoFontGroup(pMode, "", False)
        frm.pHostForm = CType(Me.FindForm, frmMain)


        For Each oCheckedLI In oLV.Items
            bFamilyAdd = False

            If bChecked Then
                ' With checkboxes on, a selected item qualifies only when nothing is checked. For
                ' example, 0 checked and 2 selected passes those 2, while 1 checked passes only
                ' that 1.
                bValid = oCheckedLI.Checked Or ((oCheckedLI.Selected) And (nFontsSelected = 0))
            Else
                bValid = oCheckedLI.Selected
            End If

            If bValid Then
                nOrigListIndex = GetFontFamilyListIndex(oCheckedLI)
                oFF = oFonts.Item(nOrigListIndex)

                ' Only types stored as files are passed on; PrinterDevice and any type not listed
                ' here leave bFamilyAdd False and are skipped.
                Select Case oFF.nFontType
                    Case eFontType.Raster, eFontType.Vector, eFontType.TrueType, eFontType.OpenType, eFontType.Type1
                        bFamilyAdd = True
                    Case eFontType.PrinterDevice
                        bFamilyAdd = False
                End Select

                If bFamilyAdd Then
                    frm.pFonts.Add(oFF)
                End If

            End If

        Next
        oFF = Nothing
        oCheckedLI = Nothing

        ' Both compare tabs stop laying out while the dialog is open. They resume at the end on
        ' either result.
        _ParentForm.ctlTabCompareFonts.SuspendLayout()
        _ParentForm.ctlTabCompareSelected.SuspendLayout()
        oRc = frm.ShowDialog()
        frm.Dispose()

        If oRc = Windows.Forms.DialogResult.OK Then
            ' After a confirmed operation the search runs again so the list shows the files as
            ' they are now. The item saved earlier is then selected, or the first item if none was
            ' saved.
            mRefreshSearch()

            If (oLV.Items.Count) > 0 Then
                If Not IsNothing(oLI) Then
                    oLI.Selected = True
                    oLI.EnsureVisible()

                Else
                    ctlFLV.mSelectFirst()
                End If

            Else
                _ParentForm.SelectNoFonts()

            End If

            ' Both counts are reset from ctlFLV because the new search replaced the list contents.
            _FontCount = ctlFLV.pItemCount
            _SelectionCount = ctlFLV.pSelectionCount
            mUpdateStatusBar()

        Else
            ' When the dialog is cancelled, the first selected item is deselected and selected
            ' again so the list raises its selection events again. That previews the font once
            ' more, which matters after a move removed it. A failure in this step is ignored.
            If oLV.Items.Count > 0 Then
                If oLV.SelectedItems.Count > 0 Then
                    Try
                        nItemIndex = oLV.SelectedItems(0).Index
                        oLV.Items(nItemIndex).Selected = False
                        oLV.Items(nItemIndex).Selected = True

                    Catch ex As Exception

                    End Try

                End If

            End If

        End If

        _ParentForm.ctlTabCompareFonts.ResumeLayout()
        _ParentForm.ctlTabCompareSelected.ResumeLayout()

    End Sub
#End Region

End Class
End Namespace
