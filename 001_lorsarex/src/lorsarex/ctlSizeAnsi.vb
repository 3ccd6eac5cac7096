' A user control for picking a point size and a character code with two track bars, fore and back
' colours with two colour buttons, and a character set from a combo box. When the user scrolls a
' track bar or changes a colour button, the matching backing field is updated and ScrollChanged is
' raised with all four current values, read from the controls themselves. Choosing a combo item
' raises CharacterSetChanged. Properties let a host preset the values, and of these only
' pPointSizeAndRaise raises ScrollChanged. Load fills the combo list first and then applies any
' character-set index stored earlier, so pCharacterSetIndex may be set before the control loads.
Namespace lorsarex
Public Class ctlSizeAnsi

    ''' <summary>
    ''' Reports the track bar values and the colour buttons' selected colours, which the colour
    ''' properties also set.
    ''' </summary>
    Public Event ScrollChanged(ByVal pPointSize As Integer, ByVal pANSI As Integer, ByVal pForeColor As Color, ByVal pBackColor As Color)
    ''' <summary>
    ''' Carries the selected item's character set and subrange together with its position in the
    ''' combo list, which is the same index pCharacterSetIndex accepts.
    ''' </summary>
    Public Event CharacterSetChanged(ByVal pCharacterSet As Integer, ByVal pSubrange As Integer, ByVal pCharacterSetIndex As Integer)

    Private _PointSize As Integer
    Private _CharVal As Integer
    Private _ForeColor As Color = SystemColors.WindowText
    Private _BackColor As Color = SystemColors.Window

    ''' <summary>
    ''' Holds the requested index apart from the combo box so a value set before Load survives until
    ''' the list exists; the default of 0 selects the first entry.
    ''' </summary>
    Private _CharacterSetIndex As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ctlSizeAnsi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.DoubleBuffered = True

        ' Any exception while applying the tab background is ignored, so Load still goes on to
        ' fill the list.
        Try
            oGlobal.VisualStyles.ApplyTabBackColor(Me)
        Catch ex As Exception

        End Try

        mCharacterMap.LoadCharacterSetsToListbox(Me.cboCharacterSet)
        ' An index stored before the list was filled is applied now.
        Me.pCharacterSetIndex = _CharacterSetIndex

        lblAnsiValue.Top = lblANSI.Top
        lblFontSizeValue.Top = lblFontSize.Top

    End Sub

    Public Property pCharacterSetIndex As Object
        Set(value As Object)
            _CharacterSetIndex = value
            If cboCharacterSet.Items.Count = 0 Then Exit Property
            ' SelectedIndex is assigned only when it differs, so setting the current index raises
            ' no SelectedIndexChanged and no CharacterSetChanged.
            If cboCharacterSet.SelectedIndex <> value Then cboCharacterSet.SelectedIndex = value
        End Set
        Get
            Return _CharacterSetIndex
        End Get
    End Property

    Public Property pPointSizeAndRaise() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal Value As Integer)
            ' Zero returns before the event is raised. A non-zero value outside the track bar
            ' range leaves the size unchanged, but the event still reports the current track bar
            ' value.
            If Value = 0 Then Exit Property
            If Value >= tbFontSize.Minimum And Value <= tbFontSize.Maximum Then
                _PointSize = Value
                tbFontSize.Value = Value
                lblFontSizeValue.Text = Value & " points"
            End If
            RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
        End Set
    End Property

    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal Value As Integer)
            ' Zero and out-of-range values are ignored without notice, and no event is raised.
            If Value = 0 Then Exit Property
            If Value >= tbFontSize.Minimum And Value <= tbFontSize.Maximum Then
                _PointSize = Value
                tbFontSize.Value = Value
                lblFontSizeValue.Text = Value & " points"
            End If
        End Set
    End Property

    Public Property pCharVal() As Integer
        Get
            Return _CharVal
        End Get
        Set(ByVal Value As Integer)
            ' An out-of-range value is replaced by the minimum instead of being ignored. For
            ' example, with a minimum of 32, setting 5 stores and shows 32. No event is raised.
            If Value >= tbANSI.Minimum And Value <= tbANSI.Maximum Then
                _CharVal = Value
            Else
                _CharVal = tbANSI.Minimum
            End If
            tbANSI.Value = _CharVal
            lblAnsiValue.Text = _CharVal
        End Set
    End Property

    ''' <summary>
    ''' Also sets cmdForeColor's selection; raises no ScrollChanged itself.
    ''' </summary>
    Public Property pForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Color)
            cmdForeColor.pSelectedColor = Value
            _ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Also sets cmdBackColor's selection; raises no ScrollChanged itself.
    ''' </summary>
    Public Property pBackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Color)
            cmdBackColor.pSelectedColor = Value
            _BackColor = Value
        End Set
    End Property

    Public ReadOnly Property pAnsiScrollMin() As Object
        Get
            Return tbANSI.Minimum
        End Get
    End Property

    Public ReadOnly Property pAnsiScrollMax() As Object
        Get
            Return tbANSI.Maximum
        End Get
    End Property

    Private Sub tbPointSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFontSize.Scroll
        ' The event reads its colours from the buttons rather than the fields, so it matches what
        ' the buttons currently show.
        _PointSize = tbFontSize.Value
        lblFontSizeValue.Text = tbFontSize.Value & " points"
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub tbANSI_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbANSI.Scroll
        ' Only the field changes here; lblAnsiValue is refreshed only through pCharVal.
        _CharVal = tbANSI.Value
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub cmdBackColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdBackColor.ColorChanged
        ' The field is updated first, then the event reports both buttons' current colours.
        _BackColor = pColor
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub cmdForeColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdForeColor.ColorChanged
        _ForeColor = pColor
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub chkDropShadow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor)
    End Sub

    Private Sub cboCharacterSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCharacterSet.SelectedIndexChanged

        Dim pItem As cCharacterSetListItem = Nothing
        Dim itmIndex As Integer = Me.cboCharacterSet.SelectedIndex

        ' SelectedItem is Nothing when the selection is cleared, so no event is raised for index
        ' -1.
        If Me.cboCharacterSet.SelectedItem Is Nothing Then Exit Sub
        pItem = cboCharacterSet.SelectedItem

        RaiseEvent CharacterSetChanged(pItem.pCharacterSet, pItem.pSubrange, itmIndex)

    End Sub

    Private Sub cboCharacterSet_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboCharacterSet.SelectionChangeCommitted
    End Sub

    Public Sub mSetCharacterSetAndSubrange(ByVal tCharacterSet As eCharacterSet, ByVal tSubrange As Integer)

        Dim pItem As cCharacterSetListItem = Nothing
        Dim tFoundIndex As Integer = -1
        ' Linear search for the first item matching both set and subrange. If nothing matches, the
        ' current selection stays.
        For c As Integer = 0 To cboCharacterSet.Items.Count - 1
            pItem = cboCharacterSet.Items(c)
            If pItem.pCharacterSet = tCharacterSet And pItem.pSubrange = tSubrange Then
                tFoundIndex = c
                Exit For
            End If
        Next

        If tFoundIndex > -1 Then
            ' Changing the index fires SelectedIndexChanged, which raises CharacterSetChanged;
            ' _CharacterSetIndex itself is not updated here.
            cboCharacterSet.SelectedIndex = tFoundIndex
        End If

    End Sub

End Class
End Namespace
