' Shows one glyph of the current font at large size and lets the user change character, point
' size, colours and character set. Changes from the ctlSizeAnsi strip arrive through ScrollChanged
' and CharacterSetChanged. They are copied into ctlCharPanel, which draws the glyph, and mirrored
' in private fields so they can be written to and read back from oGlobal.Settings. Setting the
' font or the character map recalculates the scroll range in SetCharacterScrollValues from the
' panel's glyph count, so the panel must already hold the new font and map when it runs. Title
' panel clicks are re-raised to the host unchanged.
Namespace lorsarex
Public Class ctlTabSingle
  Private moEnumLogFont As ENUMLOGFONT
  Private _FontFamily As cFontFamily
  Private _CharVal As Integer = 65
  Private _PointSize As Integer = 120
  Private _ForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
  Private _BackColor As System.Drawing.Color = System.Drawing.SystemColors.Window
  Private _DrawDropShadow As Boolean = False

  Private _MapID As eCharacterMap = eCharacterMap.western_1252
  Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
  Private _UnicodeSubRange As Integer = 0
  Private _CharacterValueSize As Integer = 0
  Private _CharacterString As String = ""
  Private _CharacterSetIndex As Integer = 0
  Private _LicenseLeft As Integer

  ''' <summary>
  ''' Only the sign of Delta is used, so a delta of 120 and one of 360 both add 5 points. A delta of
  ''' 0 falls into the Else branch and subtracts 5.
  ''' </summary>
  Private Sub ctlCharPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles ctlCharPanel.MouseWheel
    Dim lMoveWheel As Integer
    lMoveWheel = e.Delta
    If e.Delta > 0 Then
      ctlSizeAnsi.pPointSizeAndRaise = ctlSizeAnsi.pPointSize + 5
    Else
      ctlSizeAnsi.pPointSizeAndRaise = ctlSizeAnsi.pPointSize - 5
    End If
    Debug.Print("ctlTextPanel Delta=" & lMoveWheel)
  End Sub

  Public Event eControlLoading(pMessage As String)

  Public Event eCharacterSetIndexChanged(pCharacterSetIndex As Integer)
  ''' <summary>
  ''' The set and subrange are stored before pCharacterMapID is assigned. That setter pushes
  ''' _UnicodeSubRange to the panel and calls SetCharacterScrollValues, which hands _CharacterSet
  ''' and _UnicodeSubRange back to ctlSizeAnsi, so both must already hold the new values.
  ''' </summary>
  Private Sub ctlSizeAnsi_CharacterSetChanged(pCharacterSet As Integer, pSubrange As Integer, pCharacterSetIndex As Integer) Handles ctlSizeAnsi.CharacterSetChanged

    _CharacterSet = pCharacterSet
    _UnicodeSubRange = pSubrange
    MyClass.pCharacterMapID = mCharacterMap.CharacterSetToMap(_CharacterSet)

    RaiseEvent eCharacterSetIndexChanged(pCharacterSetIndex)

  End Sub
  ''' <summary>
  ''' The panel is updated before pScrollerLabel is read, so the label describes the new character.
  ''' The drop shadow comes from the field, not the event. The pCharVal and pPointSize setters also
  ''' call this directly to replay the stored size and colours.
  ''' </summary>
  Private Sub CtlSizeAnsi_ScrollChanged(pPointSize As Integer, pANSI As Integer, pForeColor As Color, pBackColor As Color) Handles ctlSizeAnsi.ScrollChanged
    ctlCharPanel.pFontSize = pPointSize
    ctlCharPanel.pCharVal = pANSI
    ctlCharPanel.pBackColor = pBackColor
    ctlCharPanel.pTextColor = pForeColor
    ctlCharPanel.pDrawDropShadow = _DrawDropShadow

    ctlSizeAnsi.lblAnsiValue.Text = ctlCharPanel.pScrollerLabel
    _PointSize = pPointSize
    _CharVal = pANSI
    _ForeColor = pForeColor
    _BackColor = pBackColor
  End Sub
  Public Event eTitlePanelActionClick(pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, pListviewIndex As Integer)

  Private Sub ctlTitlePanel_TitlePanelActionClick(pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, pListviewIndex As Integer) Handles ctlTitlePanel.eTitlePanelActionClick
    RaiseEvent eTitlePanelActionClick(pAction, pListviewIndex)
  End Sub
  Public Sub mRefreshFontDisplay()
    ctlCharPanel.mRefreshFontDisplay()
  End Sub
  ''' <summary>
  ''' This property is untyped, so the value travels as Object. It is stored and forwarded to
  ''' ctlSizeAnsi.
  ''' </summary>
  Public Property pCharacterSetIndex
    Get
      Return _CharacterSetIndex
    End Get
    Set(value)
      _CharacterSetIndex = value
      ctlSizeAnsi.pCharacterSetIndex = value
    End Set
  End Property
  Public ReadOnly Property pIndexOfAnsi(pANSI As String) As Integer
    Get
      Return ctlCharPanel.pIndexOfAnsi(pANSI)
    End Get
  End Property
  Public Property pUnicodeSubrange As Integer
    Get
      Return _UnicodeSubRange
    End Get
    Set(value As Integer)
      _UnicodeSubRange = value
    End Set
  End Property
  Public Property pCharacterValueSize As Integer
    Get
      Return _CharacterValueSize
    End Get
    Set(value As Integer)
      _CharacterValueSize = value
      ctlCharPanel.pCharacterValueSize = value
    End Set
  End Property
  Public Property pCharacterMapID As eCharacterMap
    Get
      Return _MapID
    End Get
    Set(value As eCharacterMap)

      ' The subrange is pushed to the panel before the map ID, so the panel has it when the map
      ' changes. The scroll range is then rebuilt for the new map.
      _MapID = value

      ctlCharPanel.pUnicodeSubrange = _UnicodeSubRange
      ctlCharPanel.pCharacterMapID = value
      Me.SetCharacterScrollValues()

    End Set
  End Property
  Public Property pCharacterSet As Byte
    Get
      Return _CharacterSet
    End Get
    Set(value As Byte)
      _CharacterSet = value
    End Set
  End Property
  Public Property pApiFont As ENUMLOGFONT
    Get
      Return moEnumLogFont
    End Get
    Set(value As ENUMLOGFONT)
      moEnumLogFont = value
      ctlCharPanel.pApiFont = value

    End Set
  End Property
  Public Property pFontFamily As cFontFamily
    Get
      Return _FontFamily
    End Get
    Set(oFont As cFontFamily)
      Dim sName As String
      Dim bBold As Boolean
      Dim bItalic As Boolean

      ' The title panel gets the value even when it is Nothing. In that case nothing else changes
      ' and the character panel keeps its previous font.
      _FontFamily = oFont
      ctlTitlePanel.pFontFamily = oFont

      If IsNothing(oFont) Then
      Else
        ' The current character string is captured before the font switches.
        ' SetCharacterScrollValues uses it in Unicode mode to find the same character in the new
        ' font.
        _CharacterString = ctlCharPanel.pCharString
        moEnumLogFont = oFont.tEnumLogFont
        ctlCharPanel.pApiFont = moEnumLogFont
        ' Assigning the panel's own map ID back to it re-runs its map setter with the new font
        ' already in place.
        ctlCharPanel.pCharacterMapID = ctlCharPanel.pCharacterMapID
        Me.SetCharacterScrollValues()

      End If
    End Set
  End Property
  Public Property pCharVal As Integer
    Get
      Return _CharVal
    End Get
    Set(value As Integer)
      ' A value outside the strip's range falls back to the minimum. For example, with a range of
      ' 1 to 200, both 500 and 0 become 1. The clamped value then goes to the strip and the panel,
      ' along with the stored size and colours.
      If value >= Me.ctlSizeAnsi.pAnsiScrollMin And value <= Me.ctlSizeAnsi.pAnsiScrollMax Then
        _CharVal = value
      Else
        _CharVal = Me.ctlSizeAnsi.pAnsiScrollMin
      End If
      Me.ctlSizeAnsi.pCharVal = _CharVal
      CtlSizeAnsi_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor)
    End Set
  End Property
  Public ReadOnly Property pCharString As String
    Get
      Return ctlCharPanel.pCharString
    End Get
  End Property
  Public Property pPointSize As Integer
    Get
      Return _PointSize
    End Get
    Set(value As Integer)
      ' There is no range check here. The panel is updated through ScrollChanged before the strip
      ' receives the size.
      _PointSize = value
      CtlSizeAnsi_ScrollChanged(_PointSize, _CharVal, _ForeColor, _BackColor)
      Me.ctlSizeAnsi.pPointSize = value

    End Set
  End Property


  Public Sub mRestoreSettings()
    Dim lCharacterSet As Integer

    ' The set and subrange are read first. SetCharacterScrollValues runs with the current map,
    ' then the pCharacterMapID setter runs it again for the restored map.
    _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
    _UnicodeSubRange = oGlobal.Settings.GetInt(SettingKey.OptionSubRange)
    SetCharacterScrollValues()

    pCharacterMapID = mCharacterMap.CharacterSetToMap(_CharacterSet)

    Dim iChar As Integer = oGlobal.Settings.GetInt(SettingKey.tabSingleCharValue)
    Dim iSize As Integer = oGlobal.Settings.GetInt(SettingKey.tabSinglePointSize)

    ' pCharVal is clamped against the range the restored map just set. Both setters replay
    ' ScrollChanged with the colours held before this restore, so the saved colours are pushed to
    ' the panel and buttons explicitly afterwards.
    pCharVal = iChar
    pPointSize = iSize
    _DrawDropShadow = oGlobal.Settings.GetBool(SettingKey.OptionShowDropShadow)
    ctlCharPanel.pDrawDropShadow = _DrawDropShadow
    ' The colours default to black on white when no value is saved.
    _ForeColor = System.Drawing.Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleForeColor, Color.Black.ToArgb))
    _BackColor = System.Drawing.Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleBackColor, Color.White.ToArgb))
    ctlCharPanel.pBackColor = _BackColor
    ctlCharPanel.pTextColor = _ForeColor
    ctlSizeAnsi.cmdBackColor.pSelectedColor = _BackColor
    ctlSizeAnsi.cmdForeColor.pSelectedColor = _ForeColor

  End Sub
  ''' <summary>
  ''' These are the keys mRestoreSettings reads back. The drop shadow flag is only read here, never
  ''' written.
  ''' </summary>
  Public Sub mSaveSettings()
    oGlobal.Settings.SetValue(SettingKey.tabSingleCharValue, Me.pCharVal)
    oGlobal.Settings.SetValue(SettingKey.tabSinglePointSize, Me.pPointSize)
    oGlobal.Settings.SetValue(SettingKey.tabSingleForeColor, _ForeColor.ToArgb)
    oGlobal.Settings.SetValue(SettingKey.tabSingleBackColor, _BackColor.ToArgb)
    oGlobal.Settings.SetValue(SettingKey.OptionCharacterSet, CInt(_CharacterSet))
    oGlobal.Settings.SetValue(SettingKey.OptionSubRange, _UnicodeSubRange)
  End Sub
  Public Sub SetUserOptions()
    Dim oForeColor As New Color
    Dim oBackColor As New Color
    Dim lSize As Integer = 0

    ' Skipped in the design environment, so the designer never touches oGlobal.Settings.
    If IsDevEnv() Then
      Exit Sub
    End If

    'this assures that the user options (colors, dropshadow etc) are set
    ctlCharPanel.pDrawAnsiCode = oGlobal.Settings.GetBool(SettingKey.OptionShowAnsi, True)
    ctlCharPanel.pDrawUnicodeCode = oGlobal.Settings.GetBool(SettingKey.OptionShowUnicode, True)
    _DrawDropShadow = oGlobal.Settings.GetBool(SettingKey.OptionShowDropShadow, False)
    ctlCharPanel.pDrawDropShadow = _DrawDropShadow
    oBackColor = System.Drawing.Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleBackColor, Color.White.ToArgb))
    oForeColor = System.Drawing.Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabSingleForeColor, Color.Black.ToArgb))
    _BackColor = oBackColor
    _ForeColor = oForeColor
    _UnicodeSubRange = oGlobal.Settings.GetInt(SettingKey.OptionSubRange)
    _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
    lSize = oGlobal.Settings.GetInt(SettingKey.OptionSingleCharacterValueSize)
    ctlCharPanel.pCharacterValueSize = lSize
    pCharacterMapID = mCharacterMap.CharacterSetToMap(_CharacterSet)

    ctlCharPanel.pBackColor = oBackColor
    ctlCharPanel.pTextColor = oForeColor
  End Sub

  Private Sub ctlTabSingle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    If IsDevEnv() Then
      Exit Sub
    End If

    ' The loading message is raised before the settings are applied.
    RaiseEvent eControlLoading("Loading Single Character interface")
    SetUserOptions()
    oGlobal.VisualStyles.ApplyTabBackColor(Me)
    cmdInfo.Visible = False

  End Sub

  Public Sub mSetInitialPositions()

    Dim SizeAnsiHeight As Integer = 2
    ' The strip and the panel are stretched to the control's width, and the strip is pinned to the
    ' bottom edge. The panel's height is not changed here.
    Dim lWidth As Integer = Me.Width
    Dim lHeight As Integer = Me.Height

    Me.ctlSizeAnsi.Width = lWidth
    ctlCharPanel.Width = lWidth

    Me.ctlSizeAnsi.Top = lHeight - Me.ctlSizeAnsi.Height

  End Sub
  Private Sub cmdInfo_Click(sender As Object, e As EventArgs) Handles cmdInfo.Click
    Dim ofrm As frmFontInfo = New frmFontInfo
    ofrm.pFontFamily = Me.pFontFamily
    ofrm.ShowDialog()
    ofrm.Dispose()
    ofrm = Nothing
  End Sub

  Private Sub pcFontTitleBar_LinkClicked()
    ' FindForm must return a frmMain. Hosted on any other form, the CType conversion throws.
    Dim ofrm As frmMain = CType(Me.FindForm, frmMain)
    ofrm.ShowOptionsDialog(eOptionsPage.General)
  End Sub
  Private Sub ctlCharPanel_CharacterPanelRightClick(pLoc As Point) Handles ctlCharPanel.CharacterPanelRightClick
    mnuContext.Show(ctlCharPanel, pLoc, ToolStripDropDownDirection.BelowRight)

  End Sub
  Private Sub mnuContextCopy_Click(sender As Object, e As EventArgs) Handles mnuContextCopy.Click
    ' Copying is delegated to the main form, which has the same frmMain requirement.
    Dim ofrm As frmMain = CType(Me.FindForm, frmMain)
    ofrm.CopyMenuHandler()

  End Sub

  Private Sub ctlCharPanel_Resize(sender As Object, e As EventArgs) Handles ctlCharPanel.Resize
    ' The glyph is redrawn whenever the panel's size changes.
    ctlCharPanel.mRefreshFontDisplay()
  End Sub
  ''' <summary>
  ''' The trackbar range becomes 1 to the panel's glyph count, and both map branches give a minimum
  ''' of 1. The old trackbar value is read before the range changes, then clamped. For example,
  ''' position 300 in a font with 200 glyphs becomes 1.
  ''' </summary>
  Private Sub SetCharacterScrollValues()

    Dim glyphCount As Integer = ctlCharPanel.pGlyphCount
    Dim lMin As Integer = 1
    Dim lMax As Integer = 255
    Dim lScrollValue As Integer = Me.ctlSizeAnsi.tbANSI.Value
    lMax = glyphCount

    If pCharacterMapID = eCharacterMap.unicode Then
      lMin = 1
    Else
      lMin = 1
    End If
    Me.ctlSizeAnsi.tbANSI.Minimum = lMin
    Me.ctlSizeAnsi.tbANSI.Maximum = lMax


    'This routine is active scrollvalue changes when
    'a NEW font face is displayed.  It assures that
    'the scroll position value is within the range
    'that is returned by the window.
    If lScrollValue >= lMin And lScrollValue <= lMax Then
    Else
      lScrollValue = lMin
    End If
    ' In Unicode mode the position is replaced by the index of the saved character string in the
    ' new font, clamped the same way.
    If pCharacterMapID = eCharacterMap.unicode Then
      lScrollValue = pIndexOfAnsi(_CharacterString)
      If lScrollValue >= lMin And lScrollValue <= lMax Then
      Else
        lScrollValue = lMin
      End If

    End If
    ' Any exception from setting Value is swallowed. The panel and label below are still updated
    ' with lScrollValue.
    Try
      Me.ctlSizeAnsi.tbANSI.Value = lScrollValue
    Catch ex As Exception

    End Try

    ctlCharPanel.pCharVal = lScrollValue

    Me.ctlSizeAnsi.lblAnsiValue.Text = ctlCharPanel.pScrollerLabel
    ' The strip is resynchronised with the stored set and subrange after each range change.
    Me.ctlSizeAnsi.mSetCharacterSetAndSubrange(_CharacterSet, _UnicodeSubRange)

  End Sub

End Class
End Namespace
