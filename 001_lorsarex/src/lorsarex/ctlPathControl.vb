Namespace lorsarex
Public Class ctlPathControl

#Region " Events "

    Public Event ePathChanged(ByVal pNewPath As String)

#End Region

    Private _Panel As TableLayoutPanel = Nothing

    Private _FullPath As String = ""
    Private _ShortPath As String = ""
    Private _RootPath As String = ""
    Private _AlreadyFocused As Boolean = False


#Region " Properties "

    Public Property pFullPath() As String
        Get
            Return _FullPath
        End Get
        Set(ByVal pValue As String)
            ' Stores the path without checking it and raises no event.
            _FullPath = pValue
            If Me.pHasRootPath Then
                _ShortPath = Me.LongPathToShortPath(_FullPath)
                txtPath.Text = _ShortPath
            Else
                txtPath.Text = _FullPath
            End If
        End Set
    End Property

    Public Property pRootPath() As String
        Get
            Return _RootPath
        End Get
        Set(ByVal pValue As String)
            _RootPath = pValue
            ' Setting a non-empty root revalidates the current text at once, which can beep or
            ' raise ePathChanged. Clearing the root does neither.
            If _RootPath.Length > 0 Then
                ProcessPath()
            End If
        End Set
    End Property

    Public ReadOnly Property pShortPath() As String
        Get
            Return _ShortPath
        End Get
    End Property

    Public ReadOnly Property pHasRootPath() As Boolean
        Get
            Return (_RootPath.Length > 0)
        End Get
    End Property

#End Region

    Private Sub ctlPathControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = Color.White
        Me.Margin = New Padding(0, 1, 0, 1)
        ' The box's own border is removed because Paint draws one around the whole control.
        txtPath.BorderStyle = BorderStyle.None
        _Panel = GetParentPanel()
        AdjustHeight()
        AdjustWidth()
    End Sub

    Private Sub ctlPathControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The border is drawn on the client edges, so the whole control must be repainted when its
        ' size changes.
        Me.Invalidate()
    End Sub

    Private Sub ctlPathControl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim rect As Rectangle = Me.ClientRectangle
        ControlPaint.DrawBorder3D(e.Graphics, rect, Border3DStyle.Flat)
    End Sub

    Private Sub txtPath_DoubleClick(sender As Object, e As System.EventArgs) Handles txtPath.DoubleClick
        txtPath.SelectAll()
    End Sub

    Private Sub txtPath_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPath.KeyPress
        If e.KeyChar = vbCr Then
            ProcessPath()
            ' Keeps the Enter key from reaching the single-line box.
            e.Handled = True
        End If
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As System.EventArgs) Handles cmdOK.Click
        ProcessPath()
    End Sub

    Private Sub ProcessPath()

        Dim pIsValidPath As Boolean = False

        ' try to validate what's entered in the textbox
        pIsValidPath = ValidatePath()

        ' if it's invalid, then alert the user and put the cursor
        ' back in the path textbox
        If Not pIsValidPath Then
            System.Media.SystemSounds.Exclamation.Play()
            txtPath.SelectAll()
            txtPath.Focus()
        Else
            txtPath.ForeColor = System.Drawing.SystemColors.WindowText
            If Me.pHasRootPath Then
                ' Without a root the text is left as typed, untrimmed.
                txtPath.Text = _ShortPath
            End If
            RaiseEvent ePathChanged(_FullPath)
        End If

    End Sub

    Private Function ValidatePath() As Boolean

        Dim pFullPathToValidate As String = txtPath.Text.Trim
        Dim pPathExists As Boolean = False
        Dim pInvalidCharsForPath() As Char = System.IO.Path.GetInvalidPathChars()

        ' first check for characters that are invalid in the textbox
        For Each pInvalidChar As String In pInvalidCharsForPath
            If pFullPathToValidate.IndexOf(pInvalidChar, StringComparison.Ordinal) > -1 Then
                Return False
            End If
        Next

        ' build the full path
        Select Case True

            ' 1st case: empty text and pRootPath is not empty, set path to root
            Case (pFullPathToValidate.Length = 0 And Me.pHasRootPath)
                pFullPathToValidate = _RootPath

                ' empty text and pRootPath is empty is invalid
            Case (pFullPathToValidate.Length = 0 And Not Me.pHasRootPath)
                Return False

                ' if we currently have no pRootPath set, and text is
                ' specified, then use the text as it is
            Case (pFullPathToValidate.Length > 0 And Not Me.pHasRootPath)
                pFullPathToValidate = pFullPathToValidate

                ' finally, if text exists and we have a pRootPath set,
                ' then we might need to append the pRootPath to the
                ' inputted path.  This occurs if the user copies
                ' only the root path from elsewhere on the system
            Case (pFullPathToValidate.Length > 0 And Me.pHasRootPath)

                ' as we need to do the appending
                pFullPathToValidate = Me.ShortPathToLongPath(pFullPathToValidate)
        End Select

        ' always use the folded out value if we have a root path
        Try
            pPathExists = System.IO.Directory.Exists(pFullPathToValidate)
            If Me.pHasRootPath Then
                ' The stored paths take the resolved value even when the folder does not exist.
                ' Only the return value reports existence, so a failed check still changes
                ' pFullPath and pShortPath.
                _FullPath = pFullPathToValidate
                _ShortPath = Me.LongPathToShortPath(_FullPath)
            Else
                _FullPath = pFullPathToValidate
                _ShortPath = pFullPathToValidate
            End If

        Catch ex As Exception
            pPathExists = False
        End Try

        Return pPathExists

    End Function

    Private Sub AdjustWidth()

        Const pGapAroundControls As Integer = 3
        Const pBorderWidth = 1

        txtPath.Left = pGapAroundControls
        ' Child positions use the width before it is fitted to the panel; their anchors then follow
        ' it. A 192-pixel control with a 36-pixel button puts the button at 155 and makes the box
        ' 149 wide.
        cmdOK.Left = (Me.Width) - (cmdOK.Width + pBorderWidth)
        txtPath.Width = (Me.Width) - (cmdOK.Width + (pGapAroundControls * 2) + pBorderWidth)
        txtPath.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        If Not _Panel Is Nothing Then
            Me.Width = _Panel.Width - 1
            Me.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        End If

    End Sub

    Private Sub AdjustHeight()

        Const pGapAroundControls As Integer = 2
        Const pBorderWidth = 1
        Dim pPreferredHeight As Integer = 0

        txtPath.Top = pGapAroundControls
        txtPath.Height = txtPath.PreferredHeight

        pPreferredHeight = txtPath.Height + (pGapAroundControls * 2)

        cmdOK.Top = 1
        ' One pixel above and below the button leaves room for the border drawn in Paint.
        Me.Height = cmdOK.Height + 2
        ' Centres the box on the button. A 22-pixel button and a 13-pixel box give 11 - 6.5 + 1 =
        ' 5.5, rounded to 6.
        txtPath.Top = (cmdOK.Height / 2) - (txtPath.Height / 2) + 1

        If Not _Panel Is Nothing Then
            ' Requires the parent panel to have at least two row styles.
            _Panel.RowStyles(1).SizeType = SizeType.AutoSize
        End If

    End Sub

