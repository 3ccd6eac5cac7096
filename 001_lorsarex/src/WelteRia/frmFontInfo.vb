' A dialog that shows a cFontFamily in a property grid. The grid is filled only when pFontFamily
' is assigned, and OK closes the dialog with an OK result.
Namespace WelteRia
Public Class frmFontInfo
    Public Sub New()
        InitializeComponent()
    End Sub

    Private _FontFamily As cFontFamily
    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal Value As cFontFamily)
            _FontFamily = Value
            ' Set before SelectedObject so the grid can show any commands the selected object
            ' offers.
            PropertyGrid1.CommandsVisibleIfAvailable = True
            PropertyGrid1.SelectedObject = _FontFamily
        End Set
    End Property
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult before Close lets a caller of ShowDialog read OK once the form
        ' closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub frmFontInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
