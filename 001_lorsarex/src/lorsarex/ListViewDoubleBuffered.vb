' A ListView that turns on double buffering and full-row selection and sorts through its own
' column sorter, starting with the font-name column in ascending order. Clicking a header clears
' the glyph on every other column. It flips the order when the current sort column is clicked
' again, or switches to the clicked column in ascending order. It then draws that column's glyph
' and re-sorts.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class ListViewDoubleBuffered

    Private _ColumnSorter As New cFontListViewColumnSorter

    Public ReadOnly Property ColumnSorter() As cFontListViewColumnSorter
        Get
            Return _ColumnSorter
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        DoubleBuffered = True
        ListViewItemSorter = _ColumnSorter
        _ColumnSorter.SortColumn = eListViewSubItems.FontName
        _ColumnSorter.Order = SortOrder.Ascending
        FullRowSelect = True
    End Sub

    Private Sub Me_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick
        Dim lsColName = ""
        For Each loCol As ColumnHeader In Me.Columns
            If loCol.Index <> e.Column Then
                modListView.DrawcolumnGlyph(Me, loCol.Index, SortOrder.None)
            End If
        Next
        If e.Column = _ColumnSorter.SortColumn Then
            If _ColumnSorter.Order = SortOrder.Ascending Then
                _ColumnSorter.Order = SortOrder.Descending
            Else
                _ColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            _ColumnSorter.SortColumn = e.Column
            _ColumnSorter.Order = SortOrder.Ascending
        End If

        modListView.DrawcolumnGlyph(Me, e.Column, _ColumnSorter.Order)
        ' Sort runs only after the sorter and glyph are updated, so the items follow the new
        ' column and order.
        Sort()
    End Sub
End Class
End Namespace
