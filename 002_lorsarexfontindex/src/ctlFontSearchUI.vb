''' <summary>
''' Hosts a vertical list of font search criterion rows, a match "all" or "any" selector and a
''' search button, and turns them into a query against a font index. Rows are created and destroyed
''' as a stack, and each add or remove ends in mArrangeCriteria, which restacks the rows, moves the
''' options panel beneath them and sets which of the add and remove links are enabled. A search
''' starts from the button or from Enter in any row, and first validates every row. It then gathers
''' each row's criteria record, runs the index lookup and raises the results with the execution
''' time. A separately supplied indexer feeds status text into a link label through a helper that
''' marshals calls onto the UI thread.
''' </summary>
Public Class ctlFontSearchUI

#Region "delegate declarations"
    '-- Delegate function for thread-safe updates:
    Private Delegate Sub delSetLinkLabel(ByVal pLinkLabel As LinkLabel, ByVal pText As String)
    Private Delegate Sub delSetControlVisible(ByVal pControl As Control, ByVal pVisible As Boolean)
#End Region

#Region "enums"
    Private Enum eFields
        FontName
        FileName
        Vendor
    End Enum
#End Region

#Region "events"
    Public Event eSearchButtonClicked()
    ''' <summary>
    ''' Raised by DoSearch with the rows the index returned and the execution time the index reports
    ''' for that lookup.
    ''' </summary>
    Public Event eGotSearchResultsList(ByVal pFiles As List(Of cFontIndexRow), ByVal pExecutionTime As Decimal)
    Public Event eGotSearchResults(ByVal pFiles As ArrayList, ByVal pExecutionTime As Decimal)
    Public Event eHeightChanged(ByVal pOldHeight As Integer, ByVal pNewHeight As Integer)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Upper limit on the number of criterion rows; mArrangeCriteria disables the add link once the
    ''' row count equals it. Defaults to 4.
    ''' </summary>
    Public Property pMaxSearch As Integer
        Get
            Return _MaxSearch
        End Get
        Set(ByVal value As Integer)
            _MaxSearch = value
        End Set
    End Property

    Public ReadOnly Property pFiles As ArrayList
        Get
            Return _aFiles
        End Get
    End Property

    ''' <summary>
    ''' Setting the indexer subscribes to its status event and copies its current status into the
    ''' link label straight away, so the label is correct before the first event arrives.
    ''' </summary>
    WriteOnly Property pGlobalFontIndexer As cFontIndexer
        Set(ByVal value As cFontIndexer)
            Dim sMessage As String = ""

            _GlobalFontIndexer = value
            AddHandler _GlobalFontIndexer.eIndexerSearchUiStateChanged, AddressOf _GlobalFontIndexer_eIndexerStateChanged

            sMessage = _GlobalFontIndexer.pSearchUiStatus
            SetLinkLabel(lnkStatus, sMessage)

        End Set
    End Property

    WriteOnly Property pGlobalFontIndexOptions As cFontIndexOptions
        Set(ByVal value As cFontIndexOptions)
            _GlobalFontIndexOptions = value
        End Set
    End Property
#End Region

#Region "module variables"
    Private _aFiles As New ArrayList
    Private _Index As cFontIndex = Nothing
    Private WithEvents _GlobalFontIndexer As cFontIndexer = Nothing
    Private _GlobalFontIndexOptions As cFontIndexOptions = Nothing
#End Region

#Region "constants"
    ''' <summary>
    ''' Vertical gap between the last criterion row and the options panel; CRITERIA_Y_OFFSET is the
    ''' gap between one row and the next.
    ''' </summary>
    Private Const OPTIONS_Y_OFFSET = 6
    Private Const CRITERIA_Y_OFFSET = 2
#End Region