#Region " Helpers "
    Private Function GetParentPanel() As TableLayoutPanel
        Dim pRetPanel As TableLayoutPanel = Nothing
        Try
            ' A parent of another type fails the implicit conversion and yields Nothing, as does a
            ' missing parent.
            pRetPanel = Me.Parent
        Catch ex As Exception
            pRetPanel = Nothing
        End Try
        Return pRetPanel
    End Function

    Private Function ShortPathToLongPath(ByVal pShortPath As String) As String

        Dim pRetVal As String = pShortPath

        ' if no root path is set, then just return the current path
        If _RootPath.Length = 0 Then
            Return pRetVal
        End If

        ' if short path does not contain the root path, then we
        ' prefix.  Otherwise, just return the existing short path
        If pShortPath.ToLower.IndexOf(_RootPath.ToLower) = -1 Then

            ' need this in case someone tries to type the root path
            If System.IO.Path.IsPathRooted(pShortPath) Then
                ' Path.Combine returns its second argument unchanged when that is rooted, so the
                ' leading separator is dropped first. With root C:\Data, "\Reports" becomes
                ' C:\Data\Reports.
                pShortPath = pShortPath.Substring(1)
            End If

            pRetVal = System.IO.Path.Combine(_RootPath, pShortPath)
        Else
            pRetVal = pShortPath
        End If

        Return pRetVal

    End Function

    Private Function LongPathToShortPath(ByVal pLongPath As String) As String

        Dim pRetVal As String = pLongPath

        ' default to the top if no _FullPath is provided...
        If pLongPath.Length = 0 Then
            pRetVal = "\"
            Return pRetVal
        End If

        ' Every occurrence of the root is removed, ignoring case. With root C:\Data,
        ' C:\Data\Reports gives \Reports, and C:\Data alone gives an empty string, shown as "\".
        pRetVal = Replace(pLongPath, _RootPath, "", 1, -1, CompareMethod.Text)

        If Not IsNothing(pRetVal) Then
            If pRetVal.Length = 0 Then
                pRetVal = "\"
            End If
        End If

        Return pRetVal

    End Function
#End Region

    Private Sub txtPath_Leave(sender As Object, e As EventArgs) Handles txtPath.Leave
        ' Flag is set to false when the control loses focus.
        ' Because if the control gets the focus again later, 
        ' we will know the mouse is not involved.
        _AlreadyFocused = False
    End Sub

    ''' <summary>
    ''' Mouse focus skips the select-all in GotFocus. The first click without a drag selection
    ''' selects all, and later clicks until Leave place the cursor normally.
    ''' </summary>
    Private Sub txtPath_MouseUp(sender As Object, e As MouseEventArgs) Handles txtPath.MouseUp
        ' Check that this Mouse event happened when control
        ' already had focus.
        If Not _AlreadyFocused Then
            ' Select all the text.
            If txtPath.SelectionLength = 0 Then
                ' Flag that the control already had focus.
                _AlreadyFocused = True
                txtPath.SelectAll()
            End If
        End If
    End Sub

    Private Sub txtPath_GotFocus(sender As Object, e As EventArgs) Handles txtPath.GotFocus
        ' Select the text only if the mouse is not currently 
        ' being used to focus the control.
        If Control.MouseButtons = Windows.Forms.MouseButtons.None Then
            ' Flag that the control already has focus.
            _AlreadyFocused = True
            txtPath.SelectAll()
        End If
    End Sub
End Class
End Namespace
