Imports System
Imports System.Windows.Forms
Imports BrightIdeasSoftware

Namespace lorsarex
Module modObjectListView
    ''' <summary>
    ''' pLI must be an OLVListItem whose RowObject is a cFontListviewItem. A wrong type or Nothing
    ''' throws.
    ''' </summary>
    Public Function GetFontFamilyListIndex(ByVal pLI As Object) As Integer
        Dim oLI As OLVListItem = Nothing
        Dim oFLV As cFontListviewItem = Nothing
        oLI = CType(pLI, OLVListItem)
        oFLV = CType(oLI.RowObject, cFontListviewItem)
        Return oFLV.pFontListIndex
    End Function
End Module
End Namespace
