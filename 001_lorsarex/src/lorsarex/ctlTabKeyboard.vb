' Shows the keyboard layout for an installed input language chosen from a combo box, drawn in the
' font set through pApiFont. Loading and each pInputLanguage assignment rebuild the sorted list of
' cKeyboardCulture entries and select the one whose handle matches the stored language. Selecting
' it pushes its hkl to ctlKeyboard. Title panel action clicks are passed on unchanged to the host.
Namespace lorsarex
Public Class ctlTabKeyboard
    Public Event eControlLoading(ByVal pMessage As String)

#Region "Public Properties"
    Public Event eTitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, _
                                        ByVal pListviewIndex As Integer)
    Private moEnumLogFont As ENUMLOGFONT
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(value As ENUMLOGFONT)
            moEnumLogFont = value
            ' Forwards the font to the child keyboard so both hold the same value.
            ctlKeyboard.pApiFont = value
        End Set
    End Property

    Public ReadOnly Property pHKL() As IntPtr
        Get
            Dim objKCC As cKeyboardCulture = Nothing
            Dim nHKL As IntPtr = Nothing
            ' With nothing selected, for example before the list is filled, the handle of the
            ' current input language is returned instead.
            If cboKeyboard.SelectedIndex > -1 Then
                objKCC = CType(cboKeyboard.SelectedItem, cKeyboardCulture)
                nHKL = objKCC.hkl
            Else
                nHKL = InputLanguage.CurrentInputLanguage.Handle
            End If
            Return nHKL
        End Get
    End Property

    Private _InputLanguage As InputLanguage = InputLanguage.CurrentInputLanguage
    Public Property pInputLanguage() As InputLanguage
        Get
            Return _InputLanguage
        End Get
        Set(ByVal value As InputLanguage)
            _InputLanguage = value
            ' Rebuilds the list so the selection moves to the newly assigned language.
            LoadInputLanguages()
        End Set
    End Property



    Private _FontFamily As cFontFamily
    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal Value As cFontFamily)
            _FontFamily = Value
            ctlTitlePanel.pFontFamily = Value
        End Set
    End Property
#End Region

    Private Sub ctlTabKeyboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Raised before the list is built, so the host can show the message while loading runs.
        RaiseEvent eControlLoading("Loading Keyboard interface")
        LoadInputLanguages()
        ' Gives the label the same background colour as its container.
        lblKeyboard.BackColor = lblKeyboard.Parent.BackColor
    End Sub

#Region "Content Menu Handlers"
    Private Sub ctlTitlePanel_TitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, _
                                                    ByVal pListviewIndex As Integer) Handles ctlTitlePanel.eTitlePanelActionClick
        RaiseEvent eTitlePanelActionClick(pAction, pListviewIndex)
    End Sub
#End Region

    Private Sub cboKeyboard_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKeyboard.SelectedIndexChanged
        'change the displayed keyboard
        Dim nIndex As Integer = cboKeyboard.SelectedIndex
        Dim objKCC As cKeyboardCulture = Nothing
        objKCC = CType(cboKeyboard.SelectedItem, cKeyboardCulture)
        ' Switches the displayed keyboard to the chosen layout's handle.
        ctlKeyboard.pHKL = objKCC.hkl
    End Sub

    Public Sub mRestoreSettings()
    End Sub

    Public Sub mRefreshFontDisplay()
        ' Passes the refresh on to the child keyboard control.
        ctlKeyboard.mRefreshFontDisplay()
    End Sub

    Private Sub LoadInputLanguages()
        Dim sDisplayName As String
        Dim nLCID As Integer
        Dim nHKL As IntPtr
        Dim objKCC As cKeyboardCulture = Nothing
        Dim nStartingIndex As Integer = -1

        cboKeyboard.Items.Clear()
        For Each il As InputLanguage In InputLanguage.InstalledInputLanguages
            sDisplayName = il.Culture.DisplayName
            nLCID = il.Culture.LCID
            nHKL = il.Handle
            objKCC = New cKeyboardCulture(sDisplayName, _
                                          nLCID, nHKL)
            cboKeyboard.Items.Add(objKCC)
        Next
        ' Sorting is turned on after the items are added and reorders them by display text, so the
        ' index search below runs on the sorted order.
        cboKeyboard.DisplayMember = "Description"
        cboKeyboard.ValueMember = "hkl"
        cboKeyboard.Sorted = True
        ' Stops at the first entry whose handle equals the stored language and keeps its index.
        ' Assigning SelectedIndex then fires cboKeyboard_SelectedIndexChanged, which updates
        ' ctlKeyboard.
        For nStartingIndex = 0 To cboKeyboard.Items.Count - 1
            objKCC = DirectCast(cboKeyboard.Items(nStartingIndex), cKeyboardCulture)
            If objKCC.hkl = _InputLanguage.Handle Then
                Exit For
            End If
        Next
        If nStartingIndex > -1 Then
            cboKeyboard.SelectedIndex = nStartingIndex
        End If
    End Sub
End Class
End Namespace
