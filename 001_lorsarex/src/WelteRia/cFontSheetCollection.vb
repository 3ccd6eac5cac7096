Namespace WelteRia
''' <summary>
''' One font sample sheet. PrintMe means the user selected it. Printed means it has already been
''' handed out during the current print run.
''' </summary>
Public Class cFontSheet
    Public Sub New(ByVal pName As String, ByVal pDesc As String, ByVal pPath As String)
        _Name = pName
        _Desc = pDesc
        _Path = pPath
        _Printed = False
        _PrintMe = False
    End Sub

    Private _Name As String = ""
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private _Desc As String = ""
    Public Property Desc() As String
        Get
            Return _Desc
        End Get
        Set(ByVal value As String)
            _Desc = value
        End Set
    End Property
    Private _Path As String = ""
    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value
        End Set
    End Property

    Private _Printed As Boolean = False
    Public Property Printed() As Boolean
        Get
            Return _Printed
        End Get
        Set(ByVal value As Boolean)
            _Printed = value
        End Set
    End Property

    Private _PrintMe As Boolean = False
    Public Property PrintMe() As Boolean
        Get
            Return _PrintMe
        End Get
        Set(ByVal value As Boolean)
            _PrintMe = value
        End Set
    End Property

    '= FUNCTION ===================================================================
    '=
    '= Discussion
    '=   Sorts ListView by the name of the sample sheet
    '=
    '= Returns
    '=   COMPARER OBJECT
    '=
    '==============================================================================
    Public Shared Function SortNameAscending() As System.Collections.IComparer
        Return CType(New SortNameAscendingHelper, System.Collections.IComparer)
    End Function

    '= FUNCTION ===================================================================
    '=
    '= Discussion
    '=   Sorts ListView by the name of the sample sheet, descending
    '=
    '= Returns
    '=   COMPARER OBJECT
    '=
    '==============================================================================
    Public Shared Function SortNameDescending() As System.Collections.IComparer
        Return CType(New SortNameDescendingHelper, System.Collections.IComparer)
    End Function

    '- Helper objects -
    Private Class SortNameAscendingHelper
        Implements System.Collections.IComparer

        ''' <summary>
        ''' The third argument makes the name comparison ignore case.
        ''' </summary>
        Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim FontSheetA As cFontSheet = DirectCast(A, cFontSheet)
            Dim FontSheetB As cFontSheet = DirectCast(B, cFontSheet)

            Return String.Compare(FontSheetA.Name, FontSheetB.Name, True)
        End Function
    End Class

    '- Helper objects -
    Private Class SortNameDescendingHelper
        Implements System.Collections.IComparer

        Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim FontSheetA As cFontSheet = DirectCast(A, cFontSheet)
            Dim FontSheetB As cFontSheet = DirectCast(B, cFontSheet)

            ' Negating the ascending result reverses the order. Equal names still compare as 0.
            Return 0 - String.Compare(FontSheetA.Name, FontSheetB.Name, True)
        End Function
    End Class
End Class

''' <summary>
''' The sample sheets behind a print run. The print loop selects sheets with PrintMe and tracks
''' progress with Printed.
''' </summary>
Public Class cFontSheetCollection
    Inherits System.Collections.CollectionBase

Public Sub Add(ByVal pItem As cFontSheet)
    List.Add(pItem)
End Sub

Public Sub Remove(ByVal pItem As cFontSheet)
    List.Remove(pItem)
End Sub

Public Function Contains(ByVal pItem As cFontSheet) As Boolean
    Return List.Contains(pItem)
End Function

Default Public Property Item(ByVal index As Integer) As cFontSheet
    Get
        Return CType(List.Item(index), cFontSheet)
    End Get
    Set(ByVal value As cFontSheet)
        List.Item(index) = value
    End Set
End Property

Public Sub Sort()
    InnerList.Sort()
End Sub

''' <summary>
''' Pass cFontSheet.SortNameAscending() or SortNameDescending(). Sorting InnerList reorders the
''' items without going through the CollectionBase change hooks.
''' </summary>
Public Sub Sort(ByVal cmp As System.Collections.IComparer)
    InnerList.Sort(cmp)
End Sub

Public Sub Sort(ByVal index As Integer, ByVal Count As Integer, ByVal cmp As System.Collections.IComparer)
    InnerList.Sort(index, Count, cmp)
End Sub

'= SUBROUTINE =================================================================
'=
'= Discussion
'=   Resets the print flags to false for all items
'=
'==============================================================================
Public Sub ResetPrintFlags()
    ' Only Printed is cleared. PrintMe is kept, so the same selection can be printed again.
    Dim X As cFontSheet
    For Each X In List
        X.Printed = False
    Next
End Sub

'= FUNCTION ==================================================================
'=
'= Discussion
'=   Counts all selected sheets to be printed and compares to
'=   for those that have been printed.
'=
'= Returns
'=   Boolean
'=       True - no unprinted sheets remain
'=       False - unprinted sheets remain
'=
'= Used By
'=   frmFontSheetPrint.PrintPage
'=
'=============================================================================
Public Function AllSheetsBeenPrinted() As Boolean
    Dim X As cFontSheet
    ' Also True when the list is empty or nothing is selected.
    AllSheetsBeenPrinted = True
    For Each X In List
        If X.PrintMe = True And X.Printed = False Then
            AllSheetsBeenPrinted = False
            Exit For
        End If
    Next
End Function

'= FUNCTION ==================================================================
'=
'= Discussion
'=   Determines if any items have been selected to print
'=
'= Returns
'=   Boolean
'=       True - at least one item has been selected
'=       False - no items have yet been selected
'=
'= Used By
'=   frmFontSheetPrint.PrintPage
'=
'=============================================================================
Public Function HasSelection() As Boolean
    Dim X As cFontSheet
    HasSelection = False
    For Each X In List
        If X.PrintMe = True Then
            HasSelection = True
            Exit For
        End If
    Next
End Function

'= FUNCTION ==================================================================
'=
'= Returns
'=   The next unprinted sheet in the list
'=
'=============================================================================
Public Function GetNextSampleSheet() As cFontSheet
    Dim X As cFontSheet
    ' The returned sheet is marked Printed here, so each call moves to the next sheet. The order
    ' follows the current list order. Returns Nothing once every selected sheet is printed.
    GetNextSampleSheet = Nothing
    For Each X In List
        If X.PrintMe = True And X.Printed = False Then
            X.Printed = True
            GetNextSampleSheet = X
            Exit For
        End If
    Next
End Function

'= FUNCTION ==================================================================
'=
'= Returns
'=   Count of all items selected to be printed
'=
'=============================================================================
Public Function SelectedCount() As Integer
    Dim X As cFontSheet
    ' Counts selected sheets whether or not they have been printed yet.
    SelectedCount = 0

    For Each X In List
        If X.PrintMe = True Then
            SelectedCount += 1
        End If
    Next
End Function

End Class
End Namespace
