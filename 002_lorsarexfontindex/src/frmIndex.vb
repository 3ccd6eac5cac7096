''' <summary>
''' Shows the progress of a font indexer and lets the user start it, stop it and open its options.
''' Each constructor ties the form to a cFontIndexer, either a new one or an existing one that may
''' already be running. It then subscribes handlers to the indexer's status, percent, log, count and
''' start/stop events, and Load copies the indexer's current status, log and state into the
''' controls. Indexer events may be raised off the UI thread, so every control update goes through
''' SetLabel, SetButtonEnabled or SetTextBox, which re-enter on the UI thread with Invoke. Opening
''' the options dialog stops the indexer first, and the dialog's FormClosed handler restarts it when
''' needed; closing the form removes every handler it added.
''' </summary>
Public Class frmIndex
    Delegate Sub delSetProgressStyle(ByVal pPercent As ProgressBarStyle)
    Delegate Sub delSetLabelText(ByVal pText As String)
    Delegate Sub delSetProgressPercent(ByVal pPercent As Integer)

    Private WithEvents oIndexer As cFontIndexer = Nothing
    Dim oIndex As cFontIndex = Nothing
    Dim oIndexOptions As cFontIndexOptions = Nothing
    Private WithEvents oFrmIndexOptions As frmIndexOptions = Nothing

    ''' <summary>
    ''' Last detail message and last percent; each of the two detail events rebuilds the combined
    ''' text from both, so neither overwrites the other's part.
    ''' </summary>
    Dim sMinorStatus As String = ""
    Dim nPercent As Integer = 0

    Private Delegate Sub delSetLabel(ByVal pLabel As Label, ByVal pText As String)
    Private Delegate Sub delSetButtonEnabled(ByVal pButton As Button, ByVal pEnabled As Boolean)
    Private Delegate Sub delSetTextBox(ByVal pTextbox As TextBox, ByVal pText As String)

    ''' <summary>
    ''' Indexer state captured just before mShowOptions stops the indexer, read after the dialog
    ''' closes to decide whether to restart it.
    ''' </summary>
    Private _IndexerState As cFontIndexer.eIndexerState = cFontIndexer.eIndexerState.Idle

    ''' <summary>
    ''' Creates its own indexer and index, but shares the caller's options object; the form later
    ''' writes pFolderList from it and resets its pDriveChangesMade flag.
    ''' </summary>
    Public Sub New(ByRef pIndexOptions As cFontIndexOptions)
        InitializeComponent()

        'create a new indexing/searching object
        oIndexer = New cFontIndexer(False)
        oIndex = New cFontIndex(False)
        oIndexOptions = pIndexOptions

        ' Only this constructor initialises the index database; the other one builds an index
        ' without this call.
        oIndex.mInitDatabase()

        'set form font based on system font
        SetFormFont(Me)

        ' Handlers are attached here rather than with Handles, and cmdClose_Click and
        ' frmIndex_FormClosed detach the same nine, so any event added here must be removed in
        ' both places.
        AddHandler oIndexer.eMinorStatusChange, AddressOf oIndexer_eMinorStatusChange
        AddHandler oIndexer.eMajorStatusChange, AddressOf oIndexer_eMajorStatusChange
        AddHandler oIndexer.eDetailStatusChange, AddressOf oIndexer_eDetailStatusChange
        AddHandler oIndexer.eRecordCountChange, AddressOf oIndexer_eRecordCountChange
        AddHandler oIndexer.eLogChange, AddressOf oIndexer_eLogChange
        AddHandler oIndexer.eProgressPercentChange, AddressOf oIndexer_ePercentChange
        AddHandler oIndexer.eIndexerStopped, AddressOf oIndexer_eIndexerStopped
        AddHandler oIndexer.eIndexerStarted, AddressOf oIndexer_eIndexerStarted
        AddHandler oIndexer.eIndexRebuilt, AddressOf oIndexer_eIndexRebuilt
    End Sub

    ''' <summary>
    ''' The passed indexer may already be running, which is why Load reads its live state and status
    ''' instead of assuming Idle.
    ''' </summary>
    Public Sub New(ByVal pExistingIndexer As cFontIndexer, ByVal pIndexOptions As cFontIndexOptions)
        InitializeComponent()

        'use the existing indexing object
        oIndexer = pExistingIndexer
        oIndexOptions = pIndexOptions
        oIndex = New cFontIndex(False)

        'set form font based on system font
        SetFormFont(Me)

        'Reset event handlers
        AddHandler oIndexer.eMinorStatusChange, AddressOf oIndexer_eMinorStatusChange
        AddHandler oIndexer.eMajorStatusChange, AddressOf oIndexer_eMajorStatusChange
        AddHandler oIndexer.eDetailStatusChange, AddressOf oIndexer_eDetailStatusChange
        AddHandler oIndexer.eRecordCountChange, AddressOf oIndexer_eRecordCountChange
        AddHandler oIndexer.eLogChange, AddressOf oIndexer_eLogChange
        AddHandler oIndexer.eProgressPercentChange, AddressOf oIndexer_ePercentChange
        AddHandler oIndexer.eIndexerStopped, AddressOf oIndexer_eIndexerStopped
        AddHandler oIndexer.eIndexerStarted, AddressOf oIndexer_eIndexerStarted
        AddHandler oIndexer.eIndexRebuilt, AddressOf oIndexer_eIndexRebuilt
    End Sub

    Private Sub frmIndex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SetLabel(lblMajor, oIndexer.pMajorStatus)
        SetLabel(lblMinor, oIndexer.pMinorStatus)
        SetLabel(lblDetail, oIndexer.pDetailStatus)

        SetTextBox(txtLog, oIndexer.pLog)

        ' A state other than Idle or Running leaves both buttons as set in the designer.
        Select Case oIndexer.pIndexerState
            Case cFontIndexer.eIndexerState.Idle
                cmdStart.Enabled = True
                cmdStop.Enabled = False
            Case cFontIndexer.eIndexerState.Running
                cmdStart.Enabled = False
                cmdStop.Enabled = True
        End Select

        RefreshIndexCountLabel()
        RefreshDriveLabel()
    End Sub

    Private Sub RefreshIndexerState()

    End Sub

    Private Sub lnkSelectedFolders_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSelectedFolders.LinkClicked
        mShowOptions(frmIndexOptions.eTab.IndexOptions)
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim sMsg As String = ""
        Dim oButton As MsgBoxStyle
        Dim sTitle As String = ""

        sMsg = "Printer's Apprentice will scan the font files in the selected folders and refresh the Font Index as needed." & vbNewLine & vbNewLine
        sMsg += "This task runs in the background and could take a few minutes." & vbNewLine & vbNewLine
        sMsg = sMsg & "Do you wish to continue?"

        sTitle = "Printer's Apprentice"
        oButton = MsgBoxStyle.YesNo + MsgBoxStyle.Question

        Dim Response As MsgBoxResult = MsgBox(sMsg, oButton, sTitle)

        If Response = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The folder list is copied from the options at each start, so folders edited in the
        ' options dialog are used by the next run.
        oIndexer.pFolderList = oIndexOptions.pFolderList

        oIndexer.mStart()
    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        oIndexer.mStop()
    End Sub

    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptions.Click
        mShowOptions(frmIndexOptions.eTab.IndexStatus)
    End Sub

    Private Sub oFrmIndexOptions_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles oFrmIndexOptions.FormClosed
        Dim oFrmOptions As frmIndexOptions = sender

        ' Or is not short-circuit, so all three tests run and any one of them restarts the
        ' indexer. For example, if the indexer was Running when the dialog opened and nothing
        ' changed, mShowOptions had stopped it and this branch starts it again.
        If oFrmOptions.pIndexRebuilt Or oIndexOptions.pDriveChangesMade Or _IndexerState = cFontIndexer.eIndexerState.Running Then
            '' check if drive list has changed and if so, restart the indexer.
            oIndexer.pFolderList = oIndexOptions.pFolderList
            RefreshDriveLabel()

            oIndexer.mStart()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        '' Must remove event handlers
        RemoveHandler oIndexer.eMinorStatusChange, AddressOf oIndexer_eMinorStatusChange
        RemoveHandler oIndexer.eMajorStatusChange, AddressOf oIndexer_eMajorStatusChange
        RemoveHandler oIndexer.eDetailStatusChange, AddressOf oIndexer_eDetailStatusChange
        RemoveHandler oIndexer.eLogChange, AddressOf oIndexer_eLogChange
        RemoveHandler oIndexer.eRecordCountChange, AddressOf oIndexer_eRecordCountChange

        RemoveHandler oIndexer.eProgressPercentChange, AddressOf oIndexer_ePercentChange
        RemoveHandler oIndexer.eIndexerStopped, AddressOf oIndexer_eIndexerStopped
        RemoveHandler oIndexer.eIndexerStarted, AddressOf oIndexer_eIndexerStarted
        RemoveHandler oIndexer.eIndexRebuilt, AddressOf oIndexer_eIndexRebuilt
        oIndexer = Nothing

        Me.Close()
    End Sub

    ''' <summary>
    ''' Covers closing by any route other than cmdClose, such as the title bar, where the handlers
    ''' are still attached.
    ''' </summary>
    Private Sub frmIndex_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If oIndexer IsNot Nothing Then
            RemoveHandler oIndexer.eMinorStatusChange, AddressOf oIndexer_eMinorStatusChange
            RemoveHandler oIndexer.eMajorStatusChange, AddressOf oIndexer_eMajorStatusChange
            RemoveHandler oIndexer.eDetailStatusChange, AddressOf oIndexer_eDetailStatusChange
            RemoveHandler oIndexer.eLogChange, AddressOf oIndexer_eLogChange
            RemoveHandler oIndexer.eRecordCountChange, AddressOf oIndexer_eRecordCountChange
            RemoveHandler oIndexer.eProgressPercentChange, AddressOf oIndexer_ePercentChange
            RemoveHandler oIndexer.eIndexerStopped, AddressOf oIndexer_eIndexerStopped
            RemoveHandler oIndexer.eIndexerStarted, AddressOf oIndexer_eIndexerStarted
            RemoveHandler oIndexer.eIndexRebuilt, AddressOf oIndexer_eIndexRebuilt
            oIndexer = Nothing
        End If
    End Sub

    Private Sub RefreshIndexCountLabel()
        ' N0 adds group separators with no decimals, so 12345 records shows as "12,345" under an
        ' English culture.
        Dim sFormat As String = "The index has {0:N0} records."
        Dim sLabel As String

        sLabel = String.Format(sFormat, oIndexer.pRecordCount)

        SetLabel(lblCount, sLabel)

    End Sub

    Private Sub RefreshDriveLabel()


    End Sub

    Private Sub oIndexer_eIndexerStarted()
        SetButtonEnabled(cmdStart, False)
        SetButtonEnabled(cmdStop, True)
    End Sub

    Private Sub oIndexer_eIndexerStopped()
        SetButtonEnabled(cmdStart, True)
        SetButtonEnabled(cmdStop, False)

        ' The record count may have changed during the run, so it is refreshed once the indexer
        ' stops.
        RefreshIndexCountLabel()
    End Sub

    Private Sub oIndexer_eIndexRebuilt()
        RefreshIndexCountLabel()
    End Sub

    Private Sub oIndexer_eRecordCountChange(ByVal pRecordCount As Integer)
        RefreshIndexCountLabel()
    End Sub

    Private Sub oIndexer_eMajorStatusChange(ByVal pMessage As String)
        mSetMajorStatus(pMessage)
    End Sub

    Private Sub oIndexer_eMinorStatusChange(ByVal pMessage As String)
        mSetMinorStatus(pMessage)
    End Sub

    Private Sub oIndexer_eLogChange(ByVal pMessage As String)
        ' The event carries the whole log text, so the box is replaced rather than appended to.
        SetTextBox(txtLog, pMessage)
    End Sub

    Private Sub oIndexer_eDetailStatusChange(ByVal pMessage As String)
        Dim sFormat As String = "{0}% {1}"
        Dim s As String = ""

        ' The message is stored so that a later percent event can reuse it. With nPercent = 42 and
        ' "Reading fonts" the label shows "42% Reading fonts"; with nPercent = 0 it shows the
        ' message alone.
        sMinorStatus = pMessage

        If nPercent > 0 Then
            s = String.Format(sFormat, nPercent, sMinorStatus)
        Else
            s = pMessage
        End If

        mSetDetailStatus(s)

    End Sub


    Private Sub oIndexer_ePercentChange(ByVal pPercent As Integer)
        Dim sFormat As String = "{0}% {1}"
        Dim s As String = ""

        ' A percent of zero or less drops the prefix and shows only the last detail message.
        nPercent = pPercent

        If nPercent > 0 Then
            s = String.Format(sFormat, nPercent, sMinorStatus)
        Else
            s = sMinorStatus
        End If

        mSetDetailStatus(s)

    End Sub

    ''' <summary>
    ''' The state is captured before mStop, because after the stop the indexer no longer reports
    ''' Running.
    ''' </summary>
    Private Sub mShowOptions(ByVal pTabIndex As frmIndexOptions.eTab)

        _IndexerState = oIndexer.pIndexerState

        oIndexer.mStop()

        ' Reset so that only drive changes made during this dialog session trigger a restart.
        oIndexOptions.pDriveChangesMade = False
        oFrmIndexOptions = New frmIndexOptions(oIndexer, oIndex, oIndexOptions, pTabIndex)

        ' ShowDialog blocks until the dialog closes; its FormClosed event, handled through the
        ' WithEvents field, runs before the reference is cleared below.
        oFrmIndexOptions.ShowDialog()

        oFrmIndexOptions = Nothing
    End Sub

    Public Sub mSetMajorStatus(ByVal pText As String)
        SetLabel(lblMajor, pText)
    End Sub

    ''' <summary>
    ''' The label's width and font are passed with PathEllipsis to GetCompactString, so long paths
    ''' are shortened to fit the label.
    ''' </summary>
    Public Sub mSetMinorStatus(ByVal pText As String)
        Dim oFont As System.Drawing.Font = lblMinor.Font
        Dim nWidth As Integer = lblMinor.Width
        Dim sCompact As String = ""

        sCompact = GetCompactString(pText, nWidth, oFont, TextFormatFlags.PathEllipsis)

        SetLabel(lblMinor, sCompact)
    End Sub

    Public Sub mSetDetailStatus(ByVal pText As String)
        Dim oFont As System.Drawing.Font = lblDetail.Font
        Dim nWidth As Integer = lblDetail.Width
        Dim sCompact As String = ""

        sCompact = GetCompactString(pText, nWidth, oFont, TextFormatFlags.PathEllipsis)

        SetLabel(lblDetail, sCompact)
    End Sub

    ''' <summary>
    ''' Called off the UI thread, it re-invokes itself synchronously on the UI thread through the
    ''' delegate; exceptions from Invoke, such as when the form is already disposed, are dropped.
    ''' </summary>
    Private Sub SetLabel(ByVal pLabel As Label, ByVal pText As String)
        If (Me.InvokeRequired) Then
            Try
                Me.Invoke(New delSetLabel(AddressOf SetLabel), pLabel, pText)
            Catch ex As Exception
                'Swallow this exception without notification
            End Try
        Else
            pLabel.Text = pText
        End If

    End Sub

    ''' <summary>
    ''' Same marshalling pattern as SetLabel, for a button's Enabled state.
    ''' </summary>
    Private Sub SetButtonEnabled(ByVal pButton As Button, ByVal pEnabled As Boolean)
        If (Me.InvokeRequired) Then
            Try
                Me.Invoke(New delSetButtonEnabled(AddressOf SetButtonEnabled), pButton, pEnabled)
            Catch ex As Exception
                'Swallow this exception without notification
            End Try
        Else
            pButton.Enabled = pEnabled
        End If
    End Sub


    ''' <summary>
    ''' Same marshalling pattern as SetLabel, replacing the text box's entire text.
    ''' </summary>
    Private Sub SetTextBox(ByVal pTextbox As TextBox, ByVal pText As String)
        If (Me.InvokeRequired) Then
            Try
                Me.Invoke(New delSetTextBox(AddressOf SetTextBox), pTextbox, pText)
            Catch ex As Exception
                'Swallow this exception without notification
            End Try
        Else
            pTextbox.Text = pText
        End If
    End Sub

End Class
