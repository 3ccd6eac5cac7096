' Hosts the list of installed fonts and keeps the status bar, the property grid and the context
' menu in step with it, while most actions are handed to the host form as events. ReadFonts clears
' the list, disables the host's refresh commands and starts the cEnumFonts object, which then
' reports back through FontEnumInit, FontEnumEnd for progress, FontEnumFamilyCreated for each
' family, and FontEnumerationFinished, which binds, sorts and selects the first row. Selection
' changes are not handled one by one: they attach a single Application.Idle handler, so SetFont
' and the status bar run once after a burst of changes. _FontCount and _SelectionCount feed
' mUpdateStatusBar, and most paths expect _ParentForm to be a loaded frmMain and EnumFonts to be
' assigned before ReadFonts is called.
Option Explicit On

Imports lorsarex.UI
Imports BrightIdeasSoftware
Imports System.ComponentModel
Imports System.Drawing.Text
Imports lorsarex.INI
Imports lorsarex.TaskDialog
Namespace lorsarex
Public Class ctlInstalledFonts

#Region "Events"
    ''' <summary>
    ''' Raised by the Load handler with a fixed message, before the property grid and the font list
    ''' are set up.
    ''' </summary>
    Public Event eControlLoading(ByVal pMessage As String)
    ''' <summary>
    ''' Raised by SetFont after _SelectedFont changes; SetFont passes its local title variable,
    ''' which it never assigns, so the first argument arrives as Nothing.
    ''' </summary>
    Public Event FontSelectionChanged(ByVal sFontTitle As String, ByVal pSelectedFont As cFontFamily)
    ''' <summary>
    ''' Raised from ItemCheck in checkbox mode and from ItemSelectionChanged in Classic mode; the
    ''' third argument says whether the change belongs to a batch (mass selection flag, or Shift
    ''' held in Classic mode).
    ''' </summary>
    Public Event FontCheckChanged(ByVal pLI As ListViewItem, ByVal pChecked As Boolean, ByVal pIsMassSelecting As Boolean)
    Public Event ePropertyPanelClosed()
    Public Event eFontEnumerationFinished()
    Public Event eFinishedSelectingFonts()
    ''' <summary>
    ''' Each context-menu click handler below re-raises its event with the same sender and
    ''' arguments, so the host decides what a menu command does; only the copy, move and explorer
    ''' items act inside this control.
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
    Public Event emnuSelectFamilyDecorative_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyMonospaced_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySansSerif_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySerif_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilyScript_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectFamilySymbol_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuSelectColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event emnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the FontEnum* handlers receive the
    ''' enumerator's events; it must be assigned through EnumFonts before ReadFonts, which uses it
    ''' without a check.
    ''' </summary>
    Private WithEvents _EnumFonts As cEnumFonts
    ''' <summary>
    ''' Filled in by the Load handler; the status bar, ItemCheck and ReadFonts use it directly, so
    ''' the control expects to sit on a frmMain.
    ''' </summary>
    Private _ParentForm As frmMain
    ''' <summary>
    ''' Assigned only by SetFont; CopyFonts passes it to the host's RefreshFontViews after a move or
    ''' copy.
    ''' </summary>
    Private _SelectedFont As cFontFamily
    ''' <summary>
    ''' Initial makes ReadFonts open a fresh startup log before enumerating.
    ''' </summary>
    Private _ReadMode As FontReadMode = FontReadMode.Initial
    ''' <summary>
    ''' The object shown in PropertyGrid; SetFont swaps its font family and then refreshes the grid.
    ''' </summary>
    Private _FontInfoPanel As cFontInfoPanel = New cFontInfoPanel
    ''' <summary>
    ''' Created by ReadFonts in Initial mode or assigned through pLogger, and closed and set to
    ''' Nothing when enumeration finishes; LogInfo and FontEnumFamilyCreated skip logging while it
    ''' is Nothing.
    ''' </summary>
    Private _Logger As cLogger = Nothing
    ''' <summary>
    ''' True only while mSelectFontsByVendorName or mSelectFontsByAttribute runs, so selection
    ''' handlers treat each change as part of a batch rather than a new anchor.
    ''' </summary>
    Private _IsMassSelecting As Boolean = False
    Private _FontPropertiesVisible As Boolean = True
    Private _HeaderImageList As ImageList = New ImageList
    Private _bShowHiddenFonts As Boolean = False

    ''' <summary>
    ''' Number of rows in the list, taken after enumeration and after a move; shown by
    ''' mUpdateStatusBar.
    ''' </summary>
    Private _FontCount As Integer = 0
    ''' <summary>
    ''' Number of selected or checked fonts shown in the status bar; ItemCheck adjusts it by +1 or
    ''' -1, other paths reload it from ctlFLV.pSelectionCount, and it is reset to 0 on a mode change
    ''' or a finished enumeration.
    ''' </summary>
    Private _SelectionCount As Integer = 0
    ''' <summary>
    ''' Classic treats row selection as the user's choice and forwards it as FontCheckChanged;
    ''' Checkbox shows checkboxes and forwards only ItemCheck.
    ''' </summary>
    Private _LvSelectionMode As eLvSelectionMode = eLvSelectionMode.Classic
    ''' <summary>
    ''' Row index of the last item selected without Shift; SetFont shows this row when several are
    ''' selected, and it stays -1 until a first plain selection happens.
    ''' </summary>
    Private _LastSelectedIndex As Integer = -1

    ''' <summary>
    ''' Ensures the Idle handler is attached at most once per burst of selection changes;
    ''' lvInstalled_SelectionFinished clears it again.
    ''' </summary>
    Private _idleHandlerSet As Boolean
    Private _Progress As frmRefreshFonts
    Private _Splash As frmSplash
