' A navigation toolbar that drives a Windows Forms PrintPreviewControl handed in through
' pPreviewControl. It tracks a 1-based current page and a page count, keeps the
' first/prev/next/last buttons and their images in step with them, and turns page numbers into the
' preview's zero-based StartPage. The host must set pPreviewControl before any button, page entry
' or combo change fires, because every handler uses it without a check. Setting pCurrentPage or
' pPageCount runs SetButtonState, and the refresh button only raises RefreshPreview for the host
' to rebuild the document.
Namespace lorsarex
Public Class ctlPrintPreviewNav

    ''' <summary>
    ''' Raised only by the refresh button; this control never re-renders the document itself.
    ''' </summary>
    Public Event RefreshPreview()

    Private _CurrentPage As Integer = 1
    Private _PageCount As Integer = 1
    Private _Zoom As Integer = 100
    Private _VisiblePages As Integer = 1

    ''' <summary>
    ''' Each flag mirrors its button's Enabled state and is changed only through its property, which
    ''' also swaps the button image.
    ''' </summary>
    Private _FirstEnabled As Boolean = True
    Private _PrevEnabled As Boolean = True
    Private _NextEnabled As Boolean = True
    Private _LastEnabled As Boolean = True

    Private _PrintPreviewCtl As System.Windows.Forms.PrintPreviewControl

    ''' <summary>
    ''' Images are set here without touching Enabled; the real state is settled by the first
    ''' SetButtonState call, which comes from the pCurrentPage or pPageCount setters.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.cmdFirst.Image = My.Resources.nav_first_disabled
        Me.cmdPrev.Image = My.Resources.nav_prev_disabled
        Me.cmdNext.Image = My.Resources.nav_next
        Me.cmdLast.Image = My.Resources.nav_last

    End Sub

    Public Property pVisiblePages() As Integer
        Get
            Return _VisiblePages
        End Get
        Set(ByVal value As Integer)
            ' Only records the value and shows it in the layout box; the preview's rows and
            ' columns are applied by cboLayout_SelectedIndexChanged.
            _VisiblePages = value
            Me.cboLayout.Text = value
        End Set
    End Property

    Public Property pCurrentPage() As Integer
        Get
            Return _CurrentPage
        End Get
        Set(ByVal value As Integer)
            ' No range check, and the preview is not moved here; the button handlers set StartPage
            ' right after assigning this.
            _CurrentPage = value
            Me.txtPage.Text = _CurrentPage
            SetButtonState()
        End Set
    End Property

    Public Property pPageCount() As Integer
        Get
            Return _PageCount
        End Get
        Set(ByVal value As Integer)
            ' A count of zero is ignored so the page range never collapses; if the current page is
            ' past the new count it is clamped, e.g. count 5 with page 7 leaves page 5.
            If value = 0 Then Exit Property
            _PageCount = value
            If _CurrentPage > _PageCount Then
                _CurrentPage = _PageCount
                Me.txtPage.Text = _CurrentPage
            End If
            SetButtonState()
        End Set
    End Property

    Public Property pPreviewControl() As System.Windows.Forms.PrintPreviewControl
        Get
            Return _PrintPreviewCtl
        End Get
        Set(ByVal value As System.Windows.Forms.PrintPreviewControl)
            _PrintPreviewCtl = value
        End Set
    End Property

    Public Property pFirstEnabled() As Boolean
        Get
            Return _FirstEnabled
        End Get
        Set(ByVal value As Boolean)
            _FirstEnabled = value
            ' Same pattern in all four setters: image first, then Enabled, so the look and the
            ' state never disagree.
            If _FirstEnabled = True Then
                Me.cmdFirst.Image = My.Resources.nav_first
            Else
                Me.cmdFirst.Image = My.Resources.nav_first_disabled
            End If
            Me.cmdFirst.Enabled = _FirstEnabled
        End Set
    End Property

    Public Property pPrevEnabled() As Boolean
        Get
            Return _PrevEnabled
        End Get
        Set(ByVal value As Boolean)
            _PrevEnabled = value
            If _PrevEnabled = True Then
                Me.cmdPrev.Image = My.Resources.nav_prev
            Else
                Me.cmdPrev.Image = My.Resources.nav_prev_disabled
            End If
            Me.cmdPrev.Enabled = _PrevEnabled
        End Set
    End Property

    Public Property pNextEnabled() As Boolean
        Get
            Return _NextEnabled
        End Get
        Set(ByVal value As Boolean)
            _NextEnabled = value
            If _NextEnabled = True Then
                Me.cmdNext.Image = My.Resources.nav_next
            Else
                Me.cmdNext.Image = My.Resources.nav_next_disabled
            End If
            Me.cmdNext.Enabled = _NextEnabled
        End Set
    End Property

    Public Property pLastEnabled() As Boolean
        Get
            Return _LastEnabled
        End Get
        Set(ByVal value As Boolean)
            _LastEnabled = value
            If _LastEnabled = True Then
                Me.cmdLast.Image = My.Resources.nav_last
            Else
                Me.cmdLast.Image = My.Resources.nav_last_disabled
            End If
            Me.cmdLast.Enabled = _LastEnabled
        End Set
    End Property

    ''' <summary>
    ''' Lets through digits, Enter (13), Backspace (8) and character 7, swallowing every other key;
    ''' Enter then commits the typed page.
    ''' </summary>
    Private Sub txtPage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPage.KeyPress

        Dim KeyCodeStr As String
        Dim sCode As String
        Dim bEnter As Boolean
        Dim iPage As Integer

        sCode = "1234567890"
        KeyCodeStr = e.KeyChar
        bEnter = False

        Select Case Asc(KeyCodeStr)
            Case Is = Keys.Enter
                e.Handled = False
                bEnter = True
            Case Is = Keys.Back
                e.Handled = False
            Case Is = 7
                e.Handled = False
            Case Else
                If sCode.IndexOf(KeyCodeStr) = -1 Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
        End Select

        If bEnter = True Then
            If txtPage.Text.Trim.Length > 0 Then
                ' Text that fails to parse, such as digits beyond Integer range, falls back to the
                ' current page.
                If Not Integer.TryParse(txtPage.Text.Trim, iPage) Then
                    iPage = _CurrentPage
                    txtPage.Text = iPage
                End If
                ' Page 0 or less is clamped to 1, e.g. typing "0" shows and uses page 1.
                If iPage < 1 Then
                    iPage = 1
                    txtPage.Text = iPage
                End If
                If iPage > _PageCount Then
                    _PrintPreviewCtl.StartPage = _PageCount
                    txtPage.Text = _PageCount
                    _CurrentPage = _PageCount
                Else
                    ' StartPage is zero-based, so typing 3 with 5 pages gives StartPage 2 and
                    ' current page 3.
                    _PrintPreviewCtl.StartPage = iPage - 1
                    _CurrentPage = iPage
                End If
                ' Selecting the text lets the next typed number replace it.
                txtPage.SelectAll()
            End If
            ' Runs even when the box was empty, so the buttons still match the unchanged current
            ' page.
            SetButtonState()
        End If
    End Sub

    Private Sub SetButtonState()
        ' Select Case True takes the first true case; page equal to count disables next/last, and
        ' at 1 of 1 all four buttons end up disabled. A page above the count changes neither next
        ' nor last.
        Select Case True
            Case _CurrentPage < _PageCount
                pNextEnabled = True
                pLastEnabled = True
            Case _CurrentPage = _PageCount
                pNextEnabled = False
                pLastEnabled = False
        End Select
        If _CurrentPage = 1 Then
            pFirstEnabled = False
            pPrevEnabled = False
        Else
            pFirstEnabled = True
            pPrevEnabled = True
        End If

        ' The refresh icon is fetched again on every state update.
        Me.cmdRefresh.Image = cIcons.GetIcon(cIcons.eIcon.Refresh, eIconStyle.Undefined, cIcons.eSize.s16)
    End Sub

    ''' <summary>
    ''' Each nav button sets pCurrentPage first, which updates the text and buttons, then moves the
    ''' preview to page minus one; e.g. Next from page 2 gives page 3 and StartPage 2. The buttons
    ''' cannot step past either end because SetButtonState disables them there.
    ''' </summary>
    Private Sub cmdFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        pCurrentPage = 1
        _PrintPreviewCtl.StartPage = pCurrentPage - 1
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        pCurrentPage = pCurrentPage - 1
        _PrintPreviewCtl.StartPage = pCurrentPage - 1
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        pCurrentPage = pCurrentPage + 1
        _PrintPreviewCtl.StartPage = pCurrentPage - 1
    End Sub

    Private Sub cmdLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        pCurrentPage = _PageCount
        _PrintPreviewCtl.StartPage = pCurrentPage - 1
    End Sub

    Private Sub ctlPrintPreviewNav_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboLayout.Text = 1
        Me.cboZoom.Text = "Auto"
    End Sub

    ''' <summary>
    ''' Orientation comes from the preview control's own shape; a square control leaves the portrait
    ''' default. The taller side gets more pages, e.g. "6" is 3 rows by 2 columns in portrait and 2
    ''' by 3 in landscape.
    ''' </summary>
    Private Sub cboLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLayout.SelectedIndexChanged
        Const vPortrait As Integer = 0
        Const vLandscape As Integer = 1
        Dim vOrientation As Integer = 0
        Select Case True
            Case _PrintPreviewCtl.Height > _PrintPreviewCtl.Width
                vOrientation = vPortrait
            Case _PrintPreviewCtl.Width > _PrintPreviewCtl.Height
                vOrientation = vLandscape
        End Select
        ' Text outside the listed counts leaves the grid unchanged but still refreshes.
        Select Case Me.cboLayout.Text
            Case "1"
                _PrintPreviewCtl.Rows = 1
                _PrintPreviewCtl.Columns = 1
            Case "2"
                _PrintPreviewCtl.Rows = 1
                _PrintPreviewCtl.Columns = 2
            Case "4"
                _PrintPreviewCtl.Rows = 2
                _PrintPreviewCtl.Columns = 2
            Case "6"
                _PrintPreviewCtl.Rows = IIf(vOrientation = vPortrait, 3, 2)
                _PrintPreviewCtl.Columns = IIf(vOrientation = vPortrait, 2, 3)
            Case "8"
                _PrintPreviewCtl.Rows = IIf(vOrientation = vPortrait, 4, 2)
                _PrintPreviewCtl.Columns = IIf(vOrientation = vPortrait, 2, 4)
            Case "10"
                _PrintPreviewCtl.Rows = IIf(vOrientation = vPortrait, 5, 2)
                _PrintPreviewCtl.Columns = IIf(vOrientation = vPortrait, 2, 5)
        End Select
        _PrintPreviewCtl.Refresh()
    End Sub

    ''' <summary>
    ''' "auto", in any case, turns on AutoZoom; anything else has "%" stripped and is divided by
    ''' 100, e.g. "150%" gives 1.5. CDbl throws on text that is not a number.
    ''' </summary>
    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        Dim ZoomValue As Double = 0
        Dim sZoom As String = Me.cboZoom.Text.ToLower
        Select Case sZoom
            Case "auto"
                _PrintPreviewCtl.AutoZoom = True
            Case Else
                sZoom = sZoom.Replace("%", "")
                ZoomValue = CDbl(sZoom) / 100
                _PrintPreviewCtl.AutoZoom = False
                _PrintPreviewCtl.Zoom = ZoomValue
        End Select
        _PrintPreviewCtl.Refresh()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        RaiseEvent RefreshPreview()
    End Sub
End Class
End Namespace
