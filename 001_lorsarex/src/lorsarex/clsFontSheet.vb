' Describes printable font sample sheets and tracks which ones are chosen and which are already
' printed during a print run. cFontSheet holds a name, description, path and two flags, and
' cFontSheetCollection keeps the sheets in a typed list with sorting and run helpers. A run calls
' ResetPrintFlags, then calls GetNextSampleSheet repeatedly until it returns Nothing.
' AllSheetsBeenPrinted, HasSelection and SelectedCount report on the PrintMe and Printed flags
' along the way.
Imports System.Collections
Imports System.Collections.Generic

Namespace lorsarex
Public Class cFontSheet
    Private _Name As String = ""
    Private _Desc As String = ""
    Private _Path As String = ""
    ''' <summary>
    ''' Printed marks a sheet already handed out in the current run, and PrintMe marks it as chosen
    ''' for printing. Both start False, in the constructor as well.
    ''' </summary>
    Private _Printed As Boolean = False
    Private _PrintMe As Boolean = False

    Public Sub New(ByVal pName As String, ByVal pDesc As String, ByVal pPath As String)
        _Name = pName
        _Desc = pDesc
        _Path = pPath
        _Printed = False
        _PrintMe = False
    End Sub

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property Desc() As String
        Get
            Return _Desc
        End Get
        Set(ByVal value As String)
            _Desc = value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value
        End Set
    End Property
    Public Property Printed() As Boolean
        Get
            Return _Printed
        End Get
        Set(ByVal value As Boolean)
            _Printed = value
        End Set
    End Property
    Public Property PrintMe() As Boolean
        Get
            Return _PrintMe
        End Get
        Set(ByVal value As Boolean)
            _PrintMe = value
        End Set
    End Property

#Region "sorting helper classes for arraylist.sort method"
    Private Class SortNameAscendingHelper
        Implements System.Collections.IComparer

        Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim pFontSheet1, pFontSheet2 As cFontSheet
            pFontSheet1 = CType(A, cFontSheet)
            pFontSheet2 = CType(B, cFontSheet)
            ' Compares two sheets by Name, ignoring case. Both arguments must be cFontSheet
            ' objects, or the cast fails.
            Return [String].Compare(pFontSheet1.Name, pFontSheet2.Name, True)
        End Function
    End Class 'SortNameAscendingHelper
    Private Class SortNameDescendingHelper
        Implements System.Collections.IComparer

        Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim pFontSheet1, pFontSheet2 As cFontSheet
            pFontSheet1 = CType(A, cFontSheet)
            pFontSheet2 = CType(B, cFontSheet)
            ' Negating the ascending result reverses the order, so "beta" sorts before "Alpha".
            Return 0 - [String].Compare(pFontSheet1.Name, pFontSheet2.Name, True)
        End Function
    End Class 'SortNameDescendingHelper

    ''' <summary>
    ''' Returns a new comparer for the Sort overloads below, e.g.
    ''' Sort(cFontSheet.SortNameAscending()).
    ''' </summary>
    Public Shared Function SortNameAscending() As System.Collections.IComparer
        Return New SortNameAscendingHelper()
    End Function 'SortNameAscending()

    Public Shared Function SortNameDescending() As System.Collections.IComparer
        Return New SortNameDescendingHelper()
    End Function 'SortNameDescending()


#End Region

End Class
Public Class cFontSheetCollection
    Inherits System.Collections.CollectionBase

    Public Sub Add(ByVal pItem As cFontSheet)
        ' Goes through List rather than InnerList, so CollectionBase's insert and remove hooks
        ' run.
        List.Add(pItem)
    End Sub 'Add

    Public Sub Remove(ByVal pItem As cFontSheet)
        List.Remove(pItem)

    End Sub 'Remove

    Public Function Contains(ByVal pItem As cFontSheet) As Boolean
        Contains = List.Contains(pItem)
    End Function 'Contains

    Default Public Property Item(ByVal index As Int32) As cFontSheet
        Get
            Item = CType(List(index), cFontSheet)
        End Get
        Set(ByVal Value As cFontSheet)
            List(index) = Value
        End Set
    End Property 'Item

    Public Sub Sort()
        InnerList.Sort()
    End Sub 'Sort

    Public Sub Sort(ByVal cmp As System.Collections.IComparer)
        ' Sorts the underlying ArrayList in place with the given comparer.
        InnerList.Sort(cmp)
    End Sub 'Sort

    Public Sub Sort(ByVal index As Int32, ByVal Count As Int32, ByVal cmp As IComparer)
        InnerList.Sort(index, Count, cmp)
    End Sub 'Sort

    ''' <summary>
    ''' Clears only Printed. PrintMe selections are kept, so a new run can start over with the same
    ''' selection.
    ''' </summary>
    Public Sub ResetPrintFlags()
        Dim pSheet As cFontSheet
        For Each pSheet In List
            pSheet.Printed = False
        Next
    End Sub

    Public Function AllSheetsBeenPrinted() As Boolean
        Dim pSheet As cFontSheet
        ' Starts True, so an empty collection, or one with no selected sheets, counts as fully
        ' printed.
        AllSheetsBeenPrinted = True
        For Each pSheet In List
            If pSheet.PrintMe And Not pSheet.Printed Then
                AllSheetsBeenPrinted = False
                Exit For
            End If
        Next
    End Function

    Public Function HasSelection() As Boolean
        Dim pSheet As cFontSheet
        HasSelection = False
        For Each pSheet In List
            If pSheet.PrintMe Then
                HasSelection = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the first selected sheet not yet printed and marks it Printed before returning it,
    ''' so each call moves on to the next one. Returns Nothing once every selected sheet is done.
    ''' </summary>
    Public Function GetNextSampleSheet() As cFontSheet
        Dim pSheet As cFontSheet
        GetNextSampleSheet = Nothing
        For Each pSheet In List
            If pSheet.PrintMe And Not pSheet.Printed Then
                pSheet.Printed = True
                Return pSheet
            End If
        Next
    End Function

    ''' <summary>
    ''' Counts selected sheets whether or not they have been printed yet.
    ''' </summary>
    Public Function SelectedCount() As Integer
        Dim pSheet As cFontSheet
        Dim nCount As Integer = 0
        For Each pSheet In List
            If pSheet.PrintMe Then
                nCount += 1
            End If
        Next
        SelectedCount = nCount
    End Function

End Class
End Namespace