#End Region

#Region "EventHandlers"
    ''' <summary>
    ''' The property grid is bound to _FontInfoPanel before the list is initialised, so SetFont
    ''' later only needs to swap the panel's font family.
    ''' </summary>
    Private Sub ctlInstalledFonts_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' If FindForm returns no form or a form that is not frmMain, the cast fails, the
            ' exception is swallowed and _ParentForm stays Nothing.
            _ParentForm = CType(Me.FindForm, frmMain)
        Catch ex As Exception
        End Try
        RaiseEvent eControlLoading("Loading Installed Fonts interface")
        PropertyGrid.CommandsVisibleIfAvailable = True
        PropertyGrid.SelectedObject = _FontInfoPanel
        ' Three-argument FromArgb gives an opaque, near-black text colour for the grid values.
        PropertyGrid.ViewForeColor = Color.FromArgb(1, 1, 1)
        PropertyGrid.PropertySort = PropertySort.Categorized
        ' The list is told which font source it shows before mInitObjectListview sets it up.
        ctlFLV.pFontListSelection = eFontListSelection.InstalledFonts
        ctlFLV.mInitObjectListview()
    End Sub

    Private Sub ctlInstalledFonts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the caption panel exactly as wide as the font list when the control resizes.
        pcTitleBar.Width = Me.ctlFLV.Width
    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    ctlInstalledFonts_VisibleChanged
    ' Description:  This event is called when we are switching tabs in the main form.
    '               The status bar is refreshed so it shows the values of this tab.
    '-------------------------------------------------------------------------------------
    Private Sub ctlInstalledFonts_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Skipped when IsDevEnv reports true, so the status bar code, which needs
        ' _ParentForm.oStatus, does not run then.
        If IsDevEnv() Then
            Exit Sub
        End If

        ' Only the visible tab writes to the shared status bar, so switching tabs shows this tab's
        ' counts.
        If Me.Visible Then
            mUpdateStatusBar()
        End If
    End Sub

    ''' <summary>
    ''' Instead of reacting to every change, the work is deferred to Application.Idle, which fires
    ''' once the message queue is empty; a drag or Shift range that changes twenty rows therefore
    ''' triggers one SetFont, not twenty.
    ''' </summary>
    Private Sub lvInstalled_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlFLV.eSelectedIndexChanged
        If Me._idleHandlerSet = False Then
            Me._idleHandlerSet = True
            AddHandler Application.Idle, AddressOf lvInstalled_SelectionFinished
        End If

    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    lvInstalled_ItemCheck
    ' Description:  Remember that we use SelectionMode.MultiSimple which results in a weird
    '               callstack.
    '               We ultimately trap the ItemCheck event so In this event it becomes
    '               all the more important to ensure the state of the list item.
    '-------------------------------------------------------------------------------------
    Private Sub lvInstalled_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ctlFLV.eItemCheck
        ' e.Index is the row position in the list; NewValue is a CheckState, and the Boolean
        ' conversion gives False for Unchecked and True for both Checked and Indeterminate.
        Dim li As ListViewItem = Me.ctlFLV.lv.Items(e.Index)
        Dim bChecked As Boolean = CType(e.NewValue, Boolean)

        RaiseEvent FontCheckChanged(li, bChecked, Me.IsMassSelecting)
        ' Counts incrementally: checking three rows from zero gives 3, unchecking one of them
        ' gives 2; the count is not recomputed from the list here.
        _SelectionCount += IIf(bChecked = True, 1, -1)
        ' While the host is selecting fonts in a batch the status bar is left alone for each item.
        If _ParentForm.pBatchSelectingFonts = False Then
            mUpdateStatusBar()
        End If
    End Sub

    Private Sub lvInstalled_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ctlFLV.eItemSelectionChanged
        Dim li As ListViewItem = e.Item
        Dim bSelected As Boolean = e.IsSelected
        ' Equality with Keys.Shift means only Shift on its own counts; Shift+Ctrl does not, while
        ' a running mass selection always counts as Shift.
        Dim bIsShiftKeyDown As Boolean = (System.Windows.Forms.Control.ModifierKeys = (System.Windows.Forms.Keys.Shift)) Or (Me._IsMassSelecting = True)
        Dim iFontListIndex As Integer = 0
        ' Reloads the count from the list on every selection change, overriding any incremental
        ' value.
        Me._SelectionCount = Me.ctlFLV.pSelectionCount

        If bSelected = True Then
            Debug.Print("_LastSelectedIndex=" & e.Item.Index)
            ' Keeping the anchor during Shift-extended selection means SetFont shows the row first
            ' clicked, not the far end of the range; for example clicking row 5 then
            ' Shift-clicking row 9 leaves the index at 5.
            If bIsShiftKeyDown = False Then
                _LastSelectedIndex = e.Item.Index
            End If

            ' Maps the row to its position in _EnumFonts.pFontList via GetFontFamilyListIndex and
            ' stores the row's current list position back on that font family.
            iFontListIndex = GetFontFamilyListIndex(e.Item)
            _EnumFonts.pFontList(iFontListIndex).nListViewIndex = e.Item.Index
        End If

        ' In Classic mode selecting a row acts like checking it, so the same event as ItemCheck is
        ' raised; in Checkbox mode only ItemCheck raises it.
        If _LvSelectionMode = eLvSelectionMode.Classic Then
            RaiseEvent FontCheckChanged(li, bSelected, bIsShiftKeyDown)
        End If
    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    lvInstalled_SelectionFinished
    ' Description:  No need to set the font every time the mouse moves over a font in
    '               lvInstalled. 
    '               An Application.Idle event is raised when the user is finished with
    '               their mass selection.
    '               This allows us to respond to the selection.
    '-------------------------------------------------------------------------------------
    Private Sub lvInstalled_SelectionFinished(ByVal sender As Object, ByVal e As System.EventArgs)
        'Turn off the Application.Idle event or it we will see an error

        Me._idleHandlerSet = False
        ' Removing the handler makes this run once per burst; with the flag cleared first, the
        ' next selection change can attach it again.
        RemoveHandler Application.Idle, AddressOf lvInstalled_SelectionFinished
        ' SetFont runs before eFinishedSelectingFonts so listeners already see the new
        ' SelectedFont and the updated status bar.
        SetFont()
        mUpdateStatusBar()
        RaiseEvent eFinishedSelectingFonts()
        Debug.Print("SelectionFinished")
    End Sub

    Private Sub lvInstalled_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlFLV.eMouseDown
        ' Hit-tests the pointer position; a right-click on empty space below the rows finds no
        ' item and shows no menu.
        Dim lvi As ListViewItem = Me.ctlFLV.lv.GetItemAt(e.X, e.Y)

        If e.Button = MouseButtons.Right Then
            If Not IsNothing(lvi) Then
                ' The point is in the list's own client coordinates, so the menu opens at the
                ' pointer.
                Me.mnuContext.Show(CType(sender, System.Windows.Forms.ListView), New Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub pcProperties_CloseClicked() Handles pcProperties.CloseClicked
        ' Collapsing goes through FontPropertiesVisible so the panel and the cached flag change
        ' together, then the host is told so it can update its own state.
        Me.FontPropertiesVisible = False
        RaiseEvent ePropertyPanelClosed()
    End Sub
#End Region

#Region "Properties"
    Public Property pLogger As cLogger
        Get
            Return _Logger
        End Get
        Set(pValue As cLogger)
            _Logger = pValue
        End Set
    End Property
    ''' <summary>
    ''' The setter collapses or expands the SplitContainer's second panel; the getter returns the
    ''' cached flag rather than reading the panel.
    ''' </summary>
    Public Property FontPropertiesVisible As Boolean
        Get
            Return Me._FontPropertiesVisible
        End Get
        Set(value As Boolean)
            Me.SplitContainer.Panel2Collapsed = Not value
            _FontPropertiesVisible = value
        End Set
    End Property

    Public Property SplashScreen As frmSplash
        Get
            Return Me._Splash
        End Get
        Set(value As frmSplash)
            _Splash = value
        End Set
    End Property

    Public Property EnumFonts() As cEnumFonts
        Get
            Return Me._EnumFonts
        End Get
        Set(ByVal value As cEnumFonts)
            Me._EnumFonts = value
        End Set
    End Property


    Public ReadOnly Property SelectedFont() As cFontFamily
        Get
            Return _SelectedFont
        End Get
    End Property

    ''' <summary>
    ''' Initial makes ReadFonts create a startup log; other modes reuse whatever logger pLogger set.
    ''' </summary>
    Public Property ReadMode() As FontReadMode
        Get
            Return _ReadMode
        End Get
        Set(ByVal Value As FontReadMode)
            _ReadMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Taken straight from the list control; this class keeps no copy of these counts.
    ''' </summary>
    Public ReadOnly Property pSelectionCounts As cSelectionCounts
        Get
            Return Me.ctlFLV.pSelectionCounts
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
    ''' Changing mode resets the selection count and turns checkboxes on only for Checkbox mode; the
    ''' status bar is not refreshed here.
    ''' </summary>
    Public Property pSelectionMode As eLvSelectionMode
        Get
            Return _LvSelectionMode
        End Get
        Set(value As eLvSelectionMode)
            _LvSelectionMode = value
            _SelectionCount = 0
            ' Assigns the result of the comparison, so pUseCheckboxes is True exactly when the
            ' mode is Checkbox.
            Me.ctlFLV.pUseCheckboxes = _LvSelectionMode = eLvSelectionMode.Checkbox
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Starts the enumeration and returns; rows arrive through the enumerator's events, and
    ''' FontEnumerationFinished undoes the disabling done here.
    ''' </summary>
    Public Sub ReadFonts()
        Dim pAppForm As frmMain = _ParentForm

        ' The hidden-fonts setting defaults to False when missing; in this control it is only
        ' written to the log.
        _bShowHiddenFonts = oGlobal.Settings.GetBool(SettingKey.Windows7ShowHiddenFonts, False)
        If Me.ReadMode = FontReadMode.Initial Then
            ' Each Initial read starts a new log file; the log is closed again in
            ' FontEnumerationFinished.
            _Logger = New cLogger("log_startup_readfonts.txt", True, True, "Read Fonts Startup log")
        End If

        '--------------------------------------
        LogInfo("ctlInstalledFonts.ReadFonts() start", True)
        LogInfo("_bShowHiddenFonts=" & _bShowHiddenFonts, True)
        LogInfo("Windows Fonts Folder=" & oGlobal.SystemFontFolder, True)
        '--------------------------------------

        ' Make sure that the colheaderClick event does not fire unexpected
        Me.ctlFLV.pAddMode = ctlFontListview.eAddMode.Batch
        ' Batch add mode is set before clearing so the header click does not fire while rows are
        ' added; the collected rows are bound and sorted when enumeration finishes.
        Me.ctlFLV.mClearItems()

        ' Prepare for the long oppress by notiying the user in the status bar.
        pAppForm.oStatus.State = StatusBarState.ReadingInstalledFonts
        ' Disable further notifications until completed
        _ParentForm.mnuToolsRefreshFontList.Enabled = False
        ' The ReadingInstalledFonts state makes mUpdateStatusBar return early until
        ' FontEnumerationFinished sets Normal, and disabling both refresh commands keeps a second
        ' read from starting while this one runs.
        _ParentForm.tsbRefresh.Enabled = False

        _EnumFonts.Logger = _Logger
        _EnumFonts.EnableFontSmoothing = True
        ' Old families are dropped before CountFonts and ReadFonts, so list indexes start over
        ' with the new enumeration.
        _EnumFonts.ClearFonts()
        ' The enumerator gets the window handle of the host form.
        _EnumFonts.hWnd = Me.FindForm.Handle

        If Me.ReadMode = FontReadMode.Initial Then
        End If

        ' Counting comes first so FontEnumEnd can report progress against a known total.
        _EnumFonts.CountFonts()
        _EnumFonts.ReadFonts()

    End Sub

    ''' <summary>
    ''' Returns True only when both the font collection and the list report a removal; both calls
    ''' run regardless of the first result.
    ''' </summary>
    Public Function RemoveListViewItemByFileName(ByVal pFileName As String, ByVal pComparePath As Boolean) As Boolean
        Dim bResult1 As Boolean = False
        Dim bResult2 As Boolean = False

        'Die First on the font list. Then each thing that copied a reference to the font
        'die last on the GUI that is watching the parent who is now dead.
        bResult1 = _EnumFonts.pFontList.ClearEntryByFileName(pFileName, pComparePath)
        ' The list row is removed after the collection entry, then the font registry is refreshed
        ' so the collection and list are reloaded together.
        bResult2 = ctlFLV.mRemoveListViewItemByFileName(pFileName, pComparePath)

        'This call will cause the list of fonts to be reloaded.
        'How to reload the listview after all the action has ben taken?
        'If we update the listview then it will be off sync with the 
        'fonts collection and we will have an emptyReference. This is not easy to replicate.
        cEnumFonts.pFontRegistry.mRefresh(False)

        Return bResult1 And bResult2
    End Function

    Public Sub mRefreshFontPaths()
        ' Reads the ShowFullPath setting and pushes it to the list.
        Dim bShowFullPath As Boolean = oGlobal.Settings.GetBool(SettingKey.ShowFullPath)

        ctlFLV.pShowFullpath = bShowFullPath
    End Sub

    ''' <summary>
    ''' Looks up a row by file name and does nothing when the lookup returns -1; setting Selected
    ''' raises the selection events, which queue SetFont on idle.
    ''' </summary>
    Public Sub mSelectFontsByFileName(ByVal pFileName As String, ByVal pScrollIntoView As Boolean, ByVal pSelect As Boolean, ByVal pDeselectAll As Boolean)
        Dim iIndex As Integer = -1
        iIndex = ctlFLV.mGetItemIndexByFileName(pFileName, True)
        If iIndex > -1 Then
            If pScrollIntoView = True Then
                Me.ctlFLV.lv.Items.Item(iIndex).EnsureVisible()
            End If
            ' The existing selection is cleared only when the list does not have focus, so a
            ' selection the user is working with in the list is kept.
            If pDeselectAll = True And Me.ctlFLV.lv.Focused = False Then
                ctlFLV.mClearSelection()
            End If
            If pSelect = True Then
                Me.ctlFLV.lv.Items.Item(iIndex).Selected = True
            End If
            ' Recounts after the programmatic selection so the status bar matches the list.
            Me._SelectionCount = ctlFLV.pSelectionCount
            mUpdateStatusBar()
        End If
    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    mSelectFontsByVendorName
    ' Description:  Uses the attribute passed in to select fonts in the list view.
    '-------------------------------------------------------------------------------------
    Public Sub mSelectFontsByVendorName(ByVal pVendorName As String)
        ' The mass-selection flag wraps the call so every change it causes is handled as a batch,
        ' then the count and status bar are refreshed once.
        Me.IsMassSelecting = True
        ctlFLV.mSelectFontsByVendor(pVendorName)
        Me.IsMassSelecting = False
        _SelectionCount = ctlFLV.pSelectionCount
        mUpdateStatusBar()
    End Sub

    Public Sub mSelectFontsByAttribute(ByVal pAttribute As String)
        Dim sAttribute As String = ""

        Me.IsMassSelecting = True
        ' The upper-case copy is only used for matching; every branch, Case Else included, passes
        ' the original argument unchanged.
        sAttribute = pAttribute.ToUpper
        Select Case sAttribute
            Case "ALL", "NONE", "REGULAR", "BOLD", "BOLDITALIC", "ITALIC"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case "DECORATIVE", "MONOSPACED",
                "SANSSERIF", "SERIF", "SCRIPT", "SYMBOL"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case "TRUETYPE", "OPENTYPE", "TYPE1"
                ctlFLV.mSelectFontsByAttributes(pAttribute)
            Case Else
                ctlFLV.mSelectFontsByAttributes(pAttribute)
        End Select

        Me.IsMassSelecting = False
        _SelectionCount = ctlFLV.pSelectionCount
        mUpdateStatusBar()
    End Sub

    Public Sub mRefreshSelectionCounts()
        ' Forwards to the list control, which keeps the per-category counts.
        ctlFLV.mRefreshSelectionCounts()
    End Sub