#Region "Initial load of form"
    Private _MaxSearch As Integer = 4

    Sub New()
        Dim eOperatingSystem As eOsPlatform = eOsPlatform.Windows10

        InitializeComponent()
        eOperatingSystem = GetOsConstant()
        ' Picks the add and remove icon set by platform; any platform not listed gets the same
        ' icons as Windows 10.
        Select Case eOperatingSystem
            Case eOsPlatform.XP, eOsPlatform.Vista, eOsPlatform.Windows7, eOsPlatform.Windows8
                lnkAdd.Image = My.Resources.add16_7
                lnkRemove.Image = My.Resources.delete16_7
            Case eOsPlatform.Windows10
                lnkAdd.Image = My.Resources.add16_10
                lnkRemove.Image = My.Resources.delete16_10
            Case Else
                lnkAdd.Image = My.Resources.add16_10
                lnkRemove.Image = My.Resources.delete16_10
        End Select
        ' A link area starting at 0 with length 500 makes the whole caption clickable.
        lnkAdd.LinkArea = New LinkArea(0, 500)
        lnkRemove.LinkArea = New LinkArea(0, 500)
        ' Stretches the options panel across the control and anchors it so it keeps following the
        ' width on resize.
        pnlControls.Width = Me.Width
        pnlControls.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    Private Sub lnkStatus_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStatus.LinkClicked
        Dim frmIndexBuildForm As frmIndex = Nothing

        ' Each click opens a new index form that shares the same indexer and options objects.
        frmIndexBuildForm = New frmIndex(_GlobalFontIndexer, _GlobalFontIndexOptions)

        'This is not a modal form. We don't want to block the main UI.
        frmIndexBuildForm.Show()

    End Sub

    ''' <summary>
    ''' Status may arrive from outside the UI thread, so it goes through SetLinkLabel instead of
    ''' setting the text directly.
    ''' </summary>
    Private Sub _GlobalFontIndexer_eIndexerStateChanged(ByVal pMessage As String)

        'This is the only event we will propagate to the UI.
        SetLinkLabel(lnkStatus, pMessage)
    End Sub

    Private Sub ctlFontSearchUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A first row must exist before arranging, because mArrangeCriteria places the options
        ' panel relative to the last row.
        mAddCriteria()

        ' Item order matters: DoSearch casts the selected index straight to cFontIndex.eAndOr, so
        ' "all" and "any" must line up with that enum's first and second values.
        cboMatch.Items.Add("all")
        cboMatch.Items.Add("any")
        cboMatch.SelectedIndex = 0

        cmdSearch.Left = Me.Width - cmdSearch.Width
        ' The status link follows its caption, whose width depends on the font the control inherits.
        lnkStatus.Left = lblIndexStatus.Right

        mResetCriteria()
        mArrangeCriteria()

    End Sub
#End Region

#Region "search button click"
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        If (IsValid()) Then
            DoSearch()
        End If
    End Sub
#End Region

#Region "Criteria events"
    Private Sub lnkAdd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAdd.LinkClicked
        mAddCriteria()
    End Sub

    Private Sub lnkRemove_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRemove.LinkClicked
        mRemoveCriteria()
    End Sub


#End Region

