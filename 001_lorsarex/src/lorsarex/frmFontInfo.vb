' Shows a cFontFamily in a PropertyGrid for inspection. Assigning pFontFamily both stores the
' object and fills the grid, so set it before showing the form. OK closes with DialogResult.OK.
Namespace lorsarex
Public Class frmFontInfo
    Private _FontFamily As cFontFamily

    Sub New()
        Me.InitializeComponent()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmFontInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value
            ' Lets the grid show its commands pane when the selected object offers commands.
            Me.PropertyGrid1.CommandsVisibleIfAvailable = True
            Me.PropertyGrid1.SelectedObject = _FontFamily
        End Set
    End Property
End Class
End Namespace
