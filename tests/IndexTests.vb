Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports lorsarex.fontindex

''' <summary>The font index as the program fills and searches it.</summary>
Public Class IndexTests

    <Fact>
    Public Sub IndexerStoresFontsAndSearchFindsThem()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "idxtest")
        Directory.CreateDirectory(sDir)
        For Each f In {"DejaVuSans.ttf", "DejaVuSans-Bold.ttf", "DejaVuSerif.ttf"}
            File.Copy("/usr/share/fonts/truetype/dejavu/" & f, Path.Combine(sDir, f), True)
        Next
        ' A font whose OS/2 table is version 5, 100 bytes long, keeps its metrics.
        Dim b As Byte() = File.ReadAllBytes("/usr/share/fonts/truetype/liberation/LiberationSans-Bold.ttf")
        For i As Integer = 12 To 11 + 16 * (b(4) * 256 + b(5)) Step 16
            If Text.Encoding.ASCII.GetString(b, i, 4) = "OS/2" Then
                b(i + 15) = 100
                b((b(i + 9) * 256 + b(i + 10)) * 256 + b(i + 11) + 1) = 5
            End If
        Next
        File.WriteAllBytes(Path.Combine(sDir, "os2v5.ttf"), b)
        Dim idx As New cFontIndexer(False)
        Dim done As New Threading.ManualResetEvent(False)
        AddHandler idx.eIndexerStopped, Sub() done.Set()
        idx.pFontIndex.mEmptyFontfileTable()
        idx.pFolderList = New List(Of String) From {sDir}
        idx.mStart()
        Assert.True(done.WaitOne(60000))
        Dim c As New cFontIndexRow With {.FullFamilyName = "%dejavu sans%"}
        c.IsBold = True
        Dim r = idx.pFontIndex.mFind(New ArrayList From {c}, cFontIndex.eAndOr.And)
        Assert.Equal({"dejavusans-bold.ttf"}, r.Select(Function(x) x.FileName.ToLower))
        Assert.Equal(700, idx.pFontIndex.mFind(Path.Combine(sDir, "os2v5.ttf"), False, False).Weight)
        ' A font changed on disk is stored with its new stamp, so the next pass leaves it.
        Dim sBold As String = Path.Combine(sDir, "DejaVuSans-Bold.ttf")
        File.SetLastWriteTime(sBold, New Date(2020, 1, 2, 3, 4, 5))
        idx.mFindFile(sBold, False, False, False)
        Assert.Equal(New Date(2020, 1, 2, 3, 4, 5), idx.pFontIndex.mFind(sBold, False, False).FileStamp)
    End Sub

    <Fact>
    Public Sub SearchCriterionOpensWithTheValueBoxOfItsCriterion()
        ' A criterion row as the Search tab adds it opens on Font Name, typed into a text box.
        Dim f As New Form
        Dim crit As New ctlFontSearchCriteria(False)
        f.Controls.Add(crit)
        f.Show()
        Assert.True(crit.Controls.OfType(Of TextBox)().Single().Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub WatcherIndexesAChangedFontThatAReaderHasOpen()
        ' The watcher waits for a font's writer, not for its readers, and shuts none of them out: the list and
        ' the index read a new font in a group while the watcher looks at it.
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "watchtest")
        Directory.CreateDirectory(sDir)
        Dim sFile As String = Path.Combine(sDir, "DejaVuSans.ttf")
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf", sFile, True)
        Dim idx As New cFontIndexer(False)
        Dim done As New Threading.ManualResetEvent(False)
        AddHandler idx.eRecordCountChange, Sub() done.Set()
        idx.pFolderList = New List(Of String) From {sDir}
        Using New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            File.SetLastWriteTime(sFile, Now)
            Assert.True(done.WaitOne(5000))
        End Using
        SyncLock idx.pFontIndex
            Assert.Equal("DejaVu Sans", idx.pFontIndex.mFind(sFile, False, False).FullFamilyName)
        End SyncLock
    End Sub

End Class
