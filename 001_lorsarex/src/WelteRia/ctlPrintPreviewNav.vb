Namespace WelteRia
Public Class ctlPrintPreviewNav
   Inherits System.Windows.Forms.UserControl

   ''' <summary>
   ''' One-based page number shown in txtPage; the preview control's StartPage is always set to this
   ''' value minus one, because StartPage is zero-based.
   ''' </summary>
   Private _CurrentPage As Integer = 1
   ''' <summary>
   ''' Upper bound for page navigation; the setter ignores 0, so the count never becomes zero
   ''' through pPageCount.
   ''' </summary>
   Private _PageCount As Integer = 1
   Private _Zoom As Integer = 100
   Private _VisiblePages As Integer = 1
   Private _FirstEnabled As Boolean = True
   Private _PrevEnabled As Boolean = True
   Private _NextEnabled As Boolean = True
   Private _LastEnabled As Boolean = True
   ''' <summary>
   ''' Preview control that every navigation, layout and zoom handler writes to; it must be assigned
   ''' through pPreviewControl before any of those handlers run.
   ''' </summary>
   Private _PrintPreviewCtl As System.Windows.Forms.PrintPreviewControl

   Public Delegate Sub RefreshPreviewEventHandler()
   ''' <summary>
   ''' Raised by the refresh button only; the owner handles it to rebuild the preview, since this
   ''' control holds no document.
   ''' </summary>
   Public Event RefreshPreview As RefreshPreviewEventHandler

   Public Sub New()
      InitializeComponent()

      ' The control starts on page 1, so First and Previous begin disabled with their disabled
      ' images, while Next and Last get their enabled images directly without going through their
      ' setters.
      pFirstEnabled = False
      pPrevEnabled = False
      cmdNext.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-next.png")
      cmdLast.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-last.png")
   End Sub

   Public Property pVisiblePages() As Integer
      Get
         Return _VisiblePages
      End Get
      Set(value As Integer)
         ' Only records the value and shows it in the layout combo; the grid of the preview
         ' control is changed by cboLayout_SelectedIndexChanged.
         _VisiblePages = value
         cboLayout.Text = value.ToString()
      End Set
   End Property

   Public Property pCurrentPage() As Integer
      Get
         Return (_CurrentPage)
      End Get
      Set(value As Integer)
         ' No range check here; callers keep the value between 1 and the page count, and
         ' SetButtonState then disables the buttons at each end.
         _CurrentPage = value

         txtPage.Text = _CurrentPage

         SetButtonState()
      End Set
   End Property

   Public Property pPageCount() As Integer
      Get
         Return (_PageCount)
      End Get
      Set(value As Integer)

         ' For an Integer, Nothing equals 0, so assigning 0 leaves the count and the buttons
         ' unchanged.
         If value = Nothing Then Exit Property

         _PageCount = value

         ' Clamps the current page down when the document shrinks, e.g. current page 7 with a new
         ' count of 5 gives page 5; StartPage is not moved here.
         If _CurrentPage > _PageCount Then
            _CurrentPage = _PageCount

            txtPage.Text = _CurrentPage
         End If

         SetButtonState()
      End Set
   End Property

   Public Property pPreviewControl() As System.Windows.Forms.PrintPreviewControl
      Get
         Return (_PrintPreviewCtl)
      End Get
      Set(value As System.Windows.Forms.PrintPreviewControl)
         _PrintPreviewCtl = value
      End Set
   End Property

   Public Property pFirstEnabled() As Boolean
      Get
         Return (_FirstEnabled)
      End Get
      Set(value As Boolean)
         _FirstEnabled = value

         If _FirstEnabled Then
            cmdFirst.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-first.png")
         Else
            cmdFirst.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-first-disabled.png")
         End If

         cmdFirst.Enabled = _FirstEnabled
      End Set
   End Property

   Public Property pPrevEnabled() As Boolean
      Get
         Return (_PrevEnabled)
      End Get
      Set(value As Boolean)
         _PrevEnabled = value

         If _PrevEnabled Then
            cmdPrev.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-prev.png")
         Else
            cmdPrev.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-prev-disabled.png")
         End If

         cmdPrev.Enabled = _PrevEnabled
      End Set
   End Property

   Public Property pNextEnabled() As Boolean
      Get
         Return (_NextEnabled)
      End Get
      Set(value As Boolean)
         _NextEnabled = value

         If _NextEnabled Then
            cmdNext.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-next.png")
         Else
            cmdNext.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-next-disabled.png")
         End If

         cmdNext.Enabled = _NextEnabled
      End Set
   End Property

   Public Property pLastEnabled() As Boolean
      Get
         Return (_LastEnabled)
      End Get
      Set(value As Boolean)
         _LastEnabled = value

         If _LastEnabled Then
            cmdLast.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-last.png")
         Else
            cmdLast.Image = modUtility.GetEmbeddedBitmap("WelteRia.nav-last-disabled.png")
         End If

         cmdLast.Enabled = _LastEnabled
      End Set
   End Property

   ''' <summary>
   ''' Lets only digits, Enter, backspace and one more control code reach the box; Enter then jumps
   ''' to the typed page, clamped to 1 through the page count.
   ''' </summary>
   Private Sub txtPage_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPage.KeyPress
      Dim iNewPageNumber As Integer
      Dim sAllowedKeys As String = "1234567890"
      Dim sKey As String = e.KeyChar
      Dim bEnter As Boolean = False

      Select Case Asc(sKey)
         Case 13 '- enter/return
            e.Handled = False
            bEnter = True

         Case 8 'backspace
            e.Handled = False

         Case 7
            e.Handled = False

         Case Else
            If sAllowedKeys.IndexOf(sKey) = -1 Then
               e.Handled = True
            Else
               e.Handled = False
            End If

      End Select

      If bEnter Then
         If txtPage.Text.Trim.Length > 0 Then
            ' Text that does not parse as an Integer, such as one too long for it, falls back to
            ' the current page.
            If Not Integer.TryParse(txtPage.Text.Trim, iNewPageNumber) Then
               iNewPageNumber = _CurrentPage
               txtPage.Text = iNewPageNumber
            End If
            If iNewPageNumber < 1 Then
               iNewPageNumber = 1
               txtPage.Text = iNewPageNumber
            End If
            ' Example with 5 pages and 9 typed: StartPage becomes 4, the box shows 5 and the
            ' current page is 5.
            If iNewPageNumber > _PageCount Then
               _PrintPreviewCtl.StartPage = _PageCount - 1
               txtPage.Text = _PageCount
               _CurrentPage = _PageCount
            Else
               _PrintPreviewCtl.StartPage = iNewPageNumber - 1
               _CurrentPage = iNewPageNumber
            End If
            txtPage.SelectAll()
         End If

         ' The fields are set directly rather than through pCurrentPage, so the button states must
         ' be refreshed here; this also runs when the box is empty.
         SetButtonState()
      End If
   End Sub

   Private Sub SetButtonState()
      ' When the current page is above the page count, neither case matches and Next and Last keep
      ' their previous state.
      Select Case True
         ' Still room on next pages
         Case _CurrentPage < _PageCount
            pNextEnabled = True
            pLastEnabled = True
         Case _CurrentPage = _PageCount
            pNextEnabled = False
            pLastEnabled = False
      End Select

      ' Not on 1st page, so activate page navigation
      ' buttons on left
      If _CurrentPage = 1 Then
         pFirstEnabled = False
         pPrevEnabled = False
      Else
         pFirstEnabled = True
         pPrevEnabled = True
      End If
   End Sub

   ''' <summary>
   ''' Each button handler sets pCurrentPage first, which updates the box and the buttons, then
   ''' moves the preview to the matching zero-based page.
   ''' </summary>
   Private Sub cmdFirst_Click(sender As Object, e As System.EventArgs) Handles cmdFirst.Click
      pCurrentPage = 1
      _PrintPreviewCtl.StartPage = pCurrentPage - 1
   End Sub

   Private Sub cmdPrev_Click(sender As Object, e As System.EventArgs) Handles cmdPrev.Click
      ' Stays within range only because Previous is disabled on page 1; e.g. from page 3 this
      ' gives page 2 and StartPage 1.
      pCurrentPage = pCurrentPage - 1
      _PrintPreviewCtl.StartPage = pCurrentPage - 1
   End Sub

   Private Sub cmdNext_Click(sender As Object, e As System.EventArgs) Handles cmdNext.Click
      ' Relies on Next being disabled on the last page to stay within the page count.
      pCurrentPage = pCurrentPage + 1
      _PrintPreviewCtl.StartPage = pCurrentPage - 1
   End Sub

   Private Sub cmdLast_Click(sender As Object, e As System.EventArgs) Handles cmdLast.Click
      pCurrentPage = _PageCount
      _PrintPreviewCtl.StartPage = pCurrentPage - 1
   End Sub

   Private Sub ctlPrintPreviewNav_Load(sender As Object, e As System.EventArgs) Handles Me.Load
      ' Setup initial combo values
      cboLayout.Text = 1
      cboZoom.Text = "Auto"
   End Sub

   Private Sub cboLayout_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboLayout.SelectedIndexChanged
      Dim iOrientation As Integer = 0

      Select Case True
         ' Orientation is judged from the preview control's own shape; a square control matches
         ' neither case and keeps 0, the portrait layout.
         Case _PrintPreviewCtl.Height > _PrintPreviewCtl.Width 'portrait
            iOrientation = 0

         Case _PrintPreviewCtl.Width > _PrintPreviewCtl.Height 'landscape
            iOrientation = 1

      End Select

      ' Portrait places more rows than columns, e.g. "6" gives 3 rows by 2 columns and landscape
      ' gives 2 by 3; any other text leaves the grid as it was.
      Select Case cboLayout.Text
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
            _PrintPreviewCtl.Rows = IIf(iOrientation = 0, 3, 2)
            _PrintPreviewCtl.Columns = IIf(iOrientation = 0, 2, 3)

         Case "8"
            _PrintPreviewCtl.Rows = IIf(iOrientation = 0, 4, 2)
            _PrintPreviewCtl.Columns = IIf(iOrientation = 0, 2, 4)

         Case "10"
            _PrintPreviewCtl.Rows = IIf(iOrientation = 0, 5, 2)
            _PrintPreviewCtl.Columns = IIf(iOrientation = 0, 2, 5)

      End Select

      _PrintPreviewCtl.Refresh()
   End Sub

   Private Sub cboZoom_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
      Dim dblZoom As Double = 0
      Dim sZoom As String = cboZoom.Text.ToLower

      ' "Auto" in any letter case turns on auto zoom; otherwise a percentage like "150%" becomes
      ' 1.5, and text that is not numeric once the percent sign is removed makes CDbl throw.
      Select Case sZoom
         Case "auto"
            _PrintPreviewCtl.AutoZoom = True
         Case Else
            sZoom = sZoom.Replace("%", "")
            dblZoom = CDbl(sZoom) / 100
            ' Auto zoom is switched off before the fixed factor is set, so the chosen factor is
            ' the one used.
            _PrintPreviewCtl.AutoZoom = False
            _PrintPreviewCtl.Zoom = dblZoom
      End Select

      _PrintPreviewCtl.Refresh()
   End Sub

   Private Sub cmdRefresh_Click(sender As Object, e As System.EventArgs) Handles cmdRefresh.Click
      RaiseEvent RefreshPreview()
   End Sub

End Class
End Namespace
