' Lets the user pick a point size, a character value, fore and back colours and a drop-shadow
' flag, and reports each change to the host. The properties set their backing fields and push the
' value into the matching control and label. User actions in the controls update the fields and
' labels, then raise ScrollChanged with every current value. Nothing in the setters raises
' ScrollChanged directly. The drop-shadow flag has no field and is read only from its check box.
Namespace WelteRia
Public Class ctlSizeAnsi

    ''' <summary>
    ''' Each change reports the full state, read from the controls rather than the backing fields;
    ''' pForeColor and pBackColor set the colour buttons too.
    ''' </summary>
    Public Event ScrollChanged(ByVal pPointSize As Integer, ByVal pANSI As Integer, ByVal pForeColor As Color, ByVal pBackColor As Color, ByVal pDropShadow As Boolean)
    Private _PointSize As Integer
    Private _CharVal As Integer
    Private _ForeColor As Color = SystemColors.WindowText
    Private _BackColor As Color = SystemColors.Window

    ''' <summary>
    ''' Styling failures are swallowed so the control still loads, and redraw-on-resize and double
    ''' buffering are enabled either way.
    ''' </summary>
    Private Sub ctlSizeAnsi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            oGlobal.VisualStyles.ApplyTabBackColor(Me)
        Catch ex As Exception

    End Try
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            ' For an Integer, Nothing is 0, so setting a size of 0 is ignored and the previous
            ' size, track bar and label stay as they were.
            If value = Nothing Then Exit Property
            _PointSize = value
            tbFontSize.Value = value
            lblFontSizeValue.Text = value
        End Set
    End Property

    Public Property pCharVal() As Integer
        Get
            Return _CharVal
        End Get
        Set(ByVal value As Integer)
            ' Only the lower bound is clamped: with a minimum of 32, setting 5 stores and shows
            ' 32.
            If value < tbANSI.Minimum Then
                _CharVal = tbANSI.Minimum
            Else
                _CharVal = value
            End If
            tbANSI.Value = _CharVal
            lblAnsiValue.Text = _CharVal
        End Set
    End Property

    Public Property pForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal value As Color)
            cmdForeColor.pSelectedColor = value
            _ForeColor = value

        End Set
    End Property

    Public Property pBackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            cmdBackColor.pSelectedColor = value
            _BackColor = value

        End Set
    End Property

    ''' <summary>
    ''' The field and label are updated before the event, so pPointSize already matches the event's
    ''' size argument.
    ''' </summary>
    Private Sub tbPointSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFontSize.Scroll
        _PointSize = tbFontSize.Value
        lblFontSizeValue.Text = tbFontSize.Value
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor, chkDropShadow.Checked)
    End Sub

    Private Sub tbANSI_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbANSI.Scroll
        _CharVal = tbANSI.Value
        lblAnsiValue.Text = tbANSI.Value
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor, chkDropShadow.Checked)
    End Sub

    ''' <summary>
    ''' The colour handlers only sync the fields; the event still reads both colours from the
    ''' buttons.
    ''' </summary>
    Private Sub cmdBackColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdBackColor.ColorChanged
        _BackColor = pColor
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor, chkDropShadow.Checked)
    End Sub

    Private Sub cmdForeColor_ColorChanged(ByVal pColor As System.Drawing.Color) Handles cmdForeColor.ColorChanged
        _ForeColor = pColor
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor, chkDropShadow.Checked)
    End Sub

    ''' <summary>
    ''' Drop shadow has no backing field, so this only forwards the new check state along with the
    ''' other values.
    ''' </summary>
    Private Sub chkDropShadow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDropShadow.CheckedChanged
        RaiseEvent ScrollChanged(tbFontSize.Value, tbANSI.Value, cmdForeColor.pSelectedColor, cmdBackColor.pSelectedColor, chkDropShadow.Checked)
    End Sub
End Class
End Namespace
