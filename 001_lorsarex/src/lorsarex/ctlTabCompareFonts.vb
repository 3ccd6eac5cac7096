' Hosts a font comparison list (lstFonts) that shows fonts taken from another ListView supplied
' through pFontListView. The compare mode picks which source items are used and which saved
' settings keys hold the point size and sample text. mRefreshFontDisplay rebuilds the list from
' the source view, and the count handler then updates the title bar and enables or disables the
' size and sample text boxes. Events from lstFonts are passed on to the host under this control's
' own event names. Set pCompareMode and pFontListView before calling mRestoreSettings,
' mSaveSettings or mRefreshFontDisplay, because each of them branches on these.
Namespace lorsarex
Public Class ctlTabCompareFonts
    ''' <summary>
    ''' CompareAll shows every item of the source list view. CompareSelected shows only the checked
    ''' items, or the selected items when the source has no checkboxes.
    ''' </summary>
    Public Enum CompareMode
        CompareAll = 0
        CompareSelected = 1
    End Enum

    'Our API structure
    Private moEnumLogFont As ENUMLOGFONT
    Private _ListCount As Integer = 0
    Private _CharVal As Integer = 65 'Prime with the letter "A"
    Private _PointSize As Integer = 24
    Private _SampleText As String = "ABC"
    Private _FontFamily As cFontFamily
    Private _FontListView As System.Windows.Forms.ListView = Nothing
    Private _FontObjectListView As BrightIdeasSoftware.ObjectListView = Nothing
    Private _FontFamilyCollection As cFontFamilyCollection
    Private _EnumFontFolder As cEnumFontFolder
    Private _FontListSelection As eFontListSelection
    Private _IsDirty As Boolean = False
    Private _CompareMode As CompareMode = CompareMode.CompareAll
    Private _NoFontsMessage As String = "There are no fonts in this folder."
    Private _DefaultNoFontsMessage As String = "There are no fonts in this folder."
    Public Sub New()
        InitializeComponent()
    End Sub
