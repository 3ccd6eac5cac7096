' Lets the user pick a point size with a trackbar and edit a sample string in a text box, and
' reports both values together through ScrollChanged when the bar is dragged or the text changes.
' The text is held internally with every ampersand doubled. pSampleText removes the doubling on
' read, so callers see plain text while the event carries the doubled form.
Namespace WelteRia
Public Class ctlSizeText

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Event ScrollChanged(ByVal pPointSize As Integer, ByVal pSampleText As String)

    Private Sub ctlSizeText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' TypeOf is False when oGlobal is Nothing, so the styling call is skipped rather than
        ' failing.
        If TypeOf oGlobal Is cGlobal Then
            oGlobal.VisualStyles.ApplyTabBackColor(Me)
        End If
    End Sub

    Private _PointSize As Integer
    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            ' Zero is ignored and the previous size is kept. Assigning tbFontSize.Value in code
            ' does not raise the trackbar's Scroll event, so setting this property never raises
            ' ScrollChanged.
            If value = 0 Then
                Exit Property
            End If
            _PointSize = value
            tbFontSize.Value = value
            lblFontSizeValue.Text = value
        End Set
    End Property


    Private _SampleText As String
    Public Property pSampleText() As String
        Get
            If _SampleText Is Nothing Then
                Return Nothing
            End If
            ' Example: "A&B" is stored as "A&&B" and read back as "A&B".
            Return _SampleText.Replace("&&", "&")
        End Get
        Set(ByVal value As String)
            ' The box holds the plain text; the stored value always holds the escaped form,
            ' whether or not TextChanged is raised.
            Me.txtSampleText.Text = value
            _SampleText = Me.txtSampleText.Text.Replace("&", "&&")
        End Set
    End Property


    Public ReadOnly Property pClipboardText() As String
        Get
            Dim s As String = ""
            ' Returns the selection if there is one, otherwise the whole box, read straight from
            ' the box and so without doubled ampersands.
            If txtSampleText.SelectedText.Length > 0 Then
                s = txtSampleText.SelectedText
            Else
                s = txtSampleText.Text
            End If
            Return s
        End Get
    End Property
    Private Sub tbPointSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFontSize.Scroll
        _PointSize = tbFontSize.Value
        lblFontSizeValue.Text = tbFontSize.Value
        ' The text argument is the doubled form, and it is Nothing until the box's text has been
        ' set or changed.
        RaiseEvent ScrollChanged(_PointSize, _SampleText)
        Console.Write("Point size scroll")
    End Sub

    Private Sub txtSampleText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSampleText.TextChanged
        Dim s As String = Me.txtSampleText.Text

        _SampleText = s.Replace("&", "&&")
        ' Doubling keeps each ampersand literal for drawing routines that treat a single & as a
        ' mnemonic prefix.
        RaiseEvent ScrollChanged(_PointSize, _SampleText)
    End Sub

    Private Sub txtSampleText_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleText.MouseEnter

        Me.txtSampleText.Invalidate()
    End Sub

    Private Sub txtSampleText_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleText.MouseLeave

        Me.txtSampleText.Invalidate()
    End Sub
End Class
End Namespace
