' Shows one character at a time through three child controls: a title bar, a character panel that
' draws the glyph, and a size-and-character picker. Point size, character code, colors and drop
' shadow are cached in private fields. They are pushed into the panel whenever the picker raises
' ScrollChanged or a property setter runs. On load, SetUserOptions applies option-driven display
' flags, colors and the character set. mRestoreSettings and mSaveSettings move the cached values
' to and from oGlobal.Settings, and copy and options actions are passed on to the hosting frmMain.
Imports System.Runtime.InteropServices

Namespace WelteRia
Public Class ctlTabSingle

    Public Event eControlLoading(ByVal pMessage As String)

    Private moEnumLogFont As ENUMLOGFONT

    Dim _FontFamily As cFontFamily

    ''' <summary>
    ''' These five cached values are what mSaveSettings writes out. CtlSizeAnsi_ScrollChanged
    ''' refreshes all five together, so they stay in step with what ctlCharPanel shows.
    ''' </summary>
    Dim _CharVal As Integer = 65            'ANSI value
    Dim _PointSize As Integer = 120         'font size
    Dim _ForeColor As Color = SystemColors.WindowText
    Dim _BackColor As Color = SystemColors.Window
    Dim _DrawDropShadow As Boolean = False
    Dim _MapID As eCharacterMap = eCharacterMap.western_1252
    Dim _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET

    Public Property pCharacterMapID() As eCharacterMap
        Get
            Return _MapID
        End Get
        Set(ByVal value As eCharacterMap)
            _MapID = value
            ' The map also goes to ctlCharPanel so the panel draws with the same map that is
            ' stored here.
            Me.ctlCharPanel.pCharacterMapID = value
        End Set
    End Property

    Public Property pCharacterSet() As Byte
        Get
            Return _CharacterSet
        End Get
        Set(ByVal value As Byte)
            _CharacterSet = value
        End Set
    End Property

    Public Property pTitleBarText() As String
        Get
            Return Me.pcFontTitleBar.Text
        End Get
        Set(ByVal value As String)
            Me.pcFontTitleBar.Text = value
        End Set
    End Property

    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            moEnumLogFont = value
            ' The font is forwarded to ctlCharPanel in the same way as the character map.
            Me.ctlCharPanel.pApiFont = value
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

    Public Property pCharVal() As Integer
        Set(ByVal Value As Integer)
            _CharVal = Value
            Me.ctlSizeAnsi.pCharVal = Value
            ' Sends every cached setting to ctlCharPanel through the picker's own handler, so the
            ' new character is drawn with the current size, colors and shadow.
            CtlSizeAnsi_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor, _DrawDropShadow)
        End Set
        Get
            Return _CharVal
        End Get
    End Property

    Public ReadOnly Property pCharString() As String
        Get
            Return Me.ctlCharPanel.pCharString
        End Get
    End Property

    Public Property pPointSize() As Integer
        Set(ByVal Value As Integer)
            _PointSize = Value
            ' The panel is updated before ctlSizeAnsi receives the new size.
            CtlSizeAnsi_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor, _DrawDropShadow)
            Me.ctlSizeAnsi.pPointSize = Value
        End Set
        Get
            Return _PointSize
        End Get
    End Property

    ''' <summary>
    ''' Handles the picker's ScrollChanged and is also called directly by the two setters above. It
    ''' copies all five values into the panel first, then caches them so later saves and setter
    ''' calls reuse them.
    ''' </summary>
    Private Sub CtlSizeAnsi_ScrollChanged(ByVal pPointSize As Integer, ByVal pANSI As Integer, ByVal pForeColor As Color, ByVal pBackColor As Color, ByVal pDrawDropShadow As Boolean) Handles ctlSizeAnsi.ScrollChanged
        Me.ctlCharPanel.pFontSize = pPointSize
        Me.ctlCharPanel.pCharVal = pANSI
        Me.ctlCharPanel.pBackColor = pBackColor
        Me.ctlCharPanel.pTextColor = pForeColor
        Me.ctlCharPanel.pDrawDropShadow = pDrawDropShadow

        _PointSize = pPointSize
        _CharVal = pANSI
        _ForeColor = pForeColor
        _BackColor = pBackColor
        _DrawDropShadow = pDrawDropShadow
    End Sub

    Public Sub mRefreshFontDisplay()
        Me.ctlCharPanel.mRefreshFontDisplay()
    End Sub

    Public Sub mRestoreSettings()
        'Retrieve last ANSI and Pointsize
        Dim iANSI As Integer = oGlobal.Settings.GetInt(SettingKey.tabSingleCharValue)
        Dim iPointSize As Integer = oGlobal.Settings.GetInt(SettingKey.tabSinglePointSize)

        'Set last used character

        Me.pCharVal = iANSI
        ' Both setters above redraw the panel with whatever colors are still cached at this point;
        ' the saved colors are read and applied below, replacing them.
        Me.pPointSize = iPointSize

        'Drop shadow status...
        _DrawDropShadow = oGlobal.Settings.GetBool(SettingKey.tabSingleDropShadow)
        Me.ctlSizeAnsi.chkDropShadow.Checked = _DrawDropShadow
        Me.ctlCharPanel.pDrawDropShadow = _DrawDropShadow

        'Get last used font text and background color
        _ForeColor = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleForeColor, Color.Black.ToArgb))
        _BackColor = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleBackColor, Color.White.ToArgb))

        'Set character panel colors
        Me.ctlCharPanel.pBackColor = _BackColor
        Me.ctlCharPanel.pTextColor = _ForeColor

        'Set sizeansi control colors
        Me.ctlSizeAnsi.cmdBackColor.pSelectedColor = _BackColor
        ' The picker's color buttons are set to the same colors as the panel.
        Me.ctlSizeAnsi.cmdForeColor.pSelectedColor = _ForeColor
    End Sub

    Public Sub mSaveSettings()
        'Set last used character
        oGlobal.Settings.SetValue(SettingKey.tabSingleCharValue, Me.pCharVal)
        ' The getters return the cached fields, so this saves the last values pushed to the panel.
        oGlobal.Settings.SetValue(SettingKey.tabSinglePointSize, Me.pPointSize)

        'Save font text and background color
        oGlobal.Settings.SetValue(SettingKey.tabSingleForeColor, _ForeColor.ToArgb)
        oGlobal.Settings.SetValue(SettingKey.tabSingleBackColor, _BackColor.ToArgb)

        'Save drop shadow value
        oGlobal.Settings.SetValue(SettingKey.tabSingleDropShadow, _DrawDropShadow)

    End Sub

    Public Sub SetUserOptions()
        ' When these options have never been saved, both codes are shown and the drop shadow is
        ' off.
        Me.ctlCharPanel.pDrawAnsiCode = oGlobal.Settings.GetBool(SettingKey.OptionShowAnsi, True)
        Me.ctlCharPanel.pDrawUnicodeCode = oGlobal.Settings.GetBool(SettingKey.OptionShowUnicode, True)
        Me.ctlCharPanel.pDrawDropShadow = oGlobal.Settings.GetBool(SettingKey.OptionShowDropShadow, False)

        Dim pBackColor As Color = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleBackColor, Color.White.ToArgb))
        Dim pTextColor As Color = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleForeColor, Color.Black.ToArgb))

        _BackColor = pBackColor
        _ForeColor = pTextColor

        ' The stored character set drives both the title bar link text and the character map;
        ' pCharacterMapID also passes the map on to the panel.
        Me._CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
        Me.pcFontTitleBar.lnkHyperlink.Text = mCharacterMap.CharacterSetToString(_CharacterSet)
        Me.pCharacterMapID = mCharacterMap.CharacterSetToMap(_CharacterSet)

        Me.ctlCharPanel.pBackColor = pBackColor
        Me.ctlCharPanel.pTextColor = pTextColor

    End Sub
    Private Sub ctlTabSingleChar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' eControlLoading is raised before any settings are read.
        RaiseEvent eControlLoading("Loading Single Character interface")

        SetUserOptions()

        'Turn on visualstyles for this control
        oGlobal.VisualStyles.ApplyTabBackColor(Me)

        'Hide some UI for production
        If IsRuntime() Then
            ' The font info button is hidden whenever IsRuntime returns True.
            cmdInfo.Visible = False
        End If


    End Sub

    Public Sub mSetInitialPositions()
        Const YPAD As Integer = 2
        Dim iW As Integer = Me.Width
        Dim iH As Integer = Me.Height

        'Set control top and bottom positions
        Me.pcFontTitleBar.Width = iW
        Me.ctlSizeAnsi.Width = iW
        Me.ctlCharPanel.Width = iW

        ' Example: with a height of 400, a title bar 30 high at top 0 and a picker 80 high, the
        ' picker sits at 320. The panel starts at 32 and is 400 - (30 + 80 + 4) = 286 high, ending
        ' at 318, so a 2-pixel gap is left above the picker.
        Me.ctlSizeAnsi.Top = iH - Me.ctlSizeAnsi.Height
        Me.ctlCharPanel.Top = Me.pcFontTitleBar.Top + Me.pcFontTitleBar.Height + YPAD
        Me.ctlCharPanel.Height = iH - (Me.pcFontTitleBar.Height + Me.ctlSizeAnsi.Height + (YPAD * 2))
    End Sub

    Private Sub cmdInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfo.Click
        Dim oFrm As New frmFontInfo
        oFrm.pFontFamily = Me.pFontFamily
        oFrm.ShowDialog()
        ' The modal dialog is disposed as soon as it closes.
        oFrm.Dispose()
        oFrm = Nothing
    End Sub

    Private Sub pcFontTitleBar_LinkClicked() Handles pcFontTitleBar.LinkClicked
        'Argh! This breaks the clean interface and app design!
        'Oh well, in software, as with life, sometimes you have to 
        'bend the rules a little.
        Dim oFrm As frmMain = CType(Me.FindForm(), frmMain)
        ' This requires the control to be hosted on frmMain, because the form found is cast to
        ' that type before the options dialog is opened.
        oFrm.ShowOptionsDialog(0)
    End Sub

    Private Sub ctlCharPanel_CharacterPanelRightClick(ByVal pLoc As System.Drawing.Point) Handles ctlCharPanel.CharacterPanelRightClick
        ' The menu opens at the point the panel reports, measured in the panel's own coordinates.
        mnuContext.Show(Me.ctlCharPanel, pLoc, ToolStripDropDownDirection.BelowRight)
    End Sub

    Private Sub mnuContextCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextCopy.Click
        Dim oFrm As frmMain = CType(Me.FindForm, frmMain)
        ' Copying is handled by frmMain, so the copy menu item behaves the same as the main
        ' window's copy command.
        oFrm.CopyMenuHandler()
    End Sub

End Class
End Namespace
