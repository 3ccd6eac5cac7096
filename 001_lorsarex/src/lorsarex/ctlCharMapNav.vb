' Provides a navigation panel for a character map, with a font-size trackbar, foreground and
' background colour pickers, a character-set combo and a description label. Changes to size or
' colour raise ScrollChanged, and a new combo selection raises CharacterSetChanged, so the host
' can redraw. The combo is filled only in Load. A character-set index assigned earlier is stored
' and then applied once the items exist. Selecting an item, whether by the user,
' pCharacterSetIndex or mSetCharacterSetAndSubrange, is reported through the same
' SelectedIndexChanged handler.
Namespace lorsarex
Public Class ctlCharMapNav

    Public Event ScrollChanged(ByVal pPointSize As Integer, ByVal pANSI As Integer, ByVal pForeColor As Color, ByVal pBackColor As Color)
    Public Event CharacterSetChanged(ByVal pCharacterSet As Integer, ByVal pSubrange As Integer, ByVal pCharacterSetIndex As Integer)

    Private _PointSize As Integer
    Private _CharVal As Integer
    Private _ForeColor As Color = SystemColors.WindowText
    Private _BackColor As Color = SystemColors.Window
    Private _CharacterSetIndex As Integer = 0

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        lblDescription.Text = ""
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None

    End Sub

    Private Sub ctlCharMapNav_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.DoubleBuffered = True
        Try
            ' Any exception from styling is swallowed so that the combo is still filled and the
            ' stored index is still applied.
            oGlobal.VisualStyles.ApplyTabBackColor(Me)
        Catch ex As Exception

        End Try

        'fill the character set combo
        mCharacterMap.LoadCharacterSetsToListbox(Me.cboCharacterSet)

        'apply any index recorded before the combo was filled
        Me.pCharacterSetIndex = _CharacterSetIndex

    End Sub

    ''' <summary>
    ''' Typed as Object but compared and assigned as a combo index. An out-of-range value makes the
    ''' combo throw once items exist.
    ''' </summary>
    Public Property pCharacterSetIndex As Object
        Get
            Return _CharacterSetIndex
        End Get
        Set(ByVal value As Object)
            _CharacterSetIndex = value

            'if it hasn't been loaded, just record the new value
            If cboCharacterSet.Items.Count = 0 Then
                Exit Property
            End If

            ' Assigning only on a real change avoids raising CharacterSetChanged again for the
            ' item that is already selected.
            If cboCharacterSet.SelectedIndex <> value Then
                cboCharacterSet.SelectedIndex = value
            End If
        End Set
    End Property

    Public Property pPointSize As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)

            ' A zero size is ignored, so the previous size and the trackbar position stay as they
            ' are. Any other value must lie within the trackbar's Minimum to Maximum range, or the
            ' trackbar throws.
            If value = 0 Then
                Exit Property
            End If


            _PointSize = value
            Me.tbFontSize.Value = value
            Me.lblFontSizeValue.Text = value & " points"
        End Set
    End Property

    Public Property pCharVal As Integer
        Get
            Return _CharVal
        End Get
        Set(ByVal value As Integer)

            _CharVal = value

        End Set
    End Property

    Public Property pForeColor As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal value As Color)
            _ForeColor = value
        End Set
    End Property

    Public Property pBackColor As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
        End Set
    End Property

    Public Property pCharacterDescription As String
        Get
            Return Me.lblDescription.Text
        End Get
        Set(ByVal value As String)
            Me.lblDescription.Text = value
        End Set
    End Property

    Private Sub tbPointSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFontSize.Scroll

        Me.lblFontSizeValue.Text = tbFontSize.Value & " points"
        ' The ANSI argument is always sent as 0. The colours come from the pickers'
        ' pSelectedColor, not from the _ForeColor and _BackColor fields.
        RaiseEvent ScrollChanged(tbFontSize.Value, 0, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)

    End Sub


    Private Sub cmdBackColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdBackColor.ColorChanged
        _BackColor = pColor
        RaiseEvent ScrollChanged(tbFontSize.Value, 0, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub cmdForeColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdForeColor.ColorChanged
        _ForeColor = pColor
        RaiseEvent ScrollChanged(tbFontSize.Value, 0, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub chkDropShadow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ScrollChanged(tbFontSize.Value, 0, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub cboCharacterSet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCharacterSet.SelectedIndexChanged

        Dim tItem As cCharacterSetListItem = Nothing
        Dim tIndex As Integer = cboCharacterSet.SelectedIndex

        ' SelectedItem is Nothing when the selection is cleared (index -1), so no event is raised
        ' in that case.
        If cboCharacterSet.SelectedItem Is Nothing Then
            Exit Sub
        End If

        tItem = cboCharacterSet.SelectedItem

        RaiseEvent CharacterSetChanged(tItem.pCharacterSet, tItem.pSubrange, tIndex)

    End Sub

    Private Sub cboCharacterSet_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCharacterSet.SelectionChangeCommitted

    End Sub

    ''' <summary>
    ''' Searches the combo in order for the first item whose set and subrange both match. Selecting
    ''' it raises CharacterSetChanged through the SelectedIndexChanged handler only if the index
    ''' actually changes. If nothing matches, the current selection is left unchanged.
    ''' </summary>
    Public Sub mSetCharacterSetAndSubrange(ByVal tCharacterSet As eCharacterSet, ByVal tSubrange As Integer)

        Dim tItem As cCharacterSetListItem = Nothing
        Dim X As Integer
        Dim tFoundIndex As Integer = -1

        For X = 0 To cboCharacterSet.Items.Count - 1
            tItem = cboCharacterSet.Items(X)
            If tItem.pCharacterSet = tCharacterSet And tItem.pSubrange = tSubrange Then
                tFoundIndex = X
                Exit For
            End If
        Next

        If tFoundIndex > -1 Then
            cboCharacterSet.SelectedIndex = tFoundIndex
        End If

    End Sub
End Class
End Namespace
