' Orders ListView rows by a chosen column. Text columns are compared case-insensitively, and the
' two file-size columns are compared as whole numbers after a "K" suffix is removed. The caller
' sets SortColumn and Order before sorting. Compare casts both arguments to ListViewItem, reads
' the subitem whose index is the column value, and then applies the sort direction.
Imports System.Collections
Imports System.Windows.Forms

Namespace lorsarex
Public Class cFontListViewColumnSorter
    Implements IComparer
    Private ColumnToSort As eListViewSubItems = eListViewSubItems.FontFile
    ''' <summary>
    ''' While the order stays None, Compare returns 0 for every pair, so no reordering happens until
    ''' Order is set to Ascending or Descending.
    ''' </summary>
    Private OrderOfSort As SortOrder = SortOrder.None
    Private ObjectCompare As CaseInsensitiveComparer = New CaseInsensitiveComparer()

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
      Implements IComparer.Compare

        Dim compareResult As Integer

        Dim item1Text As String = ""
        Dim item2Text As String = ""
        Dim item1Size As Integer = 0
        Dim item2Size As Integer = 0

        Dim listItemX As ListViewItem = CType(x, ListViewItem)
        Dim listItemY As ListViewItem = CType(y, ListViewItem)

        Select Case ColumnToSort

            Case eListViewSubItems.FontName, eListViewSubItems.FontFamily, eListViewSubItems.FontFile, _
              eListViewSubItems.MetricFile, eListViewSubItems.Vendor, eListViewSubItems.InstallStatus
                ' CompareResult is returned as integer
                compareResult = ObjectCompare.Compare(listItemX.SubItems(ColumnToSort).Text, listItemY.SubItems(ColumnToSort).Text)
            Case eListViewSubItems.FontFileSize, eListViewSubItems.MetricFileSize
                ' Example: "12k" becomes "12" and then 12. An empty cell leaves the size at 0, so
                ' blank sizes sort before any listed size when ascending.
                item1Text = listItemX.SubItems(ColumnToSort).Text.ToUpper.Replace("K", "")
                If item1Text.Length > 0 Then
                    item1Size = CInt(item1Text)
                End If

                item2Text = listItemY.SubItems(ColumnToSort).Text.ToUpper.Replace("K", "")
                If item2Text.Length > 0 Then
                    item2Size = CInt(item2Text)
                End If
                compareResult = ObjectCompare.Compare(item1Size, item2Size)

        End Select

        ' Depending on Context, return ascending or Descending order
        If (OrderOfSort = SortOrder.Ascending) Then
            Return compareResult
        ElseIf (OrderOfSort = SortOrder.Descending) Then
            ' Descending negates the ascending result, so 1 becomes -1 and 0 stays 0.
            Return (-compareResult)
        Else
            Return 0
        End If

    End Function

    Public Property SortColumn() As eListViewSubItems
        Get
            Return ColumnToSort
        End Get
        Set(ByVal Value As eListViewSubItems)
            ColumnToSort = Value
        End Set
    End Property

    Public Property Order() As SortOrder
        Get
            Return OrderOfSort
        End Get
        Set(ByVal Value As SortOrder)
            OrderOfSort = Value
        End Set
    End Property

End Class
End Namespace
