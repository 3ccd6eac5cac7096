Namespace lorsarex
''' <summary>
''' List box whose items can be reordered by dragging them with the left mouse button.
''' </summary>
Public Class ctlListboxdrag
    Inherits System.Windows.Forms.ListBox

    ''' <summary>
    ''' -1 means no drag is in progress. It is set when the left button is pressed over an item and
    ''' cleared on any mouse up.
    ''' </summary>
    Private Swap_Drag_Index As Integer = -1

    Private Sub ctlListboxdrag_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' ############################
        ' start of mouse swap drag-drop
        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' mouse down, get item index
            Dim new_index As Integer = Me.IndexFromPoint(e.X, e.Y)

            ' are we within range
            If new_index <> ListBox.NoMatches Then
                ' yes, so remember index
                Swap_Drag_Index = new_index
            End If
        End If
        ' end of mouse swap drag-drop
        ' ###########################

    End Sub

    Private Sub ctlListboxdrag_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ' ############################
        ' start of mouse swap drag-drop
        If Swap_Drag_Index = -1 Then
            ' no mouse down so exit
            Return
        End If
        If Swap_Drag_Index <> -1 Then

            ' is it a new item 
            Dim new_index As Integer = Me.IndexFromPoint(e.X, e.Y)
            ' The item moves one step each time the pointer reaches another item. Example:
            ' dragging B from index 1 to 3 in A,B,C,D removes it to give A,C,D, then inserts it to
            ' give A,C,D,B.
            If (new_index <> ListBox.NoMatches And new_index <> Swap_Drag_Index) Then
                Dim moveNum As Object = Me.Items.Item(Swap_Drag_Index)
                Me.Items.RemoveAt(Swap_Drag_Index)  ' remove it
                Me.Items.Insert(new_index, moveNum) ' insert same item at this postion
                Swap_Drag_Index = new_index         ' resave new index
                ' Keeps the highlight on the dragged item at its new position.
                Me.SelectedIndex = Swap_Drag_Index  ' reselect it at new position
            End If

        End If
        ' end of mouse swap drag-drop
        ' ###########################

    End Sub

    Private Sub ctlListboxdrag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        ' ############################
        ' start of mouse swap drag-drop

        Swap_Drag_Index = -1    ' clear drag/drop index

        ' end of mouse swap drag-drop
        ' ###########################
    End Sub
End Class
End Namespace
