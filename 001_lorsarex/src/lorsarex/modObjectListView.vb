Imports System
Imports System.Windows.Forms
Imports BrightIdeasSoftware

Namespace lorsarex
Module modObjectListView
    ''' <summary>
    ''' pLI must be an OLVListItem whose RowObject is a cFontListviewItem. A wrong type or Nothing
    ''' throws, so the -1 default is never returned.
    ''' </summary>
    Public Function GetFontFamilyListIndex(ByVal pLI As Object) As Integer
        Dim iRetVal As Integer = -1
        Dim oLI As OLVListItem = Nothing
        Dim oFLV As cFontListviewItem = Nothing
        oLI = CType(pLI, OLVListItem)
        oFLV = CType(oLI.RowObject, cFontListviewItem)
        iRetVal = oFLV.pFontListIndex
        Return iRetVal
    End Function
End Module
End Namespace
