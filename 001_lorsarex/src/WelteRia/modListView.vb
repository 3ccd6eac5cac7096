' Picks the list row nearest to the first acted-on row that is not both selected and checked.
Namespace WelteRia
Module modListView

    ''' <summary>
    ''' The acted-on row is the first checked row, or the first selected row when none is checked.
    ''' The backward search runs first, so the nearest earlier row wins: with rows 2 and 3 checked
    ''' and row 1 unchecked, row 1 is returned. Only when no earlier row qualifies does the search
    ''' continue after the acted-on row. Returns Nothing when nothing is acted on or no row
    ''' qualifies, and the selection itself is never changed.
    ''' </summary>
    Public Function SelectClosestUnselectedItem(ByVal pLV As System.Windows.Forms.ListView) As System.Windows.Forms.ListViewItem

        Dim ChosenItem As System.Windows.Forms.ListViewItem = Nothing
        Dim li As System.Windows.Forms.ListViewItem
        Dim ItemsChecked As Integer = pLV.CheckedItems.Count
        Dim IsTooFar As Boolean = False

        'First, we find the first checked item
        Dim FirstItemChecked As System.Windows.Forms.ListViewItem = Nothing
        Dim FirstItemUnchecked As System.Windows.Forms.ListViewItem = Nothing
        For Each li In pLV.Items
            If (li.Checked Or (li.Selected And (ItemsChecked = 0))) Then
                FirstItemChecked = li
                Exit For
            End If
        Next
        If Not IsNothing(FirstItemChecked) Then
            'search backwards from here to find an Unchecked item
            For z As Integer = FirstItemChecked.Index - 1 To 0 Step -1
                FirstItemUnchecked = pLV.Items(z)
                If (Not FirstItemUnchecked.Selected) Or (Not FirstItemUnchecked.Checked) Then
                    ChosenItem = FirstItemUnchecked
                    Exit For
                End If
            Next
            If IsNothing(ChosenItem) Then
                'search forwards from here to find an Unchecked item
                For z As Integer = FirstItemChecked.Index + 1 To pLV.Items.Count - 1
                    FirstItemUnchecked = pLV.Items(z)
                    If (Not FirstItemUnchecked.Selected) Or (Not FirstItemUnchecked.Checked) Then
                        ChosenItem = FirstItemUnchecked
                        Exit For
                    End If
                Next
                

            End If
        End If

        Return ChosenItem

    End Function

End Module
End Namespace
