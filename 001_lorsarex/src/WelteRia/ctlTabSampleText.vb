' Hosts a font sample view: a title bar, a strip that holds the sample text and point size
' (CtlSizeText), and a preview panel (ctlTextPanel) that draws them. Changes from the strip's
' ScrollChanged event and from the pSampleText and pPointSize setters both pass through
' CtlSizeText_ScrollChanged. That handler pushes the values to the preview and copies them into
' the private fields. The current text and size are saved to and restored from oGlobal.Settings,
' along with the character set named in the title bar link.
Imports System.ComponentModel

Namespace WelteRia
Public Class ctlTabSampleText
    Private moEnumLogFont As ENUMLOGFONT

#Region "Variables"
    Private _SampleText As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    ''' <summary>
    ''' Starting value, used until mRestoreSettings assigns a stored size.
    ''' </summary>
    Private _PointSize As Integer = 120
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET

    Public ReadOnly Property pClipboardText As String
        Get
            Return CtlSizeText.pClipboardText
        End Get
    End Property

    Public Property pTitleBarText As String
        Get
            Return PcFontTitleBar.Text
        End Get
        Set(ByVal value As String)
            PcFontTitleBar.Text = value
        End Set
    End Property

    Public Property pApiFont As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            moEnumLogFont = value
            ' The getter returns this cached copy, while the preview panel gets the new font
            ' straight away.
            ctlTextPanel.pApiFont = value
        End Set
    End Property

    Public Property pSampleText As String
        Get
            Return _SampleText
        End Get
        Set(ByVal value As String)
            _SampleText = value
            CtlSizeText.pSampleText = value
            ' Calls the handler directly, so the preview shows the new text with the current size
            ' without waiting for the strip to raise ScrollChanged.
            CtlSizeText_ScrollChanged(_PointSize, _SampleText)
        End Set
    End Property

    Public Property pPointSize As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            _PointSize = value
            ' The preview is updated before the strip gets the new size.
            CtlSizeText_ScrollChanged(_PointSize, _SampleText)
            CtlSizeText.pPointSize = value
        End Set
    End Property

    'control delegate
    Public Delegate Sub eControlLoadingEventHandler(ByVal pMessage As String)
    Public Event eControlLoading As eControlLoadingEventHandler

#End Region

    Private Sub ctlTabSampleText_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RaiseEvent eControlLoading("Loading Sample Text interface")
        ' Matches the strip's width to Panel1 when the control loads.
        CtlSizeText.Width = Panel1.Width
    End Sub
    Private Sub CtlSizeText_ScrollChanged(ByVal pPointSize As Integer, ByVal pSampleText As String) Handles CtlSizeText.ScrollChanged
        ctlTextPanel.SetPointSizeAndText(pPointSize, pSampleText)
        ' Storing the values here makes a change made on the strip the value that the properties
        ' return and that mSaveSettings writes.
        _PointSize = pPointSize
        _SampleText = pSampleText
    End Sub
    Public Sub mRestoreSettings()
        Dim sTemp As String = oGlobal.Settings.GetString(SettingKey.tabTextSampleText)
        Dim lPointSize As Integer = oGlobal.Settings.GetInt(SettingKey.tabTextPointSize)
        _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
        PcFontTitleBar.lnkHyperlink.Text = mCharacterMap.CharacterSetToString(_CharacterSet)
        ' The text is set before the size, and each setter refreshes the preview. The second
        ' refresh therefore uses both restored values.
        Me.pSampleText = sTemp
        Me.pPointSize = lPointSize
    End Sub

    Public Sub mSaveSettings()
        oGlobal.Settings.SetValue(SettingKey.tabTextSampleText, pSampleText)
        oGlobal.Settings.SetValue(SettingKey.tabTextPointSize, pPointSize)
    End Sub

    Public Sub mRefreshFontDisplay()
        ctlTextPanel.mRefreshFontDisplay()
    End Sub

    Public Sub SetUserOptions()
        _CharacterSet = oGlobal.Settings.GetInt(SettingKey.OptionCharacterSet)
        PcFontTitleBar.lnkHyperlink.Text = mCharacterMap.CharacterSetToString(_CharacterSet)
    End Sub

    ''' <summary>
    ''' Stacks the parts with a 2-pixel gap: title bar on top, strip on the bottom, and the panel
    ''' between them. For example, with height 300, title 20 and strip 40, the panel height is
    ''' 300-(20+40+4)=236.
    ''' </summary>
    Public Sub xxmSetInitialPositions()
        Dim lHeight As Integer
        Dim lWidth As Integer
        Dim lGap As Integer = 2
        lWidth = Me.Width
        lHeight = Me.Height
        PcFontTitleBar.Width = lWidth
        CtlSizeText.Width = lWidth
        ctlTextPanel.Width = lWidth
        CtlSizeText.Top = lHeight - CtlSizeText.Height
        ctlTextPanel.Top = PcFontTitleBar.Top + PcFontTitleBar.Height + lGap
        ctlTextPanel.Height = lHeight - (PcFontTitleBar.Height + CtlSizeText.Height + (lGap * 2))
    End Sub

    Private Sub pcFontTitleBar_LinkClicked() Handles pcFontTitleBar.LinkClicked
        ' Expects the control to sit on a frmMain, because the found form is converted to that
        ' type.
        Dim oParent As frmMain = Me.FindForm
        oParent.ShowOptionsDialog(0)
    End Sub

    Private Sub ctlTextPanel_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles ctlTextPanel.Scroll
        ' Repaints the preview after each scroll.
        ctlTextPanel.Invalidate()
    End Sub

End Class
End Namespace
