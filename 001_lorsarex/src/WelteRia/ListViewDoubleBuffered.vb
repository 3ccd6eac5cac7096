Namespace WelteRia
''' <summary>
''' List view with double buffering against flicker, sorted by its own column sorter that header
''' clicks switch.
''' </summary>
Public Class ListViewDoubleBuffered

    Dim _ColumnSorter As New cFontListViewColumnSorter
    Public ReadOnly Property ColumnSorter() As cFontListViewColumnSorter
        Get
            Return _ColumnSorter
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        DoubleBuffered = True
        ' Starts sorted by font name, ascending.
        ListViewItemSorter = _ColumnSorter
        _ColumnSorter.SortColumn = ListViewSubItems.FontName
        _ColumnSorter.Order = SortOrder.Ascending
        ' With OwnerDraw False the Draw handlers below are not raised; if it is set to True they
        ' still ask for default drawing.
        OwnerDraw = False

    End Sub

    Private Sub Me_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick

        Dim sort_indicator As String = ""

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = _ColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If _ColumnSorter.Order = SortOrder.Ascending Then
                _ColumnSorter.Order = SortOrder.Descending
            Else
                _ColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            _ColumnSorter.SortColumn = DirectCast(e.Column, ListViewSubItems)
            _ColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        Select Case _ColumnSorter.Order
            Case SortOrder.Ascending
                sort_indicator = "▲"
            Case SortOrder.Descending
                sort_indicator = "▼"
        End Select
        ' Sort reorders the items with the comparer's new column and direction.
        Sort()
    End Sub

    Private Sub ListViewDoubleBuffered_DrawColumnHeader(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles Me.DrawColumnHeader
        Dim g As Graphics = e.Graphics
        Dim a As HorizontalAlignment
        e.DrawDefault = True
    End Sub


    Private Sub ListViewDoubleBuffered_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
    End Sub

    ''' <summary>
    ''' Strips the arrow glyphs and the space beside them, so "Name ▲" becomes "Name".
    ''' </summary>
    Private Sub ResetHeaders()
        For Each ch As ColumnHeader In Me.Columns
            Dim s As String = ch.Text
            s = s.Replace("▲", "")
            s = s.Replace("▼", "")
            s = s.Trim
            ch.Text = s
        Next
    End Sub

    Private Sub ListViewDoubleBuffered_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles Me.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub ListViewDoubleBuffered_DrawSubItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles Me.DrawSubItem
        e.DrawDefault = True
    End Sub

End Class
End Namespace