#Region "Timer to periodically get status"

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "search methods"

    Public Sub mResetCriteria()
    End Sub

    Private Sub mAddCriteria()

        Dim ctlNewCriteria As ctlFontSearchCriteria = New ctlFontSearchCriteria(False)

        ' Rows are kept on a stack so mRemoveCriteria takes away the most recently added row.
        _Stack.Push(ctlNewCriteria)

        ' Enter in any row runs the same validate-then-search path as the search button.
        AddHandler ctlNewCriteria.eEnterKeyPressed, AddressOf ctlCriteria_eEnterKeyPressed

        '-- The perplexing lines of code below are here because the code experiments have left the control's
        '-- positions scrolled up or down. I want new stuff added to appear right at the top-left of the control.

        Me.AutoScrollPosition = New Point(0, 0)

        '-- Got to add new controls before their properties can be set.
        Me.Controls.Add(ctlNewCriteria)
        ctlNewCriteria.pSelectedCriteria = ctlFontSearchCriteria.eCriteriaType.FontFullName
        ' This position is temporary; mArrangeCriteria moves every row into its slot in the
        ' vertical list.
        ctlNewCriteria.Top = 0
        ctlNewCriteria.Left = 0

        mArrangeCriteria()

    End Sub

    Private Sub mRemoveCriteria()
        Dim ctlLastCriteria As ctlFontSearchCriteria = Nothing

        ' Pop, unhook, remove from Controls, then dispose, so the discarded row neither raises
        ' events into this control nor takes part in the next arrangement.
        ctlLastCriteria = _Stack.Pop
        RemoveHandler ctlLastCriteria.eEnterKeyPressed, AddressOf ctlCriteria_eEnterKeyPressed
        Me.Controls.Remove(ctlLastCriteria)
        ctlLastCriteria.Dispose()
        mArrangeCriteria()

    End Sub

    Private Sub ctlCriteria_eEnterKeyPressed()
        If (IsValid()) Then
            DoSearch()
        End If

    End Sub

    Private Function IsValid() As Boolean

        Dim oControl As Control = Nothing
        Dim sErrorMessage As String = ""
        Dim bReturn As Boolean = True

        ' Every row is checked instead of stopping at the first failure, so all problems appear in
        ' one message box. Example: rows reporting "A" and "B" give "A", a newline, then "B".
        For Each oControl In Me.Controls
            If TypeOf (oControl) Is ctlFontSearchCriteria Then
                With DirectCast(oControl, ctlFontSearchCriteria)
                    If Not (.pIsValid) Then
                        bReturn = False
                        sErrorMessage &= IIf(sErrorMessage.Length > 0, vbNewLine, "") & .pErrorMessage
                    End If
                End With
            End If
        Next
        If Not (bReturn) Then
            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, "Font Search")
        End If

        Return bReturn

    End Function


    Public Sub mArrangeCriteria()
        Dim oControl As Control = Nothing
        Dim oLastCriteria As ctlFontSearchCriteria = Nothing
        Dim iNextLeft As Integer = 0
        Dim iCriteriaCount As Integer = 0
        Dim iNewHeight As Integer = 0
        Dim bAtLeastOne As Boolean = False
        Dim iNewTopOfOptions As Integer = 0
        Dim iIdealNewHeight As Integer = 0

        iNewTopOfOptions = 0
        ' Rows are laid out in Controls collection order, each starting CRITERIA_Y_OFFSET below
        ' the previous bottom. Example: rows 24 high get tops 0 and 26.
        For Each oControl In Me.Controls
            If TypeOf (oControl) Is ctlFontSearchCriteria Then

                iCriteriaCount += 1
                oLastCriteria = DirectCast(oControl, ctlFontSearchCriteria)
                oLastCriteria.Top = iNewTopOfOptions

                oLastCriteria.Left = iNextLeft
                ' Leaves room on the right for the search button plus 4 pixels.
                oControl.Width = Me.ClientRectangle.Width - (cmdSearch.Width + 4)
                oControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                oLastCriteria.mFixTextbox()

                iNewTopOfOptions = oControl.Bottom + CRITERIA_Y_OFFSET
            End If
        Next

        ' Requires at least one row, since oLastCriteria is the last row found in the loop.
        ' Continuing the example, a last bottom of 50 puts the panel at 56.
        pnlControls.Top = oLastCriteria.Bottom + OPTIONS_Y_OFFSET

        ' The first true case wins. If pMaxSearch is 1, a single criterion matches the first case,
        ' so Add is disabled and Remove is disabled as well.
        Select Case True
            Case (iCriteriaCount = _MaxSearch)
                lnkAdd.Enabled = False
                lnkRemove.Enabled = (iCriteriaCount > 1)
            Case (iCriteriaCount = 1)
                lnkAdd.Enabled = True
                lnkRemove.Enabled = False
            Case Else
                lnkAdd.Enabled = True
                lnkRemove.Enabled = True
        End Select

        ' Example: a last bottom of 50 gives 50 + 2 + 6 = 58, raised to MinimumSize.Height when
        ' that is larger and a row exists.
        iNewHeight = (iNewTopOfOptions) + OPTIONS_Y_OFFSET
        If Not (oLastCriteria Is Nothing) Then
            bAtLeastOne = True
            If iNewHeight < Me.MinimumSize.Height Then
                iNewHeight = Me.MinimumSize.Height
            End If
        End If

    End Sub

