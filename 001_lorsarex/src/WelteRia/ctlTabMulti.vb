' A user control that pairs a character grid (ctlCharmap) with a panel for character value, point
' size, colors and drop shadow (ctlSizeAnsi), and keeps its own copy of those choices. Panel
' changes arrive through CtlSizeAnsi_ScrollChanged, which applies them to the grid with automatic
' redraw suspended and then records them in the fields. The pCharVal and pPointSize setters reuse
' that same handler. Stored settings come in through SetUserOptions, which runs on Load and from
' mRestoreSettings, and go out through mSaveSettings. Grid double-clicks and the Zoom menu item
' both surface as PanelDoubleClick, while Copy and the title-bar link are handed to the hosting
' frmMain.
Namespace WelteRia
Public Class ctlTabMulti
    ''' <summary>
    ''' Only returned by pApiFont and forwarded to the grid; nothing else here reads it.
    ''' </summary>
    Private moEnumLogFont As ENUMLOGFONT
    Private _gridsize As Integer
    ''' <summary>
    ''' These defaults stay in use until mRestoreSettings runs or the panel reports a change.
    ''' </summary>
    Private _CharVal As Integer = 65
    Private _PointSize As Integer = 120
    Private _ForeColor As Color = SystemColors.WindowText
    Private _BackColor As Color = SystemColors.Window
    Private _DrawDropShadow As Boolean = False
    Private _MapID As eCharacterMap = eCharacterMap.western_1252
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    ''' <summary>
    ''' These are the colors mSaveSettings persists. SetUserOptions fills them from settings, and
    ''' the panel overwrites them through CtlSizeAnsi_ScrollChanged.
    ''' </summary>
    Private _GridForeColor As Color
    Private _GridBackColor As Color

    Public Event PanelDoubleClick(ByRef pSelectedAnsiCode As Integer)
    Public Event eControlLoading(ByVal pMessage As String)

    Public Property pCharacterMapID() As eCharacterMap
        Get
            Return _MapID
        End Get
        Set(ByVal value As eCharacterMap)
            _MapID = value
            ctlCharmap.pCharacterMapID = value
        End Set
    End Property

    ''' <summary>
    ''' The returned value is the grid's current selection, not the cached _CharVal.
    ''' </summary>
    Public ReadOnly Property pSelectedCharVal() As Integer
        Get
            Dim result As Integer
            result = _CharVal
            result = ctlCharmap.pSelectedCharVal
            Return result
        End Get
    End Property
    Public ReadOnly Property pSelectedCharString() As String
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
            ctlCharmap.pLogfont = value
        End Set
    End Property
    ''' <summary>
    ''' After updating the panel, the setter replays the scroll handler with the cached size, colors
    ''' and shadow, so the grid moves to the new character at once.
    ''' </summary>
    Public Property pCharVal() As Integer
        Get
            Return _CharVal
        End Get
        Set(ByVal value As Integer)
            _CharVal = value
            ctlSizeAnsi.pCharVal = value
            CtlSizeAnsi_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor, _DrawDropShadow)
        End Set
    End Property
    ''' <summary>
    ''' The handler runs before the panel is updated, and it stores _PointSize again as part of its
    ''' work.
    ''' </summary>
    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            _PointSize = value
            CtlSizeAnsi_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor, _DrawDropShadow)
            ctlSizeAnsi.pPointSize = value
        End Set
    End Property
    Public Sub mRefreshFontDisplay()
        ctlCharmap.RepaintCellContents()
    End Sub

    ''' <summary>
    ''' Each setter redraws the grid in turn. SetUserOptions then replaces colors and shadow with
    ''' stored values. For example, stored values 200 and 240 position the grid at character 200 and
    ''' then resize it to 240.
    ''' </summary>
    Public Sub mRestoreSettings()
        Dim lAnsi As Integer
        Dim lFontSize As Integer
        lAnsi = oGlobal.Settings.GetInt(SettingKey.tabMultiCharCharValue)
        lFontSize = oGlobal.Settings.GetInt(SettingKey.tabMultiCharPointSize)
        pCharVal = lAnsi
        pPointSize = lFontSize
        SetUserOptions()

    End Sub

    ''' <summary>
    ''' Colors are saved as ARGB integers, which SetUserOptions turns back into colors with
    ''' Color.FromArgb.
    ''' </summary>
    Public Sub mSaveSettings()
        oGlobal.Settings.SetValue(SettingKey.tabMultiCharCharValue, pCharVal)
        oGlobal.Settings.SetValue(SettingKey.tabMultiCharPointSize, pPointSize)
        oGlobal.Settings.SetValue(SettingKey.tabMultiForeColor, _GridForeColor.ToArgb())
        oGlobal.Settings.SetValue(SettingKey.tabMultiBackColor, _GridBackColor.ToArgb())
        oGlobal.Settings.SetValue(SettingKey.tabMultiDropShadow, _DrawDropShadow)
    End Sub
    ''' <summary>
    ''' The grid size defaults to 4, and any value below 2 is forced back to 4. If reading the
    ''' settings throws, the grid size falls back to 4 and the character set to DEFAULT_CHARSET.
    ''' </summary>
    Private Sub ctlTabMultiChar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lGridSize As Integer = 4
        Dim lCharacterSet As eCharacterSet = eCharacterSet.DEFAULT_CHARSET
        Try
            lGridSize = oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4)
            If _gridsize < 2 Then
                _gridsize = 4
            End If
            ' CByte throws an OverflowException for stored values outside 0 to 255; the Catch
            ' below handles it.
            Dim lssCharSetByte As Byte = CByte(oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet))

            lCharacterSet = CType(lssCharSetByte, eCharacterSet)
        Catch ex As Exception
            lGridSize = 4
            lCharacterSet = eCharacterSet.DEFAULT_CHARSET
        End Try
        ' Raised before the grid is configured, so the host can show the message while loading
        ' continues.
        RaiseEvent eControlLoading("Loading Multiple Character interface")
        If _gridsize <> lGridSize Then
            _gridsize = oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4)
            If _gridsize < 2 Then
                _gridsize = 4
            End If
        End If
        _CharacterSet = lCharacterSet
        ctlCharmap.pGridSize = _gridsize
        ctlCharmap.pPointSize = _PointSize

        SetUserOptions()
    End Sub
    ''' <summary>
    ''' Assumes the control sits on a frmMain; CType throws InvalidCastException on any other form.
    ''' </summary>
    Private Sub pcFontTitleBar_LinkClicked() Handles pcFontTitleBar.LinkClicked
        Dim lFrm As frmMain
        lFrm = CType(Me.FindForm, frmMain)
        lFrm.ShowOptionsDialog(0)
    End Sub
    ''' <summary>
    ''' Pushes the global settings into both the panel and the grid, then repaints. A stored grid
    ''' size of 1 becomes 4, while 6 is kept. Missing colors default to White background and Black
    ''' foreground.
    ''' </summary>
    Public Sub SetUserOptions()
        Dim lBackColor As Color
        Dim lForeColor As Color
        If _gridsize <> oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4) Then
            _gridsize = oGlobal.Settings.GetInt(SettingKey.OptionGridSize, 4)
            If _gridsize < 2 Then _gridsize = 4
        End If
        ' The same character set drives both the link text and the grid's character map through
        ' CharacterSetToMap.
        _CharacterSet = CType(CByte(oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)), eCharacterSet)
        pcFontTitleBar.lnkHyperlink.Text = CharacterSetToString(_CharacterSet)

        lBackColor = System.Drawing.Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabMultiBackColor, System.Drawing.Color.White.ToArgb))
        lForeColor = System.Drawing.Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabMultiForeColor, System.Drawing.Color.Black.ToArgb))

        _GridBackColor = lBackColor
        _GridForeColor = lForeColor
        ctlSizeAnsi.cmdBackColor.pSelectedColor = _GridBackColor
        ctlSizeAnsi.cmdForeColor.pSelectedColor = _GridForeColor

        _DrawDropShadow = oGlobal.Settings.GetBool(SettingKey.tabMultiDropShadow)
        ctlSizeAnsi.chkDropShadow.Checked = _DrawDropShadow


        ctlCharmap.pGridSize = _gridsize
        ctlCharmap.pForeColor = _GridForeColor
        ctlCharmap.pBackColor = _GridBackColor
        ctlCharmap.pDrawDropShadow = _DrawDropShadow

        ctlCharmap.pDrawAnsiCode = oGlobal.Settings.GetBool(SettingKey.OptionShowAnsi)
        ctlCharmap.pDrawUnicodeCode = oGlobal.Settings.GetBool(SettingKey.OptionShowUnicode)

        ctlCharmap.pCharacterMapID = CharacterSetToMap(_CharacterSet)

        mRefreshFontDisplay()
    End Sub
    ''' <summary>
    ''' The parameter is passed on ByRef, so any change a host handler makes reaches the grid's
    ''' argument.
    ''' </summary>
    Private Sub ctlCharmap_ePanelDoubleClick(ByRef pSelectedAnsiCode As Integer) Handles ctlCharmap.ePanelDoubleClick
        RaiseEvent PanelDoubleClick(pSelectedAnsiCode)
    End Sub

    ''' <summary>
    ''' pLoc is taken relative to ctlCharmap, which is why the menu is shown against the grid.
    ''' </summary>
    Private Sub ctlCharMap_ePanelRightClick(ByVal pSelectedAnsiCode As Integer, ByVal pLoc As System.Drawing.Point) Handles ctlCharmap.ePanelRightClick
        mnuContext.Show(ctlCharmap, pLoc, ToolStripDropDownDirection.BelowRight)
    End Sub
    ''' <summary>
    ''' Automatic redraw is off while the five properties are set, and one explicit repaint follows.
    ''' The fields are updated only afterwards, and both color pairs receive the same values.
    ''' </summary>
    Private Sub CtlSizeAnsi_ScrollChanged(ByVal pPointSize As Integer, ByVal pANSI As Integer, ByVal pForeColor As System.Drawing.Color, ByVal pBackColor As System.Drawing.Color, ByVal pDrawDropShadow As Boolean) Handles ctlSizeAnsi.ScrollChanged
        ctlCharmap.pAutoRedraw = False
        ctlCharmap.pCharPosition = pANSI
        ctlCharmap.pPointSize = pPointSize
        ctlCharmap.pForeColor = pForeColor
        ctlCharmap.pBackColor = pBackColor
        ctlCharmap.pDrawDropShadow = pDrawDropShadow
        ctlCharmap.pAutoRedraw = True
        mRefreshFontDisplay()
        _PointSize = pPointSize
        _CharVal = pANSI
        _ForeColor = pForeColor
        _BackColor = pBackColor
        _GridForeColor = pForeColor
        _GridBackColor = pBackColor
        _DrawDropShadow = pDrawDropShadow
    End Sub

    ''' <summary>
    ''' Zoom reuses PanelDoubleClick with the grid's current selection, so the host treats it
    ''' exactly like a double-click.
    ''' </summary>
    Private Sub mnuContextZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextZoom.Click
        Dim lCharval As Integer

        lCharval = ctlCharmap.pSelectedCharVal
        RaiseEvent PanelDoubleClick(lCharval)
    End Sub

    ''' <summary>
    ''' The actual copy is done by frmMain.CopyMenuHandler; the same form cast as the title-bar link
    ''' applies.
    ''' </summary>
    Private Sub mnuContextCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextCopy.Click
        Dim lCharval As Integer
        Dim lFrm As frmMain
        lCharval = ctlCharmap.pSelectedCharVal
        lFrm = CType(FindForm, frmMain)
        lFrm.CopyMenuHandler()
    End Sub
End Class
End Namespace
