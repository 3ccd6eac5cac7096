Option Strict Off
Option Explicit On

Imports System.Collections

Namespace lorsarex
''' <summary>
''' Sorts the Font Registry Editor's list on one column's text, without regard to case. Set
''' SortColumn and Order before sorting.
''' </summary>
Public Class cRegistryEditorSort
    Implements IComparer

    Private ColumnToSort As frmRegistry.eCol = frmRegistry.eCol.Name
    Private OrderOfSort As SortOrder = SortOrder.None
    Private ObjectCompare As New CaseInsensitiveComparer()

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim listItemX As ListViewItem = CType(x, ListViewItem)
        Dim listItemY As ListViewItem = CType(y, ListViewItem)
        Dim compareResult As Integer

        ' Every row holds all four columns, so the sub-item is always there.
        compareResult = ObjectCompare.Compare(listItemX.SubItems(ColumnToSort).Text, listItemY.SubItems(ColumnToSort).Text)

        If OrderOfSort = SortOrder.Ascending Then
            Return compareResult
        ElseIf OrderOfSort = SortOrder.Descending Then
            Return -compareResult
        Else
            Return 0
        End If
    End Function

    Public Property SortColumn() As frmRegistry.eCol
        Get
            Return ColumnToSort
        End Get
        Set(ByVal Value As frmRegistry.eCol)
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
