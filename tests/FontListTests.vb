Imports System.IO
Imports Xunit
Imports lorsarex

''' <summary>The Font Files list: the fonts of a folder, read from the files themselves.</summary>
Public Class FontListTests

    Private Shared Function ReadFolder(ByVal pPath As String, ByVal pSubfolders As Boolean) As cFontFamilyCollection
        EnsureGlobals()
        ' As ctlFontFiles reads a folder.
        Dim oEnum As New cEnumFontFolder
        oEnum.pDataSource = cEnumFontFolder.eDataSource.InternalFileListArray
        oEnum.pRootFolder = pPath
        oEnum.pReadSubfolders = pSubfolders
        oEnum.ReadFonts()
        Return oEnum.pFontList
    End Function

    <Fact>
    Public Sub FolderListsItsFontsWithAndWithoutSubfolders()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "listtest")
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(Path.Combine(sDir, "Sub"))
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSans-Bold.ttf", Path.Combine(sDir, "DejaVuSans-Bold.ttf"))
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSerif.ttf", Path.Combine(sDir, "Sub", "DejaVuSerif.ttf"))
        File.WriteAllText(Path.Combine(sDir, "readme.txt"), "not a font")
        File.WriteAllBytes(Path.Combine(sDir, "Sub", "broken.ttf"), Enumerable.Range(0, 4096).Select(Function(i) CByte((i * 37) Mod 251)).ToArray())
        Directory.CreateDirectory(Path.Combine(sDir, "Empty"))
        Dim aNames = Function(l As cFontFamilyCollection) l.Cast(Of cFontFamily).Select(Function(f) f.pFullName).OrderBy(Function(n) n).ToArray()
        Assert.Equal({"DejaVu Sans Bold"}, aNames(ReadFolder(sDir, False)))
        Dim oAll As cFontFamilyCollection = ReadFolder(sDir, True)
        Assert.Equal({"Bad font data", "DejaVu Sans Bold", "DejaVu Serif"}, aNames(oAll))
        Assert.Equal("FontForge", oAll.Cast(Of cFontFamily).First(Function(f) f.pFullName = "DejaVu Serif").pFontIndexRow.Vendor)
        Assert.Empty(aNames(ReadFolder(Path.Combine(sDir, "Empty"), False)))
    End Sub

End Class
