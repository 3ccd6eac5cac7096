Imports System.Drawing.Printing
Imports System.IO
Imports Xunit
Imports lorsarex

''' <summary>The printed outputs, read through the print preview as frmPrint shows them.</summary>
Public Class PrintTests

    <Fact>
    Public Sub CatalogPreviewsTheChosenFonts()
        Dim oList As New cFontFamilyCollection
        oList.Add(FontFileFont("DejaVu Sans"))
        oList.Add(FontFileFont("DejaVu Serif", "DejaVu Serif"))
        Dim oCatalog As New cPrintCatalog
        oCatalog.pFontsToPrint = oList
        oCatalog.Style = New cFontSheet("Single Column - 1 Line", "", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pdl", "catalog1-single.xml"))
        oCatalog.Title = "Test catalog"
        Dim oPreview As New PreviewPrintController
        oCatalog.Document.PrintController = oPreview
        oCatalog.Document.Print()
        Assert.Single(oPreview.GetPreviewPageInfo())
    End Sub

End Class
