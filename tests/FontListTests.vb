Imports System.IO
Imports System.Windows.Forms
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
        ' A folder left by an earlier run is removed, since File.Copy throws when its target
        ' already exists.
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(Path.Combine(sDir, "Sub"))
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSans-Bold.ttf", Path.Combine(sDir, "DejaVuSans-Bold.ttf"))
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSerif.ttf", Path.Combine(sDir, "Sub", "DejaVuSerif.ttf"))
        File.WriteAllText(Path.Combine(sDir, "readme.txt"), "not a font")
        ' This is a .ttf whose 4096 bytes are a computed pattern rather than font data.
        File.WriteAllBytes(Path.Combine(sDir, "Sub", "broken.ttf"), Enumerable.Range(0, 4096).Select(Function(i) CByte((i * 37) Mod 251)).ToArray())
        Directory.CreateDirectory(Path.Combine(sDir, "Empty"))
        Dim aNames = Function(l As cFontFamilyCollection) l.Cast(Of cFontFamily).Select(Function(f) f.pFullName).OrderBy(Function(n) n).ToArray()
        ' Without subfolders only the top-level font is listed, and readme.txt gives no row.
        Assert.Equal({"DejaVu Sans Bold"}, aNames(ReadFolder(sDir, False)))
        Dim oAll As cFontFamilyCollection = ReadFolder(sDir, True)
        ' Since readme.txt gave no row above, the Bad font data entry here comes from
        ' Sub/broken.ttf, which is listed rather than dropped.
        Assert.Equal({"Bad font data", "DejaVu Sans Bold", "DejaVu Serif"}, aNames(oAll))
        Assert.Equal("FontForge", oAll.Cast(Of cFontFamily).First(Function(f) f.pFullName = "DejaVu Serif").pFontIndexRow.Vendor)
        Assert.Empty(aNames(ReadFolder(Path.Combine(sDir, "Empty"), False)))
    End Sub

    <Fact>
    Public Sub FontsAreReadWithNonLatinNamesAnOldShortMetricsTableOrFromACollection()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "readtest")
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(sDir)
        ' Code page 28591 (ISO-8859-1) maps each byte to one char and back, so strings can carry
        ' the font's bytes unchanged.
        Dim L1 As Text.Encoding = Text.Encoding.GetEncoding(28591), BE As Text.Encoding = Text.Encoding.BigEndianUnicode
        ' Windows names in Cyrillic alone, in big-endian UTF-16 as ever.
        Dim s As String = L1.GetString(File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf"))
        ' Both names are 11 characters long, so each UTF-16 run is 22 bytes and no table offset or
        ' length in the file shifts.
        File.WriteAllBytes(Path.Combine(sDir, "cyr.ttf"), L1.GetBytes(s.Replace(L1.GetString(BE.GetBytes("DejaVu Sans")), L1.GetString(BE.GetBytes("ДежавуСансы")))))
        ' A version 0 OS/2 table of the early 68-byte form.
        Dim b As Byte() = File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans-Bold.ttf")
        ' The first OS/2 in the bytes is taken as the table directory entry, where tag, checksum
        ' and offset take 4 bytes each, so p + 12 is the length field, which is written as 68 in
        ' big-endian order.
        Dim p As Integer = L1.GetString(b).IndexOf("OS/2")
        BitConverter.GetBytes(Net.IPAddress.HostToNetworkOrder(68)).CopyTo(b, p + 12)
        File.WriteAllBytes(Path.Combine(sDir, "old.ttf"), b)
        Dim oList As cFontFamilyCollection = ReadFolder(sDir, False)
        Assert.Equal({"DejaVu Sans Bold", "ДежавуСансы"}, oList.Cast(Of cFontFamily).Select(Function(f) f.pFullName).OrderBy(Function(n) n).ToArray())
        ' The weight class lies in the first bytes of the OS/2 table, inside the 68 that are kept,
        ' so the Bold face still reads 700.
        Assert.Equal(700, oList.Cast(Of cFontFamily).First(Function(f) f.pFullName = "DejaVu Sans Bold").nFontWeight)
        ' A collection of one font, as an installed .ttc is looked up: its tables' offsets count from the header.
        b = File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSerif.ttf")
        ' Bytes 4 and 5 hold the big-endian table count, so with a count of 17, i runs from 0 to
        ' 16.
        For i As Integer = 0 To b(4) * 256 + b(5) - 1
            ' Table records start at byte 12 and are 16 bytes long, with the offset 8 bytes in,
            ' hence 20 + 16 * i.
            p = 20 + 16 * i
            ' Each offset is read big-endian, raised by 16 and written back big-endian, to match
            ' the 16 header bytes put in front of the font below.
            BitConverter.GetBytes(Net.IPAddress.HostToNetworkOrder(Net.IPAddress.NetworkToHostOrder(BitConverter.ToInt32(b, p)) + 16)).CopyTo(b, p)
        Next
        File.WriteAllBytes(Path.Combine(sDir, "coll.ttc"), New Byte() {116, 116, 99, 102, 0, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0, 16}.Concat(b).ToArray())
        Dim bError As Boolean
        Assert.Equal("DejaVu Serif", New fontindex.cFontIndexer(False).mFindFile(Path.Combine(sDir, "coll.ttc"), False, False, bError).FullFamilyName)
    End Sub

End Class

''' <summary>Deleting and renaming font files on the Font Files tab.</summary>
Public Class FontFilesTabTests
    Implements IClassFixture(Of MainWindowFixture)

    ''' <summary>
    ''' xUnit builds one MainWindowFixture for this class and hands it to each test, so the main
    ''' window and its settings are shared between them.
    ''' </summary>
    Private ReadOnly W As MainWindowFixture

    Public Sub New(ByVal pFixture As MainWindowFixture)
        W = pFixture
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedFontsAndNothingWithNoneSelected()
        Dim c As ctlFontFiles = W.ShowFolder(1, W.Folder, 5)
        Dim lv As ListView = c.ctlFLV.lv
        lv.SelectedItems.Clear()
        W.Click(W.Main.mnuEditDelete)
        ' With no row selected, Delete touches no file and all 5 remain.
        Assert.Equal(5, Directory.GetFiles(W.Folder).Length)
        lv.Items(0).Selected = True
        lv.Items(1).Selected = True
        ' The lambda sets DialogResult to Yes on the form it gets, and the two selected rows take
        ' the folder from 5 files to 3.
        W.Click(W.Main.mnuEditDelete, Sub(f) f.DialogResult = DialogResult.Yes)
        Assert.Equal(3, Directory.GetFiles(W.Folder).Length)
        ' The rows left stay on their own fonts.
        For Each li As BrightIdeasSoftware.OLVListItem In lv.Items
            ' Each row's text must match the name at its own pFontListIndex, so the indexes still
            ' line up after two entries are removed.
            Assert.Equal(li.Text, c.EnumFontFolder.pFontList(CType(li.RowObject, cFontListviewItem).pFontListIndex).pFullName)
        Next
        Assert.Equal(3, lv.Items.Count)
    End Sub

    <Fact>
    Public Sub RowOfAFontFileOverTwoGigabytesKeepsItsSizeAndItsDetails()
        Dim f As New cFontFamily With {.lFontFileSize = 3000000000L, .nFontType = eFontType.TrueType,
            .pFontIndexRow = New fontindex.cFontIndexRow With {.Vendor = "Vendor"}}
        Dim o As New cFontListviewItem(f, 0)
        ' 3000000000 is beyond Int32's 2147483647, and divided by 1024 it is 2929687.5, which is
        ' shown as 2929688k.
        Assert.Equal("2929688k", W.Main.ctlInstalledFonts.ctlFLV.colFontFileSize.GetStringValue(o))
        Assert.Equal(eFontType.TrueType, o.pFontType)
        Assert.Equal("Vendor", o.pVendor)
    End Sub

    <Fact>
    Public Sub RenameKeepsAFontOfASubfolderInItsFolder()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "renametest")
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(Path.Combine(sDir, "Sub"))
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSerif.ttf", Path.Combine(sDir, "Sub", "DejaVuSerif.ttf"))
        ' This is turned on so that the Sub folder is read, and it is set back in Finally because
        ' the window is shared with the other tests.
        W.Main.ctlFontFiles.pIncludeSubfoldersChecked = True
        Try
            Dim c As ctlFontFiles = W.ShowFolder(1, sDir, 1)
            ' The label edit of the row, as the list ends it once the user has typed the new name.
            Dim lv As ListView = c.ctlFLV.lv
            ' OnAfterLabelEdit is protected, so it is called by reflection, and it raises
            ' AfterLabelEdit as when the user ends editing row 0.
            lv.GetType().GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {New LabelEditEventArgs(0, "Renamed.ttf")})
            Dim sNew As String = Path.Combine(sDir, "Sub", "Renamed.ttf")
            Assert.True(File.Exists(sNew))
            ' The renamed file stays in Sub, and the list entry's pFontFile now names the new
            ' path.
            Assert.Equal(sNew, c.EnumFontFolder.pFontList(CType(CType(lv.Items(0), BrightIdeasSoftware.OLVListItem).RowObject, cFontListviewItem).pFontListIndex).pFontFile)
        Finally
            W.Main.ctlFontFiles.pIncludeSubfoldersChecked = False
        End Try
    End Sub

End Class
