Imports System.Drawing
Imports Xunit
Imports lorsarex

''' <summary>The font view tabs: the style a font file is shown in, and the compare list's drawing.</summary>
Public Class FontViewTests

    <Fact>
    Public Sub FontFileIsShownInItsOwnStyle()
        ' Enumerating the family lists every style: the font keeps the one whose full name is its own.
        Dim ff As cFontFamily = FontFileFont("DejaVu Sans")
        Assert.Equal(400, ff.tEnumLogFont.elfLogFont.lfWeight)
        Assert.Equal(CByte(0), ff.tEnumLogFont.elfLogFont.lfItalic)
        Assert.Equal(700, FontFileFont("DejaVu Sans Bold").tEnumLogFont.elfLogFont.lfWeight)
    End Sub

    <Fact>
    Public Sub CompareListDrawsEveryFont()
        Dim oList As New cFontFamilyCollection
        oList.Add(FontFileFont("DejaVu Sans"))
        oList.Add(FontFileFont("DejaVu Sans Bold"))
        Using c As New ctlCompareFonts With {.Size = New Size(400, 300)}
            c.pFontFamilyCollection = oList
            c.AddEntry("DejaVu Sans", 0, False)
            c.AddEntry("DejaVu Sans Bold", 1, False)
            Using bmp As New Bitmap(400, 300)
                c.DrawToBitmap(bmp, New Rectangle(0, 0, 400, 300))
            End Using
        End Using
    End Sub

End Class
