' Lets the user reorder entries by left-dragging. MouseDown records the pressed row, MouseMove
' moves it under the pointer, and MouseUp ends the drag.
Imports System.Resources

Imports PSTaskDialog

Namespace WelteRia
Public Class ctlListboxdrag

#Region "ctlListboxdrag"

    ''' <summary>
    ''' Row being dragged, or -1 when no drag is active.
    ''' </summary>
    Private Swap_Drag_Index As Integer = -1

    Private Sub ctlListboxdrag_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = MouseButtons.Left Then
            Dim index As Integer = Me.IndexFromPoint(e.X, e.Y)
            If (index <> ListBox.NoMatches) Then
                Swap_Drag_Index = index
            End If
        End If
    End Sub

    Private Sub ctlListboxdrag_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If (Swap_Drag_Index = -1) Then
            Return
        End If
        If (Swap_Drag_Index <> -1) Then
            Dim dropIndex As Integer = Me.IndexFromPoint(e.X, e.Y)
            If (dropIndex <> ListBox.NoMatches And dropIndex <> Swap_Drag_Index) Then
                Dim item As Object = Me.Items(Swap_Drag_Index)
                Me.Items.RemoveAt(Swap_Drag_Index)
                ' Rows after the removed one shift up, yet inserting at dropIndex still lands the
                ' entry under the pointer: dragging row 0 over row 2 of A, B, C gives B, C, A.
                Me.Items.Insert(dropIndex, item)
                ' Tracking the new row lets the next move continue from where the entry now sits,
                ' and the selection follows it.
                Swap_Drag_Index = dropIndex
                Me.SelectedIndex = Swap_Drag_Index
            End If
        End If
    End Sub

    Private Sub ctlListboxdrag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Swap_Drag_Index = -1
    End Sub
#End Region

End Class
End Namespace
