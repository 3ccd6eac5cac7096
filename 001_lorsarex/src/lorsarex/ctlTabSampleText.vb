' A user control that shows a sample of text in a chosen font and keeps its text, point size,
' letter case and colors in step across three child controls. ctlSizeText edits those values,
' ctlTextPanel draws them, and ctlTitlePanel shows the font family. Each property setter stores
' its value and then calls CtlSizeText_ScrollChanged with all five current fields. That handler
' also runs when ctlSizeText raises ScrollChanged, and it redraws ctlTextPanel. mRestoreSettings
' and mSaveSettings move the same values to and from oGlobal.Settings.
Option Strict Off
Namespace lorsarex
Public Class ctlTabSampleText
    Public Event eControlLoading(ByVal pMessage As String)

    ''' <summary>
    ''' Kept so the getter can return it; each new value is also passed on to ctlTextPanel.
    ''' </summary>
    Private moEnumLogFont As ENUMLOGFONT
    Private _FontFamily As cFontFamily

    ''' <summary>
    ''' These defaults hold until mRestoreSettings replaces them with the stored values.
    ''' </summary>
    Private _SampleText As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    Private _PointSize As Integer = 120
    Private _ForeColor As Color = SystemColors.WindowText
    Private _BackColor As Color = SystemColors.Window
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _LetterCase As eLetterCase = eLetterCase.Mixed

    Public ReadOnly Property pClipboardText() As String
        Get
            ' Reads the value from ctlSizeText; this control keeps no copy of its own.
            Return ctlSizeText.pClipboardText
        End Get
    End Property

    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            moEnumLogFont = value
            ctlTextPanel.pApiFont = value
        End Set
    End Property

    Public Property pSampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal value As String)
            _SampleText = value
            ctlSizeText.pSampleText = value
            ' Passes the current fields back through the handler, which sets them to the same
            ' values and redraws ctlTextPanel with the new text.
            CtlSizeText_ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
        End Set
    End Property

    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            _PointSize = value
            ' ctlTextPanel is redrawn at the new size before ctlSizeText receives it.
            CtlSizeText_ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
            ctlSizeText.pPointSize = value
        End Set
    End Property

    Public Property pBackColor() As System.Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _BackColor = value
            ' Panel1 is set here, and the handler call below sets it again to the same color.
            Panel1.BackColor = value
            CtlSizeText_ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
        End Set
    End Property

    Public Property pForeColor() As System.Drawing.Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _ForeColor = value
            ' Only the drawn sample is refreshed here; ctlSizeText.pForeColor is set only in
            ' mRestoreSettings.
            CtlSizeText_ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
        End Set
    End Property

    Public Property pLetterCase() As eLetterCase
        Get
            Return _LetterCase
        End Get
        Set(ByVal value As eLetterCase)
            _LetterCase = value
            CtlSizeText_ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
            ctlSizeText.pLetterCase = value
        End Set
    End Property

    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value
            ' The family goes only to the title panel; ctlTextPanel takes its font from pApiFont.
            ctlTitlePanel.pFontFamily = value
        End Set
    End Property

    ''' <summary>
    ''' Passes title panel action clicks on to the host unchanged, through
    ''' ctlTitlePanel_TitlePanelActionClick.
    ''' </summary>
    Public Event eTitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, ByVal pListviewIndex As Integer)

    Private Sub ctlTextPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlTextPanel.MouseWheel
        Dim liDelta As Integer = e.Delta

        ' Any positive delta adds 5 and any other delta, zero included, subtracts 5. For example,
        ' a size of 120 becomes 125 after one wheel step up. The change goes to ctlSizeText, and
        ' _PointSize is not set here.
        If e.Delta > 0 Then
            'sign of delta
            ctlSizeText.pPointSizeAndRaise = ctlSizeText.pPointSize + 5
        Else
            ctlSizeText.pPointSizeAndRaise = ctlSizeText.pPointSize - 5
        End If
        Debug.Print("ctlTextPanel Delta=" & liDelta)
    End Sub

    Private Sub ctlTabSampleText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RaiseEvent eControlLoading("Loading Sample Text interface")
        ' Gives ctlSizeText the width of its containing panel when the control loads.
        ctlSizeText.Width = Panel1.Width
    End Sub

    ''' <summary>
    ''' Serves both as the ScrollChanged handler and as the shared refresh routine for the setters.
    ''' It copies all five arguments into the fields, then applies the colors to Panel1 and redraws
    ''' ctlTextPanel.
    ''' </summary>
    Private Sub CtlSizeText_ScrollChanged(ByVal pPointSize As Integer, ByVal pSampleText As String, ByVal pLetterCase As eLetterCase, ByVal pForeColor As System.Drawing.Color, ByVal pBackColor As System.Drawing.Color) Handles ctlSizeText.ScrollChanged
        _PointSize = pPointSize
        _SampleText = pSampleText
        _LetterCase = pLetterCase
        _ForeColor = pForeColor
        _BackColor = pBackColor
        Panel1.BackColor = _BackColor
        ctlTextPanel.SetPointSizeAndText(pPointSize, pSampleText, pLetterCase, _ForeColor, _BackColor)

    End Sub

    Private Sub ctlTitlePanel_TitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, ByVal pListviewIndex As Integer) Handles ctlTitlePanel.eTitlePanelActionClick
        RaiseEvent eTitlePanelActionClick(pAction, pListviewIndex)
    End Sub

    Public Sub mRestoreSettings()
        _SampleText = oGlobal.Settings.GetString(SettingKey.tabTextSampleText)
        ' Stored text is cut to 5000 characters; a 6000-character value keeps its first 5000.
        If _SampleText.Length > 5000 Then
            _SampleText = _SampleText.Substring(0, 5000)
        End If

        ctlSizeText.pSampleText = _SampleText

        _PointSize = oGlobal.Settings.GetInt(SettingKey.tabTextPointSize)
        ctlSizeText.pPointSize = _PointSize

        ' Option Strict Off lets the Integer from GetInt convert to the enum without a cast.
        _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)

        _LetterCase = oGlobal.Settings.GetInt(SettingKey.tabTextLetterCase)
        ctlSizeText.pLetterCase = _LetterCase

        ' Colors are stored as ARGB integers, and the Black and White ARGB values are passed as
        ' the default argument.
        _ForeColor = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabTextForeColor, Color.Black.ToArgb))
        _BackColor = Color.FromArgb(oGlobal.Settings.GetInt(SettingKey.tabTextBackColor, Color.White.ToArgb))

        Panel1.BackColor = _BackColor
        ctlSizeText.pForeColor = _ForeColor
        ctlSizeText.pBackColor = _BackColor

        ' Redraws ctlTextPanel directly instead of going through the handler, because the fields
        ' are already set.
        ctlTextPanel.SetPointSizeAndText(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)

    End Sub

    Public Sub mSaveSettings()
        Dim lsSampleText As String = ""
        'save sample text
        lsSampleText = Me.pSampleText
        'replace out double &&
        lsSampleText = lsSampleText.Replace("&&", "&")
        oGlobal.Settings.SetValue(SettingKey.tabTextSampleText, lsSampleText)
        oGlobal.Settings.SetValue(SettingKey.tabTextPointSize, Me.pPointSize)
        oGlobal.Settings.SetValue(SettingKey.tabTextLetterCase, CInt(Me.pLetterCase))
        ' Saved as ARGB integers to match what mRestoreSettings reads back.
        oGlobal.Settings.SetValue(SettingKey.tabTextForeColor, _ForeColor.ToArgb)
        oGlobal.Settings.SetValue(SettingKey.tabTextBackColor, _BackColor.ToArgb)
    End Sub

    Public Sub mRefreshFontDisplay()
        ctlTextPanel.mRefreshFontDisplay()
    End Sub

    Public Sub SetUserOptions()
        ' Reloads only the character set option.
        _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
    End Sub

    Private Sub pcFontTitleBar_LinkClicked()
        ' The implicit cast needs this control to be hosted on a frmMain; on any other form the
        ' conversion fails.
        Dim loParent As frmMain = Me.FindForm
        loParent.ShowOptionsDialog(eOptionsPage.General)
    End Sub

    Private Sub ctlTextPanel_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles ctlTextPanel.Scroll
        ' Invalidating after a scroll makes ctlTextPanel repaint at its new position.
        ctlTextPanel.Invalidate()
    End Sub

End Class
End Namespace
