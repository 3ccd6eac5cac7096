Imports System.Drawing
Imports System.Diagnostics
Imports System.Drawing.Printing
Imports System.IO
Imports Xunit
Imports lorsarex

''' <summary>The printed outputs, read through the print preview as frmPrint shows them.</summary>
Public Class PrintTests

    ''' <summary>Previews the Single Column catalog of the fonts; returns its pages' dark pixels.</summary>
    Private Shared Function PreviewCatalog(ByVal pFonts As cFontFamily(), ByRef pPages As Integer) As Integer
        Dim oList As New cFontFamilyCollection
        For Each f In pFonts : oList.Add(f) : Next
        Dim oCatalog As New cPrintCatalog
        oCatalog.pFontsToPrint = oList
        oCatalog.Style = New cFontSheet("Single Column - 1 Line", "", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pdl", "catalog1-single.xml"))
        oCatalog.Title = "Test catalog"
        Dim oPreview As New PreviewPrintController
        oCatalog.Document.PrintController = oPreview
        oCatalog.Document.Print()
        Dim aPages As PreviewPageInfo() = oPreview.GetPreviewPageInfo()
        pPages = aPages.Length
        Dim nDark As Integer = 0
        Using bmp As New Bitmap(aPages(0).Image)
            For x As Integer = 0 To bmp.Width - 1 Step 2
                For y As Integer = 0 To bmp.Height - 1 Step 2
                    If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then nDark += 1
                Next
            Next
        End Using
        Return nDark
    End Function

    <Fact>
    Public Sub CatalogPreviewsEachChosenFont()
        Dim nPages As Integer
        Dim nOne As Integer = PreviewCatalog({FontFileFont("DejaVu Sans")}, nPages)
        Assert.Equal(1, nPages)
        Dim nThree As Integer = PreviewCatalog({FontFileFont("DejaVu Sans"), FontFileFont("DejaVu Serif", "DejaVu Serif"),
                                                FontFileFont("DejaVu Sans Mono", "DejaVu Sans Mono")}, nPages)
        Assert.Equal(1, nPages)
        ' Each font's line is drawn on the page, in its own face.
        Assert.True(nThree > nOne * 1.5, nOne & " / " & nThree)
    End Sub

    <Fact>
    Public Sub SampleSheetsPrintAPageForEachFont()
        Dim oList As New cFontFamilyCollection
        oList.Add(FontFileFont("DejaVu Sans"))
        oList.Add(FontFileFont("DejaVu Serif", "DejaVu Serif"))
        ' As frmPrint passes its sample sheet list, with the chosen sheets marked to print.
        Dim oSheets As New cFontSheetCollection
        For Each sFile In {"fontinfo.xml", "keyboard.xml"}
            oSheets.Add(New cFontSheet(sFile, "", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pdl", sFile)) With {.PrintMe = True})
        Next
        Dim oSample As New cPrintSample
        oSample.pFontsToPrint = oList
        oSample.pPrintSelection = oSheets
        Dim oPreview As New PreviewPrintController
        oSample.Document.PrintController = oPreview
        oSample.Document.Print()
        Assert.Equal(4, oPreview.GetPreviewPageInfo().Length)
    End Sub

    <Fact>
    Public Sub PrintedCatalogHoldsEachFontNameAndPageNumber()
        Dim oList As New cFontFamilyCollection
        Dim aNames As String() = {"DejaVu Sans", "DejaVu Serif", "DejaVu Sans Mono"}
        For Each sName In aNames : oList.Add(FontFileFont(sName, sName)) : Next
        ' Catalog 2 as frmPrint offers it: a page a font, each with its name and page number.
        Dim sFile As String = If(bralerel.printing.IsA4Paper, "catalog2A4.xml", "catalog2.xml")
        Dim oCatalog As New cPrintCatalog
        oCatalog.pFontsToPrint = oList
        oCatalog.Style = New cFontSheet("Catalog 2", "", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pdl", sFile))
        oCatalog.Title = "Test catalog"
        ' Printed as Print does, through the printer's own page, into a file rather than the queue.
        Dim sPs As String = Path.Combine(Path.GetTempPath(), "printtest-" & Guid.NewGuid().ToString("N"))
        oCatalog.Document.PrinterSettings = New PrinterSettings With {.PrintToFile = True, .PrintFileName = sPs & ".ps"}
        oCatalog.pPrinting = True
        oCatalog.Document.Print()
        ' Ghostscript makes the PDF, which keeps only the text not clipped away, then reads its text.
        For Each sArgs In {"-sDEVICE=pdfwrite -o " & sPs & ".pdf " & sPs & ".ps", "-sDEVICE=txtwrite -o " & sPs & ".txt " & sPs & ".pdf"}
            Process.Start(New ProcessStartInfo("gs", "-q " & sArgs) With {.UseShellExecute = False}).WaitForExit()
        Next
        Dim aLines As String() = File.ReadAllLines(sPs & ".txt")
        For Each sExt In {".ps", ".pdf", ".txt"} : File.Delete(sPs & sExt) : Next
        For i As Integer = 0 To aNames.Length - 1
            Assert.Contains(aLines, Function(l) l.Trim() = aNames(i))
            Assert.Contains(aLines, Function(l) l.Trim() = CStr(i + 1))
        Next
    End Sub

    <Fact>
    Public Sub SampleSheetTemplateKeepsStylesAndMacros()
        Dim oFont As cFontFamily = FontFileFont("DejaVu Sans")
        oFont.pCharacterMap(97) = New cUnicodeMap(97, "&H61", "", True)
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "sheet-" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(sFile, "<pdl Name=""Test"" PageType=""SampleSheet"">" &
            "<font Key=""Heading"" FontName=""DejaVu Sans"" FontSize=""12"" FontBold=""True"" FontItalic=""True""/>" &
            "<element Key=""Glyph"" Type=""text"" Text=""(a) @chr(97)"" FontKey=""Heading"" x1=""0"" y1=""0"" x2=""100"" y2=""20""/>" &
            "<element Key=""Type"" Type=""text"" Text=""@fonttype font"" FontKey=""Heading"" x1=""0"" y1=""20"" x2=""100"" y2=""40""/></pdl>")
        ' Read as cPrintSample reads each sheet.
        Dim oPDL As New cSampleSheetPDL With {.oFontFamily = oFont, .FileName = sFile,
            .PageOptions = New cPageOptions With {.PrintedOutputType = ePrintedOutputType.SampleSheet, .PrintFontType = True}}
        oPDL.ReadXML()
        File.Delete(sFile)
        Assert.Equal(FontStyle.Bold Or FontStyle.Italic, CType(oPDL.FontCollection("Heading"), cSampleSheetFontElement).Font.Style)
        ' A ")" before the character macro, and a macro that opens the text.
        Assert.Equal("a", CType(oPDL.ElementCollection("Glyph"), cSampleSheetElement).Text)
        Assert.Equal("TrueType font", CType(oPDL.ElementCollection("Type"), cSampleSheetElement).Text)
    End Sub

End Class
