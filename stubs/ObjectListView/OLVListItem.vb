' Stand-in for the third-party ObjectListView library (namespace BrightIdeasSoftware), which no
' package registry serves. Written from the program's callers: the row and cell of the list, the
' event arguments its handlers take, and the cell decoration that ctlFontListview derives from.

Namespace BrightIdeasSoftware

    ''' <summary>One row of an ObjectListView, showing RowObject.</summary>
    Public Class OLVListItem
        Inherits ListViewItem

        Public Sub New(ByVal rowObject As Object)
            Me.RowObject = rowObject
        End Sub

        Public Property RowObject As Object
    End Class

    ''' <summary>One cell of a row. Decoration is drawn over the cell after its text.</summary>
    Public Class OLVListSubItem
        Inherits ListViewItem.ListViewSubItem

        Public Property Decoration As CellBorderDecoration
        Public Property ImageSelector As Object
    End Class

    Public Class FormatRowEventArgs
        Inherits EventArgs

        Public Property ListView As ObjectListView
        Public Property Item As OLVListItem
        Public Property RowIndex As Integer
        Public Property UseCellFormatEvents As Boolean
        Public ReadOnly Property Model As Object
            Get
                Return Item.RowObject
            End Get
        End Property
    End Class

    Public Class FormatCellEventArgs
        Inherits FormatRowEventArgs

        Public Property ColumnIndex As Integer
        Public Property Column As OLVColumn
        Public Property SubItem As OLVListSubItem
    End Class

    Public Class ToolTipShowingEventArgs
        Inherits EventArgs

        Public Property ListView As ObjectListView
        Public Property Item As OLVListItem
        Public Property Column As OLVColumn
        Public Property ColumnIndex As Integer
        Public Property Model As Object
        Public Property Title As String
        Public Property Text As String
    End Class

    ''' <summary>
    ''' Draws a border around a cell. The list sets ListItem, SubItem and CellBounds before it
    ''' calls Draw.
    ''' </summary>
    Public Class CellBorderDecoration
        Public Property BorderPen As Pen = Pens.DarkGray
        Public Property ListItem As OLVListItem
        Public Property SubItem As OLVListSubItem
        Public Property CellBounds As Rectangle

        Protected Overridable Function CalculateBounds() As Rectangle
            Return CellBounds
        End Function

        Public Overridable Sub Draw(ByVal olv As ObjectListView, ByVal g As Graphics, ByVal r As Rectangle)
            Dim rr As Rectangle = CalculateBounds()
            If Not rr.IsEmpty AndAlso BorderPen IsNot Nothing Then
                g.DrawRectangle(BorderPen, rr.X, rr.Y, rr.Width - 1, rr.Height - 1)
            End If
        End Sub
    End Class

End Namespace
