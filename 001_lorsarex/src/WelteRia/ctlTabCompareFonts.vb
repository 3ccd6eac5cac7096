' Shows fonts taken from another tab's ListView in a compare list (lstFonts), either every item or
' only the checked ones. The host assigns pFontList, pCompareMode and the folder and family
' objects, and mRefreshFontDisplay then rebuilds lstFonts from that ListView, turning each item's
' Text and Tag into a CompareFontsListEntry. Point size and sample text live in fields that are
' kept in step with two combo boxes and pushed to lstFonts, and they are saved and restored under
' settings keys chosen by the mode. The count handler drives the title bar, the combo enabling and
' the swap between the list row and the no-fonts row. _IsDirty is set by any pIsDirty assignment
' and cleared by a finished refresh, and while it is set, scrolling to an entry is refused.
Namespace WelteRia
Public Class ctlTabCompareFonts

    ''' <summary>
    ''' Defines how the font list will be loaded.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CompareMode
        ''' <summary>
        ''' CompareAll takes every item of pFontList and CompareSelected only its checked items; the
        ''' mode also picks the settings keys and the title wording.
        ''' </summary>
        CompareAll
        CompareSelected
    End Enum

#Region " Member Variables "
    Dim moEnumLogFont As ENUMLOGFONT
    Dim _ListCount As Integer = 0
    Dim _CharVal As Integer = 65
    Dim _PointSize As Integer = 24
    Dim _SampleText As String = "ABC"
    Dim _FontFamily As cFontFamily
    ''' <summary>
    ''' Set by the host and only read here; when it is Nothing, a refresh just shows the empty
    ''' state.
    ''' </summary>
    Dim _FontListView As ListView   'Font list from the Compare All tab
    Dim _FontFamilyCollection As cFontFamilyCollection
    Dim _EnumFontFolder As cEnumFontFolder
    Dim _FontListSelection As FontListSelection
    ''' <summary>
    ''' Becomes True on any pIsDirty assignment and goes back to False only at the end of a full
    ''' mRefreshFontDisplay.
    ''' </summary>
    Dim _IsDirty As Boolean = False
    ''' <summary>
    ''' Restore, save, refresh and the title text all branch on this, so set it before calling them.
    ''' </summary>
    Dim _CompareMode As CompareMode = CompareMode.CompareAll

#Region "Defaults"
    Dim _NoFontsMessage As String = "There are no fonts in this folder."
    Dim _DefaultNoFontsMessage As String = "There are no fonts in this folder."
#End Region

#End Region

    '''<summary>
    ''' Defines how the font list will be loaded.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property pCompareMode() As CompareMode
        Get
            Return _CompareMode
        End Get
        Set(ByVal value As CompareMode)
            _CompareMode = value
        End Set
    End Property

#Region "Pass thru properties to the list container"

    Public Property pNoFontsMessage() As String
        Get
            Return _NoFontsMessage
        End Get
        Set(ByVal value As String)
            _NoFontsMessage = value
            ' The label is updated at once, so the new message shows without a refresh.
            lblNoFonts.Text = _NoFontsMessage
        End Set
    End Property

    Public Property pNoFontsPanelVisible() As Boolean

        Get
            ' This is pnlPleaseSelect, not the pnlNofonts panel that the count handler shows and
            ' hides.
            Return pnlPleaseSelect.Visible
        End Get
        Set(ByVal value As Boolean)
            pnlPleaseSelect.Visible = value

        End Set
    End Property

#End Region

#Region "Public Properties"

    'Font list selection type
    Public Property pFontListSelection() As FontListSelection
        Get
            Return _FontListSelection
        End Get
        Set(ByVal value As FontListSelection)
            _FontListSelection = value

            ' All and UninstalledFonts switch uninstalled-font use on in lstFonts and NotInstalled
            ' switches it off; any other value updates only the field.
            Select Case value
                Case FontListSelection.All, FontListSelection.UninstalledFonts
                    lstFonts.pUsingUninstalledFonts = True
                Case FontListSelection.NotInstalled
                    lstFonts.pUsingUninstalledFonts = False
            End Select
        End Set
    End Property

    Public Property pEnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
        Set(ByVal value As cEnumFontFolder)
            _EnumFontFolder = value
            lstFonts.pEnumFontFolder = value
        End Set
    End Property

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
        Set(ByVal Value As ENUMLOGFONT)
            moEnumLogFont = Value
        End Set
    End Property

    Public Property pSampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal Value As String)
            _SampleText = Value
            ' Setting the combo text raises cboSampleText_TextChanged, which writes the same value
            ' back to _SampleText and forwards it to lstFonts.
            cboSampleText.Text = Value
        End Set
    End Property

    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal Value As Integer)
            _PointSize = Value
            ' The Integer is converted to text implicitly; when the text changes,
            ' cboFontSize_TextChanged parses it, passes it to lstFonts and rebuilds the whole
            ' list.
            cboFontSize.Text = Value
        End Set
    End Property

    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal Value As cFontFamily)
            _FontFamily = Value
        End Set
    End Property

#End Region

    Public Property pFontList() As ListView
        Get
            Return _FontListView
        End Get
        Set(ByVal value As ListView)
            _FontListView = value
        End Set
    End Property

    Public Property pIsDirty() As Boolean
        Get
            Return _IsDirty
        End Get
        Set(ByVal Value As Boolean)
            ' The passed value is ignored, so even assigning False marks the control dirty.
            _IsDirty = True 'don't care what they want to set, it becomes "dirty" when set!

        End Set
    End Property

#Region "Public methods"

    Public Sub mRestoreSettings()

        ' Each mode has its own keys, so the Compare All and Compare Selected instances keep
        ' separate size and text.
        Select Case _CompareMode

            Case CompareMode.CompareAll
                ' Assigning through the properties rather than the fields updates the combos, and
                ' their TextChanged handlers pass the values on to lstFonts and refresh.
                pPointSize = oGlobal.Settings.GetInt(SettingKey.tabCompareTextPointSize)
                pSampleText = oGlobal.Settings.GetString(SettingKey.tabCompareTextSampleText)

            Case CompareMode.CompareSelected
                pPointSize = oGlobal.Settings.GetInt(SettingKey.tabCompareSelectedTextPointSize)
                pSampleText = oGlobal.Settings.GetString(SettingKey.tabCompareSelectedTextSampleText)
        End Select
    End Sub

    Public Sub mSaveSettings()

        Select Case _CompareMode

            Case CompareMode.CompareAll
                ' The fields match what the combos show, because the change handlers copy every
                ' accepted edit into them.
                oGlobal.Settings.SetValue(SettingKey.tabCompareTextSampleText, pSampleText)
                oGlobal.Settings.SetValue(SettingKey.tabCompareTextPointSize, pPointSize)

            Case CompareMode.CompareSelected
                oGlobal.Settings.SetValue(SettingKey.tabCompareSelectedTextSampleText, pSampleText)
                oGlobal.Settings.SetValue(SettingKey.tabCompareSelectedTextPointSize, pPointSize)

        End Select

    End Sub

    Public Sub mClearFontCompareList()

        lstFonts.Items.Clear()
        ' The count handler is called directly so that the title, the combos and the layout show
        ' the same empty state as a refresh that finds no fonts.
        lstFonts_mFontListCountChanged(0)

    End Sub

    Public Function RemoveEntryByFileName(ByVal pFileName As String) As Boolean
        Dim ret As Boolean = False

        ret = lstFonts.RemoveEntryByFileName(pFileName)

        Return ret

    End Function

    Public Function ScrollToentryByFileName(ByVal pFileName As String) As Boolean

        ' While dirty, the list may not match the source ListView, so the caller gets False and no
        ' scroll happens.
        If _IsDirty = True Then

            Return False

        Else

            Dim ret As Boolean = False

            ret = lstFonts.ScrollToEntryByFileName(pFileName)

            Return ret

        End If
    End Function

    ''' <summary>
    '''Loads the compare list using the fonts from one of two tabs -- 1) "Compare All" tab or 2) "Selected (checked) fonts" tab.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub mRefreshFontDisplay()
        ' The host form must be a frmMain for the status bar calls; the early exits below return
        ' before oFrm is used.
        Dim oFrm As frmMain = Me.FindForm
        Dim aList As New ArrayList
        Dim oFcf As ctlCompareFonts.CompareFontsListEntry
        Dim oFcf2 As ctlCompareFonts.CompareFontsListEntry

        If _FontListView Is Nothing Then

            lstFonts.Items.Clear()
            lstFonts_mFontListCountChanged(0)
            Exit Sub

        End If

        ' An empty source for the current mode clears the list and exits before the status bar is
        ' touched, and _IsDirty keeps its value.
        If (_CompareMode = CompareMode.CompareAll And _FontListView.Items.Count = 0) _
            Or (_CompareMode = CompareMode.CompareSelected And _FontListView.CheckedItems.Count = 0) Then

            lstFonts.Items.Clear()
            lstFonts_mFontListCountChanged(0)
            Exit Sub

        End If

        ' Paired with RestoreState below, so the status bar goes back to its earlier state after
        ' showing BuildingFontCompare.
        oFrm.oStatus.SaveState()

        If (_CompareMode = CompareMode.CompareAll And _FontListView.Items.Count > 0) _
            Or (_CompareMode = CompareMode.CompareSelected And _FontListView.CheckedItems.Count > 0) Then
            oFrm.oStatus.State = StatusBarState.BuildingFontCompare
        End If

        ' Updates are suspended on the source ListView, not on lstFonts, until EndUpdate below.
        _FontListView.BeginUpdate()

        'Zippety doo dar, add all the fonts in the ListView to the ctlCompareFonts list box.
        lstFonts.Items.Clear()

        Select Case _CompareMode

            Case CompareMode.CompareAll

                'Load the list from the "Compare All" tab
                For Each oItem As ListViewItem In _FontListView.Items
                    ' The Tag must convert to Integer; a Tag of Nothing converts to 0.
                    oFcf = New ctlCompareFonts.CompareFontsListEntry(oItem.Text, CType(oItem.Tag, Integer))
                    aList.Add(oFcf)
                Next

            Case CompareMode.CompareSelected

                'Load the list from the "Selected fonts" tab
                For Each oItem As ListViewItem In _FontListView.CheckedItems
                    If oItem.Checked Then
                        oFcf2 = New ctlCompareFonts.CompareFontsListEntry(oItem.Text, CType(oItem.Tag, Integer))
                        aList.Add(oFcf2)
                    End If
                Next

        End Select
        ' Entries are gathered first and then added in one AddRange call; ToArray with the type
        ' gives a typed array.
        lstFonts.Items.AddRange(aList.ToArray(GetType(ctlCompareFonts.CompareFontsListEntry)))

        aList.Clear()

        _FontListView.EndUpdate()
        ' The title, for example, reads "1 font" for 1 and "1,234 fonts selected" for 1234 in
        ' CompareSelected, with the grouping following regional settings.
        lstFonts_mFontListCountChanged(lstFonts.Items.Count)
        oFrm.oStatus.RestoreState()

        aList = Nothing
        ' Cleared only here, so a refresh that exits early leaves any pending dirty flag set.
        _IsDirty = False

    End Sub

#End Region

#Region "Events"

    Public Event eControlLoading(ByVal pMessage As String)
    Private Sub ctlTabCompareFonts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Listeners get the message before the presets are filled and the first refresh runs.
        RaiseEvent eControlLoading("Loading Font Information interface")

        cboSampleText.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText.Items.Add("1234567890")
        cboSampleText.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText.Items.Add("@fontname")
        cboSampleText.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")

        ' "@fontname" is one of the preset entries; setting it passes it to lstFonts through
        ' TextChanged before the first refresh.
        pSampleText = "@fontname"

        mRefreshFontDisplay()

    End Sub

    Private Sub cboFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectedIndexChanged

        ' Choosing a list entry also changes the text, so TextChanged can fire as well, and each
        ' handler runs its own refresh.
        _PointSize = cboFontSize.Text
        lstFonts.pFontSize = cboFontSize.Text

        mRefreshFontDisplay()

    End Sub

    Private Sub cboFontSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontSize.TextChanged

        ' Blank text is ignored, so clearing the box keeps the last size and the list as they are.
        If cboFontSize.Text.Trim.Length = 0 Then
            Exit Sub

        End If

        ' KeyPress limits typed keys to digits and backspace; pasted text that is no number is skipped.
        Dim vSize As Integer
        If Not Integer.TryParse(cboFontSize.Text.Trim, vSize) Then
            Exit Sub
        End If
        _PointSize = vSize
        lstFonts.pFontSize = cboFontSize.Text

        mRefreshFontDisplay()

    End Sub

  
    Private Sub cboFontSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboFontSize.KeyPress
        Dim bKeyPressed As Boolean = Char.IsDigit(e.KeyChar)
        ' Asc gives the character code, and the string "08" converts to 8, the backspace code.
        Dim bIsBackSpace As Boolean = Asc(e.KeyChar) = "08"

        ' Any other character, such as "-" or ".", is swallowed, so negative or fractional sizes
        ' cannot be typed.
        If Not (bKeyPressed Or bIsBackSpace) Then
            e.Handled = True
        End If

    End Sub


    Private Sub cboSampleText_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSampleText.SelectedIndexChanged

        ' Sample text is only passed on to lstFonts; unlike a size change, it does not rebuild the
        ' list.
        _SampleText = cboSampleText.Text
        lstFonts.pSampleText = _SampleText

    End Sub

    Private Sub cboSampleText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSampleText.TextChanged

        _SampleText = cboSampleText.Text
        lstFonts.pSampleText = _SampleText

    End Sub

    Public Event eFontDoubleClick(ByVal pFilename As String)
    Private Sub lstFonts_mFontDoubleClick(ByVal pFontFile As String) Handles lstFonts.mFontDoubleClick

        ' Relays lstFonts' double-click to the host, carrying the font's file name.
        RaiseEvent eFontDoubleClick(pFontFile)

    End Sub

    Private Sub lstFonts_mFontListCountChanged(ByVal pListCount As Integer) Handles lstFonts.mFontListCountChanged

        Dim lListCount As Integer = pListCount

        ' Layout is held until ResumeLayout, so the title, combo and row changes are applied in
        ' one pass.
        TableLayoutPanel1.SuspendLayout()

        If lListCount > 0 Then

            cboFontSize.Enabled = True
            cboSampleText.Enabled = True

            Select Case _CompareMode

                Case CompareMode.CompareAll
                    pcFontTitleBar.Text = FormatNumber(lListCount, 0) & " font" & IIf(lListCount = 1, "", "s")

                Case CompareMode.CompareSelected
                    pcFontTitleBar.Text = FormatNumber(lListCount, 0) & " font" & IIf(lListCount = 1, "", "s") & " selected"

            End Select

            'Show stuff

            TableLayoutPanel1.RowStyles(0).Height = 100 'toplist
            ' Row 0 holds the font list and row 1 the no-fonts panel; giving one height 100 and
            ' the other 0 shows one at a time.
            TableLayoutPanel1.RowStyles(1).Height = 0   'nofonts

            pnlNofonts.Visible = False

        Else

            cboFontSize.Enabled = False
            cboSampleText.Enabled = False

            Select Case _CompareMode

                Case CompareMode.CompareAll
                    pcFontTitleBar.Text = "No fonts in folder"
                Case CompareMode.CompareSelected
                    pcFontTitleBar.Text = "No fonts selected"
            End Select


            ' The rows are only switched when the table has rows; the combos and the title are
            ' updated either way.
            If TableLayoutPanel1.RowCount > 0 Then

                TableLayoutPanel1.RowStyles(0).Height = 0   'toplist
                TableLayoutPanel1.RowStyles(1).Height = 100   'nofonts

                pnlNofonts.Visible = True

            End If

        End If


        TableLayoutPanel1.ResumeLayout()

    End Sub

#End Region

End Class
End Namespace