#Region " Custom Properties "

    ''' <summary>
    ''' Changing the mode does not rebuild the list by itself. Call mRefreshFontDisplay afterwards
    ''' so the entries and the title bar match the new mode.
    ''' </summary>
    Public Property pCompareMode() As CompareMode
        Get
            Return _CompareMode
        End Get
        Set(ByVal value As CompareMode)
            _CompareMode = value
        End Set
    End Property


    Public Property pNoFontsMessage() As String
        Get
            Return _NoFontsMessage
        End Get
        Set(ByVal value As String)
            _NoFontsMessage = value
        End Set
    End Property


    Public Property pFontListSelection() As eFontListSelection
        Get
            Return _FontListSelection
        End Get
        Set(ByVal value As eFontListSelection)
            _FontListSelection = value
            ' Only InstalledFonts clears the list's uninstalled flag. UninstalledFonts, FontGroups
            ' and FontSearch all set it.
            Select Case value
                Case eFontListSelection.InstalledFonts
                    lstFonts.pUsingUninstalledFonts = False
                Case eFontListSelection.UninstalledFonts
                    lstFonts.pUsingUninstalledFonts = True
                Case eFontListSelection.FontGroups
                    lstFonts.pUsingUninstalledFonts = True
                Case eFontListSelection.FontSearch
                    lstFonts.pUsingUninstalledFonts = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Passed straight on to lstFonts so that this control and the inner list always share the same
    ''' folder object.
    ''' </summary>
    Public Property pEnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
        Set(ByVal value As cEnumFontFolder)
            _EnumFontFolder = value
            lstFonts.pEnumFontFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Like pEnumFontFolder, the collection is shared with lstFonts rather than kept only here.
    ''' </summary>
    Public Property pFontFamilyCollection() As cFontFamilyCollection
        Get
            Return _FontFamilyCollection
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _FontFamilyCollection = value
            lstFonts.pFontFamilyCollection = value
        End Set
    End Property

    Public Property pTitleBarText() As String
        Get
            Return pcFontTitleBar.Text
        End Get
        Set(ByVal value As String)
            pcFontTitleBar.Text = value
        End Set
    End Property

    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            moEnumLogFont = value
        End Set
    End Property

    Public Property pSampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal Value As String)
            _SampleText = Value
            ' Writing the combo text keeps the box in step with the field and can raise
            ' cboSampleText_TextChanged, which forwards the text to lstFonts.
            cboSampleText.Text = Value
        End Set
    End Property

    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal Value As Integer)
            _PointSize = Value
            ' The integer is converted to text for the combo box. Changing the text can raise
            ' cboFontSize_TextChanged, which rebuilds the display.
            cboFontSize.Text = Value
        End Set
    End Property

    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value
        End Set
    End Property

    Public Property pFontListView() As System.Windows.Forms.ListView
        Get
            Return _FontListView
        End Get
        Set(ByVal value As System.Windows.Forms.ListView)
            _FontListView = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' When true, ScrollToEntryByFileName refuses to search. Each completed mRefreshFontDisplay
    ''' sets it back to false.
    ''' </summary>
    Public Property pIsDirty() As Boolean
        Get
            Return _IsDirty
        End Get
        Set(ByVal value As Boolean)
            _IsDirty = value
        End Set
    End Property
    ''' <summary>
    ''' eControlLoading is raised at the start of Load. The other three events relay lstFonts events
    ''' and carry the font file name.
    ''' </summary>
    Public Event eControlLoading(ByVal pMessage As String)
    Public Event eFontDoubleClick(ByVal pFilename As String)
    Public Event eFontClick(ByVal pFilename As String)
    Public Event eSelectedIndexChanged(ByVal pFileName As String)
    ''' <summary>
    ''' Each compare mode reads its own pair of keys, so an all-fonts tab and a selected-fonts tab
    ''' keep separate size and text. Because the values are assigned through the properties, the
    ''' combo boxes are updated as well.
    ''' </summary>
    Public Sub mRestoreSettings()
        'restore saved options
        Select Case _CompareMode
            Case CompareMode.CompareAll
                pPointSize = oGlobal.Settings.GetInt(SettingKey.tabCompareTextPointSize)
                pSampleText = oGlobal.Settings.GetString(SettingKey.tabCompareTextSampleText)
            Case CompareMode.CompareSelected
                pPointSize = oGlobal.Settings.GetInt(SettingKey.tabCompareSelectedTextPointSize)
                pSampleText = oGlobal.Settings.GetString(SettingKey.tabCompareSelectedTextSampleText)
        End Select
        SetAccentColors()
    End Sub
    Public Sub SetAccentColors()
        modMenu.SetAccentColors(pcFontTitleBar)
    End Sub
    Public Sub mRefreshFontCounts()
        lstFonts.mRefreshFontCounts()
    End Sub
    ''' <summary>
    ''' Uses the same mode-dependent keys as mRestoreSettings, so a save and a later restore in the
    ''' same mode round-trip.
    ''' </summary>
    Public Sub mSaveSettings()
        Select Case _CompareMode
            Case CompareMode.CompareAll
                oGlobal.Settings.SetValue(SettingKey.tabCompareTextSampleText, pSampleText)
                oGlobal.Settings.SetValue(SettingKey.tabCompareTextPointSize, pPointSize)
            Case CompareMode.CompareSelected
                oGlobal.Settings.SetValue(SettingKey.tabCompareSelectedTextSampleText, pSampleText)
                oGlobal.Settings.SetValue(SettingKey.tabCompareSelectedTextPointSize, pPointSize)
        End Select
    End Sub

    Public Sub mClearFontCompareList()
        lstFonts.Items.Clear()
        ' The count handler is called directly with 0, which disables the size and text boxes and
        ' sets the "No fonts" title for the emptied list.
        lstFonts_mFontListCountChanged(0)
    End Sub
    Public Function RemoveEntryByFileName(ByVal pFileName As String) As Boolean
        Return lstFonts.RemoveEntryByFileName(pFileName)
    End Function
    Public Function ScrollToEntryByFileName(ByVal pFileName As String) As Boolean

        Dim vIsFound As Boolean
        ' While the list is marked dirty its entries may not match the source view, so the search
        ' is skipped and False is returned.
        If _IsDirty Then
            vIsFound = False
        Else
            vIsFound = False
            vIsFound = lstFonts.ScrollToEntryByFileName(pFileName)
        End If

        Return vIsFound

    End Function
    ''' <summary>
    ''' Builds a fresh set of comparison entries from the source view in a single batch. It then
    ''' refreshes the counts and clears the dirty flag.
    ''' </summary>
    Public Sub mRefreshFontDisplay()

        Dim vListViewItem As System.Windows.Forms.ListViewItem = Nothing
        Dim vListEntry As ctlCompareFonts.CompareFontsListEntry = Nothing
        Dim vMain As frmMain = Nothing
        Dim vArray As New System.Collections.ArrayList
        Dim vIsChecked As Boolean = False
        Dim vIsSelectedOrNotChecked As Boolean = False
        Dim vFileName As String = ""
        Dim vFontFamilyListIndex As Integer = 0

        If _FontListView Is Nothing Then
            'This shouldn't happen but just in case clear the listbox
            lstFonts.Items.Clear()
            lstFonts_mFontListCountChanged(0)
            Exit Sub
        End If

        'we want the parent form and the messaging subsystem
        vMain = DirectCast(Me.ParentForm, frmMain)
        ' True when nothing is chosen in the source view. With checkboxes this means no items are
        ' checked; without them it means no items are selected.
        vIsSelectedOrNotChecked = (_FontListView.CheckBoxes And _FontListView.CheckedItems.Count = 0) _
            Or ((Not _FontListView.CheckBoxes) And _FontListView.SelectedItems.Count = 0)

        ' There is nothing to show in two cases: CompareAll with an empty source, or
        ' CompareSelected with nothing chosen. The list is then emptied and the title is set
        ' without touching the status bar.
        If ((_CompareMode = CompareMode.CompareAll) And _FontListView.Items.Count = 0) _
            Or ((_CompareMode = CompareMode.CompareSelected) And vIsSelectedOrNotChecked) Then
            lstFonts.Items.Clear()
            lstFonts_mFontListCountChanged(0)
            Exit Sub
        End If

        'update the status bar to building font list
        vMain.oStatus.SaveState()
        If ((_CompareMode = CompareMode.CompareAll) And _FontListView.Items.Count > 0) _
            Or ((_CompareMode = CompareMode.CompareSelected) And (Not vIsSelectedOrNotChecked)) Then
            vMain.oStatus.State = StatusBarState.BuildingFontCompare
        End If

        ' Suspends repainting of the source view while its items are walked. It is matched by
        ' EndUpdate after the new entries are added.
        _FontListView.BeginUpdate()
        lstFonts.Items.Clear()
        Select Case _CompareMode
            Case CompareMode.CompareAll
                ' Each entry pairs the item's text, used as the file name, with the index that
                ' GetFontFamilyListIndex returns for that item.
                For Each vListViewItem In _FontListView.Items
                    vFileName = vListViewItem.Text
                    vFontFamilyListIndex = GetFontFamilyListIndex(vListViewItem)
                    vListEntry = New ctlCompareFonts.CompareFontsListEntry(vFileName, vFontFamilyListIndex)
                    vArray.Add(vListEntry)
                    vListEntry = Nothing
                Next
            Case CompareMode.CompareSelected
                For Each vListViewItem In _FontListView.Items
                    ' Uses the same test as vIsSelectedOrNotChecked. Checked items count when the
                    ' source has checkboxes, selected items count when it does not.
                    If (_FontListView.CheckBoxes) Then
                        vIsChecked = vListViewItem.Checked
                    Else
                        vIsChecked = vListViewItem.Selected
                    End If
                    If vIsChecked Then
                        vFileName = vListViewItem.Text
                        vFontFamilyListIndex = GetFontFamilyListIndex(vListViewItem)
                        vListEntry = New ctlCompareFonts.CompareFontsListEntry(vFileName, vFontFamilyListIndex)
                        vArray.Add(vListEntry)
                        vListEntry = Nothing
                    End If
                Next
        End Select

        ' Entries are collected first and added in one AddRange call instead of one at a time.
        ' ToArray with the entry type produces a typed array for the call.
        lstFonts.Items.AddRange(vArray.ToArray(GetType(ctlCompareFonts.CompareFontsListEntry)))
        vArray.Clear()
        _FontListView.EndUpdate()


        'populate count information and set button status
        lstFonts_mFontListCountChanged(lstFonts.Items.Count)

        'update the status bar back to just loaded
        vMain.oStatus.RestoreState()

        vArray = Nothing
        ' Clearing the flag here lets ScrollToEntryByFileName search again now that the list
        ' matches the source.
        _IsDirty = False

    End Sub

    Private Sub ctlTabCompareFonts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Presets are added to the sample text box first, and then the initial list is built from
        ' whatever source view is already set.
        RaiseEvent eControlLoading("Loading Font Information interface")

        'set our up some plausible sample text strings
        cboSampleText.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText.Items.Add("1234567890")
        cboSampleText.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText.Items.Add("@fontname")
        cboSampleText.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")

        mRefreshFontDisplay()

    End Sub


    ''' <summary>
    ''' Selecting a preset size updates both the stored size and the list's size, then rebuilds the
    ''' entries.
    ''' </summary>
    Private Sub cboFontSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectedIndexChanged
        _PointSize = cboFontSize.Text
        lstFonts.pFontSize = cboFontSize.Text
        mRefreshFontDisplay()
    End Sub

    Private Sub cboFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.TextChanged
        ' Text that is blank or does not parse as an integer, such as "" or "1a", is ignored, so a
        ' partly typed value leaves the size unchanged. For example, "36" sets _PointSize to 36
        ' and rebuilds the list.
        If cboFontSize.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        Dim vSize As Integer
        If Not Integer.TryParse(cboFontSize.Text.Trim, vSize) Then
            Exit Sub
        End If
        _PointSize = vSize
        lstFonts.pFontSize = cboFontSize.Text
        mRefreshFontDisplay()
    End Sub

    Private Sub cboFontSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboFontSize.KeyPress
        ' Determine whether the keystroke is a number or backspace from the keyboard.
        Dim vIsNumber As Boolean = Char.IsDigit(e.KeyChar)
        ' The string "08" converts to the number 8 in this comparison, which is the character code
        ' for backspace.
        Dim vIsBackSpace As Boolean = Asc(e.KeyChar) = "08"

        ' Check for BackSpace or other nonnumeric characters.
        If Not vIsNumber And Not vIsBackSpace Then
            ' Stop the character from being entered into the control.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sample text changes are only passed to lstFonts. Unlike size changes, they do not rebuild
    ''' the entries.
    ''' </summary>
    Private Sub cboSampleText_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSampleText.SelectedIndexChanged
        _SampleText = cboSampleText.Text
        lstFonts.pSampleText = _SampleText
    End Sub

    Private Sub cboSampleText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSampleText.TextChanged
        _SampleText = cboSampleText.Text
        lstFonts.pSampleText = _SampleText
    End Sub

    Private Sub lstFonts_mFontDoubleClick(pFontFile As String) Handles lstFonts.mFontDoubleClick
        RaiseEvent eFontDoubleClick(pFontFile)
    End Sub


    Private Sub lstFonts_mFontClick(pFontFile As String) Handles lstFonts.mFontClick
        RaiseEvent eFontClick(pFontFile)
    End Sub

    Private Sub lstFonts_mSelectedIndexChanged(pFontFile As String) Handles lstFonts.mSelectedIndexChanged
        RaiseEvent eSelectedIndexChanged(pFontFile)
    End Sub

    ''' <summary>
    ''' Handles both counts raised by lstFonts and the direct calls made in this control.
    ''' FormatNumber with 0 decimals uses the current culture's grouping, so 1 gives "1 font" and
    ''' 1500 gives "1,500 fonts" in an en-US culture.
    ''' </summary>
    Private Sub lstFonts_mFontListCountChanged(ByVal pListCount As Integer) Handles lstFonts.mFontListCountChanged

        Select Case pListCount
            Case Is > 0
                cboFontSize.Enabled = True
                cboSampleText.Enabled = True
                Select Case _CompareMode
                    Case CompareMode.CompareAll
                        pcFontTitleBar.Text = FormatNumber(pListCount, 0) & " font" & IIf(pListCount = 1, "", "s")
                    Case CompareMode.CompareSelected
                        pcFontTitleBar.Text = FormatNumber(pListCount, 0) & " font" & IIf(pListCount = 1, "", "s") & " selected"
                End Select

            ' A zero or negative count disables both combo boxes and shows a message that depends
            ' on the mode.
            Case Else
                cboFontSize.Enabled = False
                cboSampleText.Enabled = False

                Select Case _CompareMode
                    Case CompareMode.CompareAll
                        pcFontTitleBar.Text = "No fonts in folder"
                    Case CompareMode.CompareSelected
                        pcFontTitleBar.Text = "No fonts selected"
                End Select

        End Select

    End Sub

    Private Sub cboSampleText_Enter(sender As Object, e As EventArgs) Handles cboSampleText.Enter

    End Sub
End Class
End Namespace