#End Region

#Region "Execute Search"
    Public Sub DoSearch()

        Dim aCriteria As ArrayList = New ArrayList
        Dim iFileCount As Integer = 0
        Dim aFiles As List(Of cFontIndexRow) = Nothing
        Dim sMessage As String = ""
        Dim sLastAnchor As String = ""
        Dim oCriteria As ctlFontSearchCriteria = Nothing
        Dim oControl As Object = Nothing
        Dim eAndOr As cFontIndex.eAndOr = cFontIndex.eAndOr.And
        Dim oForm As Form = Nothing

        eAndOr = CType(cboMatch.SelectedIndex, cFontIndex.eAndOr)

        oForm = Me.FindForm

        ' Listeners are notified before the index check, so they hear of the search even when it
        ' stops because the index is empty.
        RaiseEvent eSearchButtonClicked()

        ' The index object is created on the first search and kept in _Index for later ones.
        If _Index Is Nothing Then
            _Index = New cFontIndex(False)
        End If

        ' A record count of zero is treated as indexing still in progress: the user is told to
        ' wait and no results event is raised.
        If _Index.pRecordCount = 0 Then
            sMessage = "Printer's Apprentice is building an index of the fonts on your hard drive."
            sMessage &= vbNewLine & vbNewLine
            sMessage &= "Please wait until indexing is complete before searching for fonts."
            MsgBox(sMessage, MsgBoxStyle.Information, "Printer's Apprentice")
            Exit Sub
        End If

        ' Collects one criteria record per row, in Controls order, which mFind combines using the
        ' all or any choice.
        For Each oControl In Me.Controls
            If TypeOf oControl Is ctlFontSearchCriteria Then
                aCriteria.Add(DirectCast(oControl, ctlFontSearchCriteria).pCriteriaRecord)
            End If
        Next

        aFiles = _Index.mFind(aCriteria, eAndOr)

        RaiseEvent eGotSearchResultsList(aFiles, _Index.pExecutionTime)

        aFiles = Nothing
        aCriteria = Nothing

        ' Returns focus to the criterion rows so the query can be refined straight away.
        mSetFocusToSearch()
        Exit Sub

    End Sub
#End Region
    Sub mSetFocusToSearch()

        Dim oControl As Object = Nothing

        For Each oControl In Me.Controls
            If TypeOf oControl Is ctlFontSearchCriteria Then
                DirectCast(oControl, ctlFontSearchCriteria).mSetFocus(True)
            End If
        Next
    End Sub

    '-- Thread-safe control updates:
    Private Sub SetLinkLabel(ByVal pLabel As LinkLabel, ByVal pText As String)

        ' When called from another thread, the method re-enters itself on the UI thread through
        ' Invoke; any exception from Invoke is caught and that text update is dropped.
        If Me.InvokeRequired Then
            Try
                Me.Invoke(New delSetLinkLabel(AddressOf SetLinkLabel), pLabel, pText)
            Catch ex As Exception
            End Try
        Else
            pLabel.Text = pText
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling pattern as SetLinkLabel, applied to visibility changes.
    ''' </summary>
    Private Sub SetControlVisible(ByVal pControl As Control, ByVal pVisible As Boolean)
        If Me.InvokeRequired Then
            Try
                Me.Invoke(New delSetControlVisible(AddressOf SetControlVisible), pControl, pVisible)
            Catch ex As Exception
            End Try
        Else
            pControl.Visible = pVisible
        End If
    End Sub

    Private Sub pnlControls_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlControls.Paint

    End Sub

#Region "backing storage"
    ''' <summary>
    ''' Holds the rows for last-in, first-out removal, while the Controls collection holds them for
    ''' layout, validation and search.
    ''' </summary>
    Private _Stack As New Stack(Of ctlFontSearchCriteria)
#End Region

End Class
