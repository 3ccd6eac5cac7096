Option Strict On

Imports System
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace lorsarex
''' <summary>
''' Draws sort arrows in list view column headers through Win32 header messages, and finds the item
''' to move to before selected or checked items are removed.
''' </summary>
Module modListView
    '=====================================================================
    ' modified to add column sort glyph to listview column
    ' uses API, removed propGrid wrapper used on listview in sample project
    '
    ' all code below must have Option Strict = On
    ' and Option Infer = Off
    '=====================================================================
    Private Const LVM_FIRST As Integer = &H1000
    Private Const LVM_GETHEADER As Integer = LVM_FIRST + 31
    Private Const HDI_BITMAP As Integer = &H10
    Private Const HDI_IMAGE As Integer = &H20
    Private Const HDI_FORMAT As Integer = &H4
    Private Const HDI_TEXT As Integer = &H2
    Private Const HDF_BITMAP_ON_RIGHT As Integer = &H1000
    Private Const HDF_BITMAP As Integer = &H2000
    Private Const HDF_IMAGE As Integer = &H800
    Private Const HDF_STRING As Integer = &H4000
    Private Const HDF_NOSORT As Integer = &HF1FF
    Private Const HDF_SORTDOWN As Integer = &H200
    Private Const HDF_SORTUP As Integer = &H400
    Private Const HDM_FIRST As Integer = &H1200
    Private Const HDM_SETITEM As Integer = (HDM_FIRST + 4)
    Private Const HDM_SETIMAGELIST As Integer = (HDM_FIRST + 8)
    Private Const HDM_GETIMAGELIST As Integer = (HDM_FIRST + 9)
    Private Const HDM_GETITEMW As Integer = (HDM_FIRST + 11)
    Private Const HDM_SETITEMW As Integer = (HDM_FIRST + 12)

    Private Declare Ansi Function GetDlgItem Lib "user32" Alias _
        "GetDlgItem" (ByVal hDlg As Long, ByVal nIDDlgItem As Long) As Long

    Private Declare Ansi Function SendMessage Lib "User32.dll" Alias "SendMessageA" _
        (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As Object) As IntPtr

    <DllImport("User32.dll", EntryPoint:="SendMessage")> _
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Field order and types must match the Win32 HDITEM structure, because the header control
    ''' reads it by position.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Private Structure HDITEM
        Public mask As Integer
        Public cxy As Integer
        <MarshalAs(UnmanagedType.LPTStr)> Public pszText As String
        Public hbm As IntPtr
        Public cchTextMax As Integer
        Public fmt As Integer
        Public lParam As Integer ' not valid if you use visual styles or theme
        Public iImage As Integer
        Public iOrder As Integer
    End Structure

    ''' <summary>
    ''' CharSet.Auto resolves to the wide SendMessage on Unicode Windows, which matches the W header
    ''' messages and the LPTStr text field.
    ''' </summary>
    <DllImport("User32", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)> _
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As HDITEM) As IntPtr
    End Function

    ''' <summary>
    ''' Changes only the column at pColIndex, so the caller has to reset the arrow on the column
    ''' that was sorted before.
    ''' </summary>
    Public Sub DrawcolumnGlyph(ByVal pLV As ListView, _
        ByVal pColIndex As Integer, ByVal pSortorder As SortOrder)
        '=================================================================
        ' sets up the column header image on a listview column based on
        ' the pSortorder variable, needs the app manifest to
        ' enable .NET 4.0 colors
        '=================================================================

        ' take care of dumb invokes
        If pColIndex < 0 Then Exit Sub

        ' get the listview header 
        Dim hdrCntrl As IntPtr = SendMessage(pLV.Handle, LVM_GETHEADER, 0, 0)
        Dim hdi As HDITEM
        ' Without a header handle there is nothing to update.
        If hdrCntrl = IntPtr.Zero Then Exit Sub

        hdi = New HDITEM

        ' HDI_FORMAT asks the header to fill in only fmt.
        hdi.mask = HDI_FORMAT
        SendMessage(hdrCntrl, HDM_GETITEMW, pColIndex, hdi)

        hdi.fmt = hdi.fmt And HDF_NOSORT
        hdi.pszText = pLV.Columns(pColIndex).Text
        ' Each case assigns fmt outright, so format flags read back from the header are not kept.
        Select Case pSortorder
            Case SortOrder.Ascending
                hdi.fmt = HDF_STRING Or HDF_SORTUP
            Case SortOrder.Descending
                hdi.fmt = HDF_STRING Or HDF_SORTDOWN
            Case SortOrder.None
                hdi.fmt = HDF_STRING
        End Select

        ' set header style to the column to nDown or nUp
        SendMessage(hdrCntrl, HDM_SETITEMW, pColIndex, hdi)

    End Sub

    ''' <summary>
    ''' Returns Nothing when the list is empty or no item is checked or selected. For anchor index 3
    ''' it tries 2, 1 and 0, then 4 up to the last item.
    ''' </summary>
    Public Function SelectClosestUnselectedItem(ByVal pLV As ListView) As ListViewItem
        Dim bFound As Boolean = False
        Dim resultItem As ListViewItem = Nothing
        Dim anchorItem As ListViewItem = Nothing
        Dim currentItem As ListViewItem = Nothing
        ' This holds the CheckBoxes mode, not the selection state of any item.
        Dim bItemWasSelected As Boolean = pLV.CheckBoxes
        Dim iSelectCount As Integer = -1
        Dim bCheckItem As Boolean = False

        If bItemWasSelected Then
            iSelectCount = pLV.CheckedItems.Count
        Else
            iSelectCount = pLV.SelectedItems.Count
        End If

        ' Before delete select the next available row
        '-------------------------------------------------------------------
        For Each zItem As ListViewItem In pLV.Items
            If bItemWasSelected Then
                ' Selection counts only when no item is checked.
                bCheckItem = zItem.Checked Or (zItem.Selected And iSelectCount = 0)
            Else
                bCheckItem = zItem.Selected
            End If
            If bCheckItem Then
                anchorItem = zItem
                Exit For
            End If
        Next

        If Not IsNothing(anchorItem) Then
            ' Look backwards to find the closest unselected item.
            '---------------------------------------------------
            For ix As Integer = anchorItem.Index - 1 To 0 Step -1
                currentItem = pLV.Items(ix)
                ' An item qualifies when it lacks either the selection or the check.
                If (Not currentItem.Selected) Or (Not currentItem.Checked) Then
                    resultItem = currentItem
                    Exit For
                End If
            Next

            ' If none found, look forwards for closest unselected item.
            '--------------------------------------------------------
            If IsNothing(resultItem) Then
                ' Starts after the anchor, so the anchor is not returned.
                For ix As Integer = anchorItem.Index + 1 To pLV.Items.Count - 1
                    currentItem = pLV.Items(ix)
                    If (Not currentItem.Selected) Or (Not currentItem.Checked) Then
                        resultItem = currentItem
                        Exit For
                    End If
                Next
            End If
        End If

        Return resultItem

    End Function

End Module
End Namespace
