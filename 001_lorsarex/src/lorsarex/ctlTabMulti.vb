' A user control that keeps a character grid (ctlCharmap), a navigation panel (ctlCharMapNav) and
' a title panel (ctlTitlePanel) in step. Property setters store a value in a field and pass it on
' to the child control that shows it. Events from the children are either raised again to the host
' or fed back into the grid. ctlCharMapNav_ScrollChanged is the single place where point size,
' character position and colours reach the grid; the pCharVal and pPointSize setters also call it.
' Options are read from oGlobal.Settings in Load, SetUserOptions and mRestoreSettings, and
' mSaveSettings writes them back.
Namespace lorsarex
Public Class ctlTabMulti
    Inherits UserControl

    ''' <summary>
    ''' Holds the font last given through pApiFont; the grid gets the same value as its pLogfont.
    ''' </summary>
    Private moEnumLogFont As lorsarex.ENUMLOGFONT
    Private _FontFamily As cFontFamily
    Private _gridsize As Integer
    Private _CharVal As Integer = 65
    Private _PointSize As Integer = 120
    Private _ForeColor As Color = SystemColors.WindowText
    Private _BackColor As Color = SystemColors.Window
    Private _DrawDropShadow As Boolean = False
    Private _MapID As lorsarex.eCharacterMap = eCharacterMap.western_1252
    Private _CharacterSet As lorsarex.eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _UnicodeSubrange As Integer = 0
    Private _CharacterValueSize As Integer = 0
    Private _CharacterSetIndex As Integer = 0

    ''' <summary>
    ''' These are the colours that mSaveSettings persists. ScrollChanged updates them together with
    ''' _ForeColor and _BackColor, so a colour picked in the nav panel is what gets saved.
    ''' </summary>
    Private _GridForeColor As Color
    Private _GridBackColor As Color

    Public Event PanelClick(ByRef pSelectedAnsiCode As Integer)
    Public Event PanelDoubleClick(ByRef pSelectedAnsiCode As Integer)
    Public Event eControlLoading(ByVal pMessage As String)
    Public Event eCharacterSetIndexChanged(ByVal pCharacterSetIndex As Integer)
    Public Event eTitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, ByVal pListviewIndex As Integer)

    ''' <summary>
    ''' The setter stores the index and passes it to the nav panel, so both hold the same value.
    ''' </summary>
    Property pCharacterSetIndex() As Object
        Get
            Return _CharacterSetIndex
        End Get
        Set(Value As Object)
            _CharacterSetIndex = Value
            ctlCharMapNav.pCharacterSetIndex = Value
        End Set
    End Property

    Property pCharacterMapID() As lorsarex.eCharacterMap
        Get
            Return _MapID
        End Get
        Set(ByVal value As lorsarex.eCharacterMap)
            _MapID = value
            ctlCharmap.pCharacterMapID = value
        End Set
    End Property

    ReadOnly Property pSelectedCharVal() As Integer
        Get
            pSelectedCharVal = _CharVal
            pSelectedCharVal = ctlCharmap.pSelectedCharVal
        End Get
    End Property

    ReadOnly Property pSelectedCharString() As String
        Get
            Return ctlCharmap.pSelectedCharString
        End Get
    End Property

    Public Property pGridSize() As Integer
        Get
            Return _gridsize
        End Get
        Set(ByVal value As Integer)
            _gridsize = value
            ctlCharmap.pGridSize = value
        End Set
    End Property

    Property pCharacterValueSize() As Integer
        Get
            Return _CharacterValueSize
        End Get
        Set(ByVal value As Integer)
            _CharacterValueSize = value
            ctlCharmap.pCharacterValueSize = value
        End Set
    End Property

    Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value
            ctlTitlePanel.pFontFamily = value
        End Set
    End Property

    ''' <summary>
    ''' The grid gets the new font before the nav panel reads the description back from the grid, so
    ''' the description matches the new font.
    ''' </summary>
    Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal Value As ENUMLOGFONT)
            moEnumLogFont = Value
            ctlCharmap.pLogfont = moEnumLogFont
            ctlCharMapNav.pCharacterDescription = ctlCharmap.pSelectedCharDescription
        End Set
    End Property

    ''' <summary>
    ''' After updating the nav panel, the setter replays ScrollChanged with the current size and
    ''' colours so the grid moves to the new position. For example, pCharVal = 200 with _PointSize
    ''' 120 sets the grid's pCharPosition to 200 and its pPointSize to 120.
    ''' </summary>
    Property pCharVal() As Integer
        Get
            Return _CharVal
        End Get
        Set(ByVal Value As Integer)
            _CharVal = Value
            ctlCharMapNav.pCharVal = Value
            Call ctlCharMapNav_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor)
        End Set
    End Property

    Property pSelectedCharPosition() As Integer
        Get
            Return ctlCharmap.pSelectedCharPosition
        End Get
        Set(ByVal value As Integer)
            ' The position must be set before the description is read, or the nav panel would show
            ' the previous character's description.
            ctlCharmap.pSelectedCharPosition = value
            ctlCharMapNav.pCharacterDescription = ctlCharmap.pSelectedCharDescription
        End Set
    End Property

    Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            _PointSize = value
            ' The grid is redrawn through ScrollChanged at the new size before the nav panel is
            ' told the size.
            Call ctlCharMapNav_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor)

            ctlCharMapNav.pPointSize = value
        End Set
    End Property

    Public Sub mRefreshFontDisplay()
        ctlCharmap.RepaintCellContents()
    End Sub

    ''' <summary>
    ''' pCharVal is applied before pPointSize, and each triggers a redraw. SetUserOptions then
    ''' applies the saved colours, replacing the ones ScrollChanged just used.
    ''' </summary>
    Public Sub mRestoreSettings()
        Dim char_val As Integer = oGlobal.Settings.GetInt(SettingKey.tabMultiCharCharValue)
        Dim point_size As Integer = oGlobal.Settings.GetInt(SettingKey.tabMultiCharPointSize)
        pCharVal = char_val
        pPointSize = point_size
        SetUserOptions()
    End Sub

    Public Sub mSaveSettings()
        oGlobal.Settings.SetValue(SettingKey.tabMultiCharCharValue, Me.pCharVal)
        oGlobal.Settings.SetValue(SettingKey.tabMultiCharPointSize, Me.pPointSize)
        ' Colours are saved as ARGB integers. SetUserOptions turns them back with Color.FromArgb
        ' and uses white and black when no value is stored.
        oGlobal.Settings.SetValue(SettingKey.tabMultiForeColor, _GridForeColor.ToArgb)
        oGlobal.Settings.SetValue(SettingKey.tabMultiBackColor, _GridBackColor.ToArgb)
    End Sub

    Private Sub ctlTabMulti_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim grid_size As Integer = 4
        Dim grid_chset As eCharacterSet = eCharacterSet.DEFAULT_CHARSET

        ' If any settings read throws, the grid size falls back to 4 and the character set to
        ' DEFAULT_CHARSET.
        Try
            grid_size = oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4)
            If _gridsize < 2 Then
                _gridsize = 4
            End If
            grid_chset = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
        Catch
            grid_size = 4
            grid_chset = eCharacterSet.DEFAULT_CHARSET
        End Try

        RaiseEvent eControlLoading("Loading Multiple Character interface")

        ' A stored grid size below 2 is replaced by 4; for example, a stored 1 gives a 4-cell
        ' grid.
        If _gridsize <> grid_size Then
            _gridsize = oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4)
            If _gridsize < 2 Then
                _gridsize = 4
            End If
        End If
        _CharacterSet = grid_chset

        ' The grid gets its size and point size here; SetUserOptions then applies colours, flags
        ' and the character map.
        ctlCharmap.pGridSize = _gridsize
        ctlCharmap.pPointSize = _PointSize
        SetUserOptions()

    End Sub

    ''' <summary>
    ''' Pulls every display option from settings into the fields, the grid and the nav panel, then
    ''' repaints the grid once at the end.
    ''' </summary>
    Public Sub SetUserOptions()

        ' When IsDevEnv returns true, the method returns before touching the settings or the child
        ' controls.
        If IsDevEnv() Then Return

        If _gridsize <> oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4) Then
            _gridsize = oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4)
            If _gridsize < 2 Then
                _gridsize = 4
            End If
        End If

        _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
        _UnicodeSubrange = oGlobal.Settings.GetInt(SettingKey.OptionSubRange)

        Dim col_Back As Color = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabMultiBackColor, Color.White.ToArgb))
        Dim col_Fore As Color = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabMultiForeColor, Color.Black.ToArgb))
        _GridBackColor = col_Back
        _GridForeColor = col_Fore
        _BackColor = _GridBackColor
        _ForeColor = _GridForeColor
        ' The nav panel's colour buttons show the same colours, so later ScrollChanged events send
        ' these colours back rather than older ones.
        ctlCharMapNav.cmdBackColor.pSelectedColor = _GridBackColor
        ctlCharMapNav.cmdForeColor.pSelectedColor = _GridForeColor

        _DrawDropShadow = oGlobal.Settings.GetBool(SettingKey.OptionShowDropShadow)

        ctlCharmap.pGridSize = _gridsize
        ctlCharmap.pForeColor = _GridForeColor
        ctlCharmap.pBackColor = _GridBackColor
        ctlCharmap.pDrawDropShadow = _DrawDropShadow
        ctlCharmap.pDrawAnsiCode = oGlobal.Settings.GetBool(SettingKey.OptionShowAnsi)
        ctlCharmap.pDrawUnicodeCode = oGlobal.Settings.GetBool(SettingKey.OptionShowUnicode)
        Dim character_size As Integer = oGlobal.Settings.GetInt(SettingKey.OptionGridValueSize)
        ctlCharmap.pCharacterValueSize = character_size

        ctlCharmap.pUnidcodeSubRange = _UnicodeSubrange
        ' The map ID comes from the character set through mCharacterMap.CharacterSetToMap, the
        ' same conversion used when the nav panel changes the set.
        ctlCharmap.pCharacterMapID = mCharacterMap.CharacterSetToMap(_CharacterSet)

        ctlCharMapNav.mSetCharacterSetAndSubrange(_CharacterSet, _UnicodeSubrange)

        mRefreshFontDisplay()

    End Sub

    ''' <summary>
    ''' The nav panel's description is updated before the event is raised, so handlers see the new
    ''' description.
    ''' </summary>
    Private Sub ctlCharmap_ePanelClick(ByRef pSelectedAnsiCode As Integer) Handles ctlCharmap.ePanelClick
        ctlCharMapNav.pCharacterDescription = ctlCharmap.pSelectedCharDescription
        RaiseEvent PanelClick(pSelectedAnsiCode)
    End Sub

    Private Sub ctlCharmap_ePanelDoubleClick(ByRef pSelectedAnsiCode As Integer) Handles ctlCharmap.ePanelDoubleClick
        ctlCharMapNav.pCharacterDescription = ctlCharmap.pSelectedCharDescription
        RaiseEvent PanelDoubleClick(pSelectedAnsiCode)
    End Sub

    Private Sub ctlCharMap_ePanelRightClick(ByVal pSelectedAnsiCode As Integer, ByVal pLoc As System.Drawing.Point) Handles ctlCharmap.ePanelRightClick
        ' The context menu opens below and to the right of the point the grid reports, positioned
        ' relative to the grid.
        mnuContext.Show(ctlCharmap, pLoc, ToolStripDropDownDirection.BelowRight)
    End Sub

    Private Sub ctlTitlePanel_TitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, ByVal pListviewIndex As Integer) Handles ctlTitlePanel.eTitlePanelActionClick
        RaiseEvent eTitlePanelActionClick(pAction, pListviewIndex)
    End Sub

    ''' <summary>
    ''' The nav panel changes the set and the subrange together. The grid gets the subrange before
    ''' the map ID, and only then is the index raised to the host.
    ''' </summary>
    Private Sub ctlCharMapNav_CharacterSetChanged(ByVal pCharacterSet As Integer, ByVal pSubrange As Integer, ByVal pCharacterSetIndex As Integer) Handles ctlCharMapNav.CharacterSetChanged
        _CharacterSet = pCharacterSet
        _UnicodeSubrange = pSubrange
        ctlCharmap.pUnidcodeSubRange = _UnicodeSubrange
        ctlCharmap.pCharacterMapID = mCharacterMap.CharacterSetToMap(_CharacterSet)

        RaiseEvent eCharacterSetIndexChanged(pCharacterSetIndex)
    End Sub

    Private Sub ctlCharMapNav_ScrollChanged(ByVal pPointSize As Integer, ByVal pANSI As Integer, ByVal pForeColor As System.Drawing.Color, ByVal pBackColor As System.Drawing.Color) Handles ctlCharMapNav.ScrollChanged
        ' Auto-redraw is off while five grid properties change, so the grid is not redrawn for
        ' each one. It is turned back on, and mRefreshFontDisplay then repaints once.
        ctlCharmap.pAutoRedraw = False
        ctlCharmap.pCharPosition = pANSI
        ctlCharmap.pPointSize = pPointSize
        ctlCharmap.pForeColor = pForeColor
        ctlCharmap.pBackColor = pBackColor
        ctlCharmap.pDrawDropShadow = _DrawDropShadow
        ctlCharmap.pAutoRedraw = True
        mRefreshFontDisplay()

        ' The fields are updated after the grid, so they match what was last drawn and what
        ' mSaveSettings will store.
        _PointSize = pPointSize
        _CharVal = pANSI
        _ForeColor = pForeColor
        _BackColor = pBackColor
        _GridForeColor = pForeColor
        _GridBackColor = pBackColor
    End Sub

    Private Sub mnuContextZoom_Click(sender As Object, e As EventArgs) Handles mnuContextZoom.Click
        ' Zoom raises PanelDoubleClick with the selected value, so the host handles it the same
        ' way as a double-click on a cell.
        Dim zoom_ansi As Integer = ctlCharmap.pSelectedCharVal()
        RaiseEvent PanelDoubleClick(zoom_ansi)
    End Sub

    Private Sub mnuContextCopy_Click(sender As Object, e As EventArgs) Handles mnuContextCopy.Click
        Dim zoom_ansi As Integer = ctlCharmap.pSelectedCharVal()
        ' The control must be placed on a frmMain; CType throws if FindForm returns another form
        ' type. Copying is then left to the form's CopyMenuHandler.
        Dim f As frmMain = CType(Me.FindForm(), frmMain)
        f.CopyMenuHandler()
    End Sub

    Private Sub ctlCharmap_Resize(sender As Object, e As EventArgs) Handles ctlCharmap.Resize

    End Sub
End Class
End Namespace