#End Region

#Region "Private Methods"
    'Handles the _EnumFonts.FontEnumInit event
    Private Sub _EnumFonts_FontEnumInit() Handles _EnumFonts.FontEnumInit

        'Prevent PrepareData from firing the text changed event on the lbFilter. 
        'This happend when mSelectFontsByName was finding theh "word" to filter but 
        'losing focus when it refreshed the font tree.
        If Not _ParentForm Is Nothing Then
            ' Tells the host an enumeration is running; FontEnumerationFinished sets it back to
            ' False.
            _ParentForm.pBackgroundWorkerActive = True
        End If

    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    FontEnumStart
    ' Description:  Handles the _EnumFonts.FontEnumStart event
    '-------------------------------------------------------------------------------------
    Private Sub FontEnumStart(ByVal pFaceName As String) Handles _EnumFonts.FontEnumStart

    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    FontEnumEnd
    ' Description:  Handles the _EnumFonts.FontEnumEnd event and reports the progress
    '               in the status bar.
    '-------------------------------------------------------------------------------------
    Private Sub FontEnumEnd(ByVal pIndex As Integer, ByVal pTotal As Integer) Handles _EnumFonts.FontEnumEnd
        ' The cursor is saved and reassigned unchanged.
        Dim crsOrigin As Cursor = Me.Cursor
        'Return a percentage value
        Dim iValue As Integer = 0 'Value Integer between 0 and 100

        ' Converts to a percentage: pIndex 150 of pTotal 600 gives 0.25 * 100 = 25; a zero index
        ' or total leaves 0 and avoids dividing by zero.
        If pIndex > 0 And pTotal > 0 Then
            iValue = CType((pIndex / pTotal) * 100, Integer)
        End If

        'A weird situation occured when Task Manager was closed we get an nothing reference. Not sure why.
        If _ParentForm Is Nothing Then
            ' Progress is skipped when there is no host form or status object.
            Exit Sub
        End If

        If _ParentForm.oStatus Is Nothing Then
            Exit Sub
        End If

        _ParentForm.oStatus.ProgressValue = iValue

        Me.Cursor = crsOrigin

    End Sub

    Private Sub FontEnumFamilyCreated(pFf As cFontFamily, pIndex As Integer) Handles _EnumFonts.FontEnumFamilyCreated
        ' Each family is appended to the list together with the index the enumerator reports for
        ' it.
        ctlFLV.mAddItem(pFf, pIndex)

        If Not IsNothing(_Logger) Then
            _Logger.WriteLine("Added '" & pFf.pFullName & "' to Installed Fonts tab", False)
        End If
    End Sub

    ''' <summary>
    ''' Runs once all families are added; the steps below bind, sort, re-enable the refresh
    ''' commands, select the first row and return the status bar to Normal, in that order.
    ''' </summary>
    Private Sub FontEnumerationFinished() Handles _EnumFonts.FontEnumerationFinished
        'Added the FontEnumerationFinished event so we can preview the list of
        'installed fonts only after it is populated. 
        'Notify our container controls' containter that the ctlInstalledFonts 
        'control has finished. 
        Dim pAppForm As frmMain = _ParentForm
        If Me.ReadMode = FontReadMode.Initial Then
        End If

        ' Binding turns the rows collected in batch mode into list items; the sort is applied
        ' afterwards.
        ctlFLV.mBindListToListView()
        ctlFLV.mApplySort()
        Me.FindForm.Activate()
        ' The status bar state is saved before State is switched to Normal below.
        pAppForm.oStatus.SaveState()
        ' Enable notifications again now that we are completed
        pAppForm.mnuToolsRefreshFontList.Enabled = True
        pAppForm.tsbRefresh.Enabled = True

        If Me.ctlFLV.lv.Items.Count > 0 Then
            ' Selecting row 0 raises the selection events, so the idle handler runs SetFont and
            ' the property grid shows the first font.
            Me.ctlFLV.lv.Items.Item(0).Selected = True
        End If

        If Not IsNothing(_Logger) Then
            _Logger.CloseLog()
            ' After this LogInfo does nothing until a new logger is created or assigned.
            _Logger = Nothing
        End If

        ' Counted from the list after binding, so it matches the rows actually shown.
        _FontCount = Me.ctlFLV.lv.Items.Count

        _SelectionCount = 0
        ' State must be Normal before mUpdateStatusBar, which returns early while it is
        ' ReadingInstalledFonts.
        pAppForm.oStatus.State = StatusBarState.Normal
        mUpdateStatusBar()

        ' Clears the flag set in FontEnumInit.
        _ParentForm.pBackgroundWorkerActive = False

        RaiseEvent eFontEnumerationFinished()
    End Sub

    ''' <summary>
    ''' Picks one representative row, maps it through its cFontListviewItem to a font family in
    ''' _EnumFonts.pFontList, and pushes that family to the selection event, the menu captions and
    ''' the property grid.
    ''' </summary>
    Private Sub SetFont()
        Dim li As ListViewItem = Nothing
        Dim oli As OLVListItem = Nothing
        Dim sFontTitle As String = Nothing
        Dim sText As String = Nothing
        Dim iIndex As Integer = -1
        Dim ff As cFontFamily
        Dim iFirst As Integer = -1
        Dim iLast As Integer = -1

        ' With nothing selected the method returns and _SelectedFont keeps its previous value.
        If Me.ctlFLV.lv.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' With one row selected it is used directly; with several, the anchor row in
        ' _LastSelectedIndex is used, and if that index is not a valid row (for example -1) the
        ' exception is caught and row 0 is used instead.
        If Me.ctlFLV.pSelectionCount = 1 Then
            oli = Me.ctlFLV.lv.SelectedItem
        Else
            Try
                oli = CType(Me.ctlFLV.lv.Items(_LastSelectedIndex), OLVListItem)
            Catch ex As Exception
                If Me.ctlFLV.pSelectionCount > 0 Then
                    oli = CType(Me.ctlFLV.lv.Items(0), OLVListItem)
                End If
            End Try
        End If

        ' The row object carries the family's index in pFontList, which links list rows to
        ' enumerated families.
        iIndex = CType(oli.RowObject, cFontListviewItem).pFontListIndex
        ff = _EnumFonts.pFontList(iIndex)
        _SelectedFont = ff
        RaiseEvent FontSelectionChanged(sFontTitle, _SelectedFont)
        ' Menu captions name the current face and vendor so the select-by-name and
        ' select-by-vendor commands show what they will select.
        mnuSelectFontName.Text = "Select '" & _SelectedFont.sFaceName & "' Fonts"
        mnuSelectFontVendor.Text = "Select '" & _SelectedFont.pFontIndexRow.Vendor & "' Fonts"
        _FontInfoPanel.pFontFamily = ff
        ' The grid already holds the same panel object, so it is redrawn explicitly to show the
        ' new family.
        PropertyGrid.Refresh()
        Debug.Print("ctlInstalledFonts_SetFont()")
    End Sub

#Region "Store Settings"

    '-------------------------------------------------------------------------------------
    ' Procedure:    mSaveSettings
    ' Description:  Saves settings for the listview
    '-------------------------------------------------------------------------------------
    Public Sub mSaveSettings()
        Dim bUninstaller As Boolean = False
        Dim bACMMonitor As Boolean = False
        Dim bResourceTypes As Boolean = False
        Dim bVisible As Boolean = False

        ' Column widths are saved by the list control itself.
        ctlFLV.mSaveColumnWidth()

        ' The sheet counts as visible when its panel is not collapsed.
        bVisible = Not Me.SplitContainer.Panel2Collapsed
        oGlobal.Settings.SetValue(SettingKey.installedPropertySheetVisible, bVisible)
        oGlobal.Settings.SetValue(SettingKey.installedSplitterPos, Me.SplitContainer.SplitterDistance)

    End Sub

    '-------------------------------------------------------------------------------------
    ' Procedure:    mRestoreSettings
    ' Description:  Restores settings for the listview
    '-------------------------------------------------------------------------------------
    Public Sub mRestoreSettings()
        Dim pAppForm As frmMain = Nothing
        Dim bVisible As Boolean

        Try
            pAppForm = CType(Me.FindForm, frmMain)
        Catch ex As Exception
        End Try

        ctlFLV.mRestoreColumnWidths()
        ' The stored integer is cast to the mode enum and set through pSelectionMode, which also
        ' resets the count and toggles the checkboxes.
        Me.pSelectionMode = CType(oGlobal.Settings.GetInt(SettingKey.SelectionMode), eLvSelectionMode)

        ' Defaults to visible when the setting is missing, and the host's menu check is kept in
        ' step when a host is found.
        bVisible = oGlobal.Settings.GetBool(SettingKey.installedPropertySheetVisible, True)
        Me.SplitContainer.Panel2Collapsed = Not bVisible
        If Not IsNothing(pAppForm) Then
            pAppForm.mnuViewInstalledFontProperties.Checked = bVisible
        End If

        Dim iSplitterPos As Integer = oGlobal.Settings.GetInt(SettingKey.installedSplitterPos)
        ' Zero is treated as no saved position; SplitterDistance throws when the value does not
        ' fit the current size, and that exception is swallowed so the default stays.
        If iSplitterPos <> 0 Then
            Try
                Me.SplitContainer.SplitterDistance = iSplitterPos
            Catch ex As Exception
                'Sometimes when opening with a default settings.ini the splitter position is invalid
            End Try
        End If
        ' Accent colours are applied after the layout settings are restored.
        Me.SetAccentColors()
    End Sub
#End Region

    Public Sub mToggleResourceColumns(ByVal pVisible As Boolean)
    End Sub

    Public Sub mToggleFontFamilyColumn(ByVal pVisible As Boolean)
    End Sub

    Public Sub mToggleVendorColumn(ByVal pVisible As Boolean)
    End Sub

#Region "Menu events"
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        ' Context-menu handlers from here on only re-raise their event for the host.
        RaiseEvent emnuSelectAll_Click(sender, e)
    End Sub

    Private Sub mnuSelectFontName_Click(sender As Object, e As EventArgs) Handles mnuSelectFontName.Click
        RaiseEvent emnuSelectFontName_Click(sender, e)
    End Sub

    Private Sub mnuSelectFontVendor_Click(sender As Object, e As EventArgs) Handles mnuSelectFontVendor.Click
        RaiseEvent emnuSelectFontVendor_Click(sender, e)
    End Sub

    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectNone.Click
        RaiseEvent emnuSelectNone_Click(sender, e)

    End Sub


    Private Sub mnuSelectStyleRegular_Click(sender As Object, e As EventArgs) Handles mnuSelectStyleRegular.Click
        RaiseEvent emnuSelectStyleRegular_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBold_Click(sender As Object, e As EventArgs) Handles mnuSelectStyleBold.Click
        RaiseEvent emnuSelectStyleBold_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleItalic_Click(sender As Object, e As EventArgs) Handles mnuSelectStyleItalic.Click
        RaiseEvent emnuSelectStyleItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectStyleBoldItalic_Click(sender As Object, e As EventArgs) Handles mnuSelectStyleBoldItalic.Click
        RaiseEvent emnuSelectStyleBoldItalic_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatTrueType_Click(sender As Object, e As EventArgs) Handles mnuSelectFormatTrueType.Click
        RaiseEvent emnuSelectFormatTrueType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatOpenType_Click(sender As Object, e As EventArgs) Handles mnuSelectFormatOpenType.Click
        RaiseEvent emnuSelectFormatOpenType_Click(sender, e)
    End Sub

    Private Sub mnuSelectFormatType1_Click(sender As Object, e As EventArgs) Handles mnuSelectFormatType1.Click
        RaiseEvent emnuSelectFormatType1_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyDecorative_Click(sender As Object, e As EventArgs) Handles mnuSelectFamilyDecorative.Click
        RaiseEvent emnuSelectFamilyDecorative_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyMonospaced_Click(sender As Object, e As EventArgs) Handles mnuSelectFamilyMonospaced.Click
        RaiseEvent emnuSelectFamilyMonospaced_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySansSerif_Click(sender As Object, e As EventArgs) Handles mnuSelectFamilySansSerif.Click
        RaiseEvent emnuSelectFamilySansSerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySerif_Click(sender As Object, e As EventArgs) Handles mnuSelectFamilySerif.Click
        RaiseEvent emnuSelectFamilySerif_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilyScript_Click(sender As Object, e As EventArgs) Handles mnuSelectFamilyScript.Click
        RaiseEvent emnuSelectFamilyScript_Click(sender, e)
    End Sub

    Private Sub mnuSelectFamilySymbol_Click(sender As Object, e As EventArgs) Handles mnuSelectFamilySymbol.Click
        RaiseEvent emnuSelectFamilySymbol_Click(sender, e)
    End Sub

    Private Sub mnuSelectColumns_Click(sender As Object, e As EventArgs) Handles mnuSelectColumns.Click
        RaiseEvent emnuSelectColumns_Click(sender, e)
    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        RaiseEvent emnuPrint_Click(sender, e)
    End Sub

    Private Sub mnuUninstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUninstall.Click
        RaiseEvent emnuUninstall_Click(sender, e)

    End Sub

    Private Sub mnuProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProperties.Click
        RaiseEvent emnuProperties_Click(sender, e)
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RaiseEvent emnuRefresh_Click(sender, e)
    End Sub

    Private Sub mnuCopy_Click(sender As Object, e As EventArgs) Handles mnuCopy.Click
        ' The copy and move handlers differ only in the mode they pass to CopyFonts.
        CopyFonts(eCopyMoveMode.CopyToFolder)
    End Sub

    Private Sub mnuMove_Click(sender As Object, e As EventArgs) Handles mnuMove.Click
        CopyFonts(eCopyMoveMode.MoveToFolder)
    End Sub


    Private Sub mnuCopyToFontGroup_Click(sender As Object, e As EventArgs) Handles mnuCopyToFontGroup.Click
        CopyFonts(eCopyMoveMode.CopyToGroup)
    End Sub

    Private Sub mnuMoveToFontGroup_Click(sender As Object, e As EventArgs) Handles mnuMoveToFontGroup.Click
        CopyFonts(eCopyMoveMode.MoveToGroup)
    End Sub

    Private Sub mnuShowInWindowsExplorer_Click(sender As Object, e As EventArgs) Handles mnuShowInWindowsExplorer.Click
        ' Opens the system font folder through RunApplication.
        Dim sPath As String = oGlobal.SystemFontFolder
        RunApplication(sPath, ProcessWindowStyle.Normal)
    End Sub


#End Region

    ''' <summary>
    ''' Checks that the target is usable, collects the chosen font families into the copy/move
    ''' dialog, shows it, and refreshes the views depending on the mode and the dialog result.
    ''' </summary>
    Public Sub CopyFonts(ByVal pMode As eCopyMoveMode)
        Dim li As OLVListItem
        Dim ff As cFontFamily = Nothing
        Dim lv As ObjectListView = Nothing
        Dim iSelectedCount As Integer = 0
        Dim bAdd As Boolean = False
        Dim bUseCheckboxes As Boolean = Me.ctlFLV.pUseCheckboxes
        Dim iTypeKitFonts As Integer = 0
        Dim iWSFonts As Integer = 0
        Dim ffc As cFontFamilyCollection = Nothing
        Dim sMessage As String = ""
        Dim sDetails As String = ""
        lv = Me.ctlFLV.lv

        ffc = Me._EnumFonts.pFontList

        ' When checkboxes are in use but none are checked, this zero makes the loop below fall
        ' back to the selected rows.
        iSelectedCount = lv.CheckedItems.Count

        If pMode = eCopyMoveMode.CopyToGroup Or pMode = eCopyMoveMode.MoveToGroup Then
            ' Group modes stop with a warning when the font group folder is not valid; folder
            ' modes skip this check.
            If oGlobal.FontGroup.pIsValid = False Then
                sMessage = "The Font Groups folder is missing or invalid."
                sDetails = "Use the Font Groups tab on the Options screen to specify a path for the Font Groups folder."
                TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMessage, sDetails, "", "",
                                                  "", TaskDialog.eTaskDialogButtons.OK,
                                                  TaskDialog.eSysIcons.Warning, TaskDialog.eSysIcons.Information
                                                  )
                Exit Sub
            End If
        End If

        iTypeKitFonts = Me.ctlFLV.pSelectionCountTypeKit

        ' Any non-zero count of such fonts in the selection stops the whole operation after a
        ' message, so nothing is copied.
        If iTypeKitFonts > 0 Then
            sMessage = "One or more of the fonts you have selected are Adobe TypeKit fonts."
            sDetails = "These cannot be copied or moved with Printer's Apprentice. " & vbCrLf & vbCrLf
            sDetails &= "Please use Adobe Creative Cloud to manage your TypeKit fonts."

            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMessage, sDetails, "", "",
                                              "", TaskDialog.eTaskDialogButtons.OK,
                                              TaskDialog.eSysIcons.Warning, TaskDialog.eSysIcons.Information
                                              )
            Exit Sub
        End If

        iWSFonts = Me.ctlFLV.pSelectionCountTypeKit

        ' Same pattern: a non-zero count shows a message and ends the operation.
        If iWSFonts > 0 Then
            sMessage = "One or more of the fonts you have selected are Microsoft Store fonts."
            sDetails = "These cannot be copied or moved with Printer's Apprentice. " & vbCrLf & vbCrLf
            sDetails &= "Please use Windows Settings or the Microsoft Store to manage these fonts."

            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sMessage, sDetails, "", "",
                                              "", TaskDialog.eTaskDialogButtons.OK,
                                              TaskDialog.eSysIcons.Warning, TaskDialog.eSysIcons.Information
                                              )
            Exit Sub
        End If

        'Fonts that are moved are deselected first.
        If pMode = eCopyMoveMode.MoveToFolder Or
            pMode = eCopyMoveMode.MoveToGroup Then
            _ParentForm.SelectNoFonts()
        End If
        ' The dialog receives the mode, the system font folder and the host form; the family loop
        ' below fills its font list.
        Dim frmT As frmAddtoFontGroup = New frmAddtoFontGroup(pMode, oGlobal.SystemFontFolder, True)
        frmT.pHostForm = CType(Me.FindForm, frmMain)

        ' Get list of selected fonts.
        For Each li In lv.Items
            Dim bFamilyAdd As Boolean = False
            If bUseCheckboxes Then
                ' In checkbox mode with two rows checked only those two are used; with none
                ' checked the selected rows are used instead.
                bAdd = li.Checked Or (li.Selected And iSelectedCount = 0)
            Else
                bAdd = li.Selected
            End If

            If bAdd Then
                ' Maps the row to its family through the stored pFontList index.
                Dim iFontListIndex As Integer = CType(li.RowObject, cFontListviewItem).pFontListIndex

                ff = ffc.Item(iFontListIndex)

                ' Only types stored as files are passed on; PrinterDevice and any type not listed
                ' here leave bFamilyAdd False and are skipped.
                Select Case ff.nFontType
                    Case eFontType.Raster, eFontType.Vector, eFontType.TrueType, eFontType.OpenType, eFontType.Type1
                        bFamilyAdd = True
                    Case eFontType.PrinterDevice
                        'Printer devioce fonts are added as a TypeKitFont and
                        'we don't want those getting on to the InstallFonts 
                        'screen again.
                        bFamilyAdd = False
                End Select
                If bFamilyAdd Then
                    ' Families that pass the type filter go into the dialog's font list.
                    frmT.pFonts.Add(ff)
                End If
            End If
        Next
        ff = Nothing

        '------------------------------
        ' SHOW MOVE / COPY TO FOLDER.
        '------------------------------

        'Show move to folder it has a close button.
        Dim dr As DialogResult = frmT.ShowDialog()
        ' The dialog result is captured before disposal, so it can still be tested below.
        frmT.Dispose()
        ' Select Case True takes the first case that is true: a confirmed move refreshes counts
        ' and views, a cancelled copy does nothing, and every other result (a confirmed copy, a
        ' cancelled move) refreshes the views.
        Select Case True
            'Fonts were moved away: refresh the list and the status bar.
            Case dr = DialogResult.OK And (pMode = eCopyMoveMode.MoveToFolder Or
                    pMode = eCopyMoveMode.MoveToGroup)
                ' Moved fonts have left the list, so the first remaining row is selected and the
                ' counts are reread before the status bar is updated.
                ctlFLV.mSelectFirst()
                _FontCount = ctlFLV.pItemCount
                _SelectionCount = ctlFLV.pSelectionCount
                mUpdateStatusBar()
                _ParentForm.RefreshFontViews(SelectedFont, True, True, eFontListSelection.InstalledFonts)
            Case dr = DialogResult.Cancel And (pMode = eCopyMoveMode.CopyToFolder Or
                    pMode = eCopyMoveMode.CopyToGroup)
                'Do nothing.
            Case Else
                _ParentForm.RefreshFontViews(SelectedFont, True, True, eFontListSelection.InstalledFonts)
        End Select
    End Sub

#Region "Color Events"
    Private Sub LogInfo(pLine As String, pNoisy As Boolean)
        ' Logging is skipped when no logger exists.
        If _Logger Is Nothing Then
            Exit Sub
        End If

        _Logger.WriteLine(pLine, pNoisy)

    End Sub

    Public Sub SetAccentColors()
        ' The same accent colours go to both caption panels.
        modMenu.SetAccentColors(pcTitleBar)
        modMenu.SetAccentColors(pcProperties)

    End Sub
#End Region


#Region "Status bar"

    '-------------------------------------------------------------------------------------
    ' Procedure:    mUpdateStatusBar
    ' Description:  Updates the statusbar so that it reports:
    '               a) the number of installed fonts
    '               b) The number of selected fonts
    '-------------------------------------------------------------------------------------
    Public Sub mUpdateStatusBar()
        'This condition is trapped when PrepareData is busy re-starting its filtering
        'We haven't had a chance to totally refresh the font listing
        '
        If _ParentForm.oStatus.State = StatusBarState.ReadingInstalledFonts Then
            ' Returns while fonts are being read, so partial counts never reach the status bar.
            Exit Sub
        End If

        ' FormatNumber with no decimals groups digits by the regional settings: 1 gives "1 font",
        ' 1234 gives "1,234 fonts" with a comma separator.
        Dim sInstalledNum As String = FormatNumber(_FontCount, 0) + " font" + IIf(_FontCount = 1, "", "s")
        Dim sSelection As String = ""

        ' With nothing selected the selection text stays empty.
        If _SelectionCount > 0 Then
            sSelection = FormatNumber(_SelectionCount, 0) & " selected"
        End If

        _ParentForm.oStatus.SetValues(sInstalledNum, sSelection)

    End Sub

#End Region
#End Region
End Class
End Namespace
