' Lets the user pick a sample text, a point size on a trackbar, a letter case with three radio
' buttons, and fore and back colors with two color buttons, then reports the whole selection to
' listeners. Each change handler updates its backing field and then raises ScrollChanged with all
' five current values, so a listener can redraw from the event alone. The p-prefixed properties
' let the host push values in. Their setters mostly just update the controls, and listeners hear
' of it only when a control's own change event fires, or explicitly through pPointSizeAndRaise.
Namespace lorsarex
Public Class ctlSizeText

    ''' <summary>
    ''' Raised after every change with a snapshot of all settings; the text argument is the
    ''' ampersand-escaped copy, not the raw box text.
    ''' </summary>
    Public Event ScrollChanged(ByVal pPointSize As Integer, ByVal pSampleText As String, ByVal pCase As eLetterCase, ByVal pForeColor As System.Drawing.Color, ByVal pBackColor As System.Drawing.Color)

    Private _PointSize As Integer
    ''' <summary>
    ''' Holds the text with each &amp; doubled; stays Nothing until the box text first changes or
    ''' pSampleText is set, so events raised earlier pass Nothing.
    ''' </summary>
    Private _SampleText As String
    Private _LetterCase As eLetterCase = eLetterCase.Mixed
    Private _ForeColor As Drawing.Color = System.Drawing.SystemColors.WindowText
    Private _BackColor As Drawing.Color = System.Drawing.SystemColors.Window

#Region " Properties "

    Private Sub ctlSizeText_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TypeOf ... Is gives False when oGlobal is Nothing, so the styling is skipped rather than
        ' failing.
        If TypeOf oGlobal Is cGlobal Then
            oGlobal.VisualStyles.ApplyTabBackColor(Me)
        End If
        MyClass.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

    Public Property pLetterCase() As eLetterCase
        Get
            Return _LetterCase
        End Get
        Set(ByVal value As eLetterCase)
            _LetterCase = value
            ' Checking a radio button runs its CheckedChanged handler, which stores the case again
            ' and raises ScrollChanged; a value matching none of the three cases is stored but
            ' leaves the buttons unchanged.
            Select Case _LetterCase
                Case eLetterCase.Mixed
                    rdoMixedCase.Checked = True
                Case eLetterCase.Upper
                    rdoUpperCase.Checked = True
                Case eLetterCase.Lower
                    rdoLowerCase.Checked = True
            End Select
        End Set
    End Property

    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal Value As Integer)
            ' Value = Nothing on an Integer compares with 0, so a zero size is ignored and the
            ' previous size kept.
            If Value = Nothing Then Return
            _PointSize = Value
            ' A size outside the trackbar's range is still stored and returned by the getter, but
            ' the trackbar and label keep showing the previous size.
            If Value >= tbFontSize.Minimum And Value <= tbFontSize.Maximum Then
                tbFontSize.Value = Value
                lblFontSizeValue.Text = Value & " points"
            End If
        End Set
    End Property


    ''' <summary>
    ''' Setting the trackbar's Value from code does not raise its Scroll event, so this variant
    ''' raises ScrollChanged itself, and only for a nonzero size within the trackbar's range.
    ''' </summary>
    Public Property pPointSizeAndRaise() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal Value As Integer)
            If Value = Nothing Then Return
            _PointSize = Value
            If Value >= tbFontSize.Minimum And Value <= tbFontSize.Maximum Then
                tbFontSize.Value = Value
                lblFontSizeValue.Text = Value & " points"
                RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
            End If
        End Set
    End Property

    Public Property pSampleText() As String
        Get
            Return txtSampleText.Text
        End Get
        Set(ByVal Value As String)
            ' Value must not be Nothing, since Replace is called on it first; "A&B" is stored as
            ' "A&&B".
            _SampleText = Value.Replace("&", "&&")
            ' This raises TextChanged, which replaces _SampleText with the escaped copy. The
            ' getter returns the raw box text, so it returns "A&B" after setting "A&B".
            txtSampleText.Text = Value
        End Set
    End Property

    Public ReadOnly Property pClipboardText() As String
        Get
            Dim sText As String = ""
            ' Returns the selection when there is one, otherwise the whole text, which may be
            ' empty.
            If txtSampleText.SelectedText.Length > 0 Then
                sText = txtSampleText.SelectedText
            Else
                sText = txtSampleText.Text
            End If
            Return sText
        End Get
    End Property

    Public Property pForeColor() As Drawing.Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Drawing.Color)
            ' Updates the button's shown color before the field; this setter raises no
            ' ScrollChanged itself.
            cmdForeColor.pSelectedColor = Value
            _ForeColor = Value
        End Set
    End Property

    Public Property pBackColor() As Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Drawing.Color)
            cmdBackColor.pSelectedColor = Value
            _BackColor = Value
        End Set
    End Property

#End Region

#Region " Events "

    Private Sub tbPointSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFontSize.Scroll
        ' Reached on mouse or keyboard moves; reads the trackbar back so field, label and event
        ' all carry the same size.
        _PointSize = tbFontSize.Value
        lblFontSizeValue.Text = tbFontSize.Value & " points"
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
        Console.Write("Point size scroll")
    End Sub

    Private Sub txtSampleText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleText.TextChanged
        Dim sText As String = txtSampleText.Text
        ' Also reached when pSampleText assigns the box, so text set by the host is escaped and
        ' announced the same way as typed text.
        _SampleText = sText.Replace("&", "&&")
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
    End Sub

    Private Sub txtSampleText_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleText.MouseEnter
        txtSampleText.Invalidate()
    End Sub

    Private Sub txtSampleText_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleText.MouseLeave
        txtSampleText.Invalidate()
    End Sub

    Private Sub ctlSizeText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim iMargin As Integer = 3
        Dim iFontSizeRight As Integer = Me.Width
        Dim iHalfWidth As Integer = txtSampleText.Left
    End Sub

    Private Sub rdoMixedCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMixedCase.CheckedChanged
        ' Each case handler stores its own case and raises the event with the full snapshot,
        ' including the current size, text and colors.
        _LetterCase = eLetterCase.Mixed
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
    End Sub

    Private Sub rdoUpperCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUpperCase.CheckedChanged
        _LetterCase = eLetterCase.Upper
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
    End Sub

    Private Sub rdoLowerCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoLowerCase.CheckedChanged
        _LetterCase = eLetterCase.Lower
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
    End Sub

    Private Sub cmdBackColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdBackColor.ColorChanged
        ' The field is updated before raising so listeners receive the new color in the snapshot;
        ' the fore color handler below follows the same order.
        _BackColor = pColor
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
    End Sub

    Private Sub cmdForeColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdForeColor.ColorChanged
        _ForeColor = pColor
        RaiseEvent ScrollChanged(_PointSize, _SampleText, _LetterCase, _ForeColor, _BackColor)
    End Sub

#End Region

End Class
End Namespace
