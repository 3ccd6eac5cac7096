Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports lorsarex

''' <summary>The main window, started as modMain.main starts it, with a Font Files folder of a few fonts open.</summary>
Public Class MainWindowFixture
    Implements IDisposable

    Public ReadOnly Main As frmMain
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "menujobs")
    Private ReadOnly _PostsBefore As Control

    Public Sub New()
        EnsureGlobals()
        _PostsBefore = PostsTo()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        For Each f In {"dejavu/DejaVuSans.ttf", "dejavu/DejaVuSans-Bold.ttf", "dejavu/DejaVuSansMono.ttf",
                       "liberation/LiberationMono-Bold.ttf", "liberation/LiberationSerif-Regular.ttf"}
            File.Copy("/usr/share/fonts/truetype/" & f, Path.Combine(Folder, Path.GetFileName(f)))
        Next
        NoFontInCharacterMap()
        Dim oSplash As New frmSplash
        Main = New frmMain(New cLogger("log_test.txt", True, True, "Test log"), oSplash)
        oSplash.Owner = Main
        Main.Show()
        Pump(Function() Main.oStatus.State <> StatusBarState.ReadingInstalledFonts)
    End Sub

    ''' <summary>
    ''' ctlCharMap keeps the loaded font in Shared fields, and the main window's designer sets the map's value size to 0
    ''' before a font is loaded: a second main window in this process starts, as the first did, with no font loaded.
    ''' </summary>
    Private Shared Sub NoFontInCharacterMap()
        GetType(ctlCharMap).GetField("_LogFont", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Mono's WinForms hands each posted call (the end of a BackgroundWorker, such as a folder read) to one control, made
    ''' on the first thread that made a control. xunit may run a test class on another thread than the classes before it,
    ''' and nothing pumps that first thread's messages any more: the posts are sent to pControl, by default one made on
    ''' this thread, whose messages Pump handles, as the program's one thread does. The control they went to before is returned.
    ''' </summary>
    Public Shared Function PostsTo(Optional ByVal pControl As Control = Nothing) As Control
        If pControl Is Nothing Then
            pControl = New Control
            pControl.CreateControl()
        End If
        Dim f As Reflection.FieldInfo = GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim oBefore As Control = CType(f.GetValue(Nothing), Control)
        f.SetValue(Nothing, pControl)
        Return oBefore
    End Function

    ''' <summary>Pumps messages until pDone holds or the time is up.</summary>
    Public Shared Sub Pump(ByVal pDone As Func(Of Boolean), Optional ByVal pMs As Integer = 20000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until pDone() OrElse sw.ElapsedMilliseconds > pMs
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Shows the Font Files tab, or the Font Groups tab, on a folder chosen in its folder tree.</summary>
    Public Function ShowFolder(ByVal pTab As Integer, ByVal pPath As String, ByVal pCount As Integer) As ctlFontFiles
        Main.tabFonts.SelectedIndex = pTab
        Dim c As ctlFontFiles = If(pTab = 1, Main.ctlFontFiles, Main.ctlFontGroups)
        ' The tab first reads the folder that it showed last; the folder is chosen once that read is done.
        Dim fIdle As Func(Of Boolean) = Function() Main.oStatus.State <> StatusBarState.ReadingFontFiles
        Pump(fIdle)
        c.lvTree.SelectNode(pPath, True)
        Pump(Function() fIdle() AndAlso c.ctlFLV.lv.Items.Count = pCount AndAlso c.pCurrentPath = pPath)
        Assert.Equal(pCount, c.ctlFLV.lv.Items.Count)
        Return c
    End Function

    ''' <summary>Clicks a menu item (Nothing: closes the window); each step answers, in turn, the next window that opens.</summary>
    Public Sub Click(ByVal pItem As ToolStripItem, ParamArray pSteps As Action(Of Form)())
        Dim nStep As Integer = 0, oLast As Form = Nothing, sFault As String = Nothing
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault()
                               If f Is Nothing OrElse f Is Main OrElse f Is oLast OrElse Not f.Visible Then Return
                               oLast = f
                               nStep += 1
                               ' Run outside the tick: a step may open the next modal window. A fault, or a window
                               ' that no step expects, closes the window.
                               Dim a As Action(Of Form) = If(nStep > pSteps.Length, Nothing, pSteps(nStep - 1))
                               f.BeginInvoke(Sub()
                                                 Try
                                                     a(f)
                                                 Catch ex As Exception
                                                     sFault = ex.ToString()
                                                     f.Close()
                                                 End Try
                                             End Sub)
                           End Sub
        t.Start()
        If pItem Is Nothing Then Main.Close() Else pItem.PerformClick()
        t.Stop()
        Assert.Equal(pSteps.Length, nStep)
        Assert.Null(sFault)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing an unregistered copy shows the licence notice, modal.
        Click(Nothing, Sub(f) f.Close())
        NoFontInCharacterMap()
        PostsTo(_PostsBefore)
    End Sub
End Class

''' <summary>Menu jobs on the main window's font lists: save / copy the list, select, copy to a font group, the registry editor.</summary>
Public Class MenuJobTests
    Implements IClassFixture(Of MainWindowFixture)

    Private ReadOnly W As MainWindowFixture
    Private ReadOnly Rows As String() = {"DejaVu Sans|TrueType|DejaVuSans.ttf", "DejaVu Sans Bold|TrueType|DejaVuSans-Bold.ttf",
        "DejaVu Sans Mono|TrueType|DejaVuSansMono.ttf", "Liberation Mono Bold|TrueType|LiberationMono-Bold.ttf",
        "Liberation Serif|TrueType|LiberationSerif-Regular.ttf"}

    Public Sub New(ByVal pFixture As MainWindowFixture)
        W = pFixture
    End Sub

    Private Shared Function Names(ByVal pItems As IEnumerable) As String()
        Return pItems.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub SavedAndCopiedFontListsHoldTheRowsInTheChosenForm()
        W.ShowFolder(1, W.Folder, 5)
        Dim s As Settings = oGlobal.Settings
        s.SetValue(SettingKey.cflFields, "Name,Font Type,Font File")
        s.SetValue(SettingKey.cflDelimiter, 44)
        s.SetValue(SettingKey.cflHeaderRow, False)
        s.SetValue(SettingKey.cflFullPath, False)
        Dim sFile As String = Path.Combine(W.Folder, "list.txt")
        ' File > Save Font List: tab and header chosen, then the file named in the save dialog.
        W.Click(W.Main.mnuFileSaveFontListTS,
                Sub(f)
                    Dim d As frmCopyFontListNew = CType(f, frmCopyFontListNew)
                    d.rdoTab.Checked = True
                    d.chkHeader.Checked = True
                    d.cmdOK.PerformClick()
                End Sub,
                Sub(f)
                    f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                    CType(f.AcceptButton, Button).PerformClick()
                End Sub,
                Sub(f) f.Close())
        Dim aLines As String() = File.ReadAllLines(sFile)
        Assert.Equal({"Uninstalled Fonts", W.Folder}, aLines.Take(2))
        Assert.Equal({"Name|Font Type|Font File"}.Concat(Rows).Select(Function(r) r.Replace("|", vbTab)),
                     aLines.SkipWhile(Function(l) Not l.StartsWith("---")).Skip(1).Where(Function(l) l.Length > 0))
        ' Edit > Copy Font List: comma, no header, to the clipboard.
        W.Click(W.Main.mnuEditCopyFontList,
                Sub(f)
                    Dim d As frmCopyFontListNew = CType(f, frmCopyFontListNew)
                    d.rdoComma.Checked = True
                    d.chkHeader.Checked = False
                    d.cmdOK.PerformClick()
                End Sub,
                Sub(f) f.Close())
        Assert.Equal(String.Join(vbCrLf, Rows).Replace("|", ",") & vbCrLf, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub SelectMenuSelectsTheFontsOfAStyleFormatAndFamily()
        Dim lv As ListView = W.ShowFolder(1, W.Folder, 5).ctlFLV.lv
        W.Click(W.Main.mnuSelectStyleBold)
        Assert.Equal({"DejaVu Sans Bold", "Liberation Mono Bold"}, Names(lv.SelectedItems))
        W.Click(W.Main.mnuSelectFamilyMonospaced)
        Assert.Equal({"DejaVu Sans Mono", "Liberation Mono Bold"}, Names(lv.SelectedItems))
        W.Click(W.Main.mnuSelectFileFormatTrueType)
        Assert.Equal(5, lv.SelectedItems.Count)
    End Sub

    <Fact>
    Public Sub OptionsStyleTheMenusAfterTheMenuStyleAndTheToolbarAfterTheToolbarStyle()
        ' Flat menus and an Office style toolbar, applied as Tools > Options applies them on OK.
        oGlobal.Settings.SetValue(SettingKey.MenuStyle, CInt(eToolstripStyle.Flat))
        oGlobal.Settings.SetValue(SettingKey.ToolbarStyle, CInt(eToolstripStyle.Professional))
        SetMenuToolbarStyle(W.Main)
        Assert.Same(oGlobal.ToolStrip_RendererFlat, W.Main.mnuStrip.Renderer)
        Assert.Same(oGlobal.ToolStrip_RendererFlat, W.Main.ctlFontFiles.mnuContext.Renderer)
        Assert.Equal(ToolStripRenderMode.Professional, W.Main.ToolStrip1.RenderMode)
    End Sub

    <Fact>
    Public Sub UninstallOfTheTopFontSelectsTheFontBelowItNext()
        Dim lv As ListView = W.ShowFolder(1, W.Folder, 5).ctlFLV.lv
        lv.SelectedItems.Clear()
        lv.Items(0).Selected = True
        Assert.Equal(1, modListView.SelectClosestUnselectedItem(lv).Index)
    End Sub

    ''' <summary>Edit > Copy to Font Group of the selected fonts into a new, empty group; the group's folder.</summary>
    Private Function CopySelectedToNewGroup(ByVal pName As String) As String
        Dim sGroup As String = Path.Combine(oGlobal.FontGroupFolder, pName)
        If Directory.Exists(sGroup) Then Directory.Delete(sGroup, True)
        Directory.CreateDirectory(sGroup)
        W.Click(W.Main.mnuEditCopyToFontGroup,
                Sub(f)
                    Dim d As frmAddtoFontGroup = CType(f, frmAddtoFontGroup)
                    d.lvFolder.SelectNode(sGroup, True)
                    d.cmdOK.PerformClick()
                End Sub,
                Sub(f) f.Close())
        Return sGroup
    End Function

    <Fact>
    Public Sub CopyToFontGroupCopiesTheChosenFontsIntoTheGroup()
        Dim lv As ListView = W.ShowFolder(1, W.Folder, 5).ctlFLV.lv
        lv.SelectedItems.Clear()
        lv.Items(0).Selected = True
        lv.Items(3).Selected = True
        Dim sGroup As String = CopySelectedToNewGroup("Menu Test Group")
        Assert.Equal({"DejaVuSans.ttf", "LiberationMono-Bold.ttf"}, Directory.GetFiles(sGroup).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
        Assert.Equal({"DejaVu Sans", "Liberation Mono Bold"}, Names(W.ShowFolder(2, sGroup, 2).ctlFLV.lv.Items))
    End Sub

    <Fact>
    Public Sub CopyToFontGroupCopiesTheSelectedInstalledFonts()
        W.Main.tabFonts.SelectedIndex = 0
        Dim lv As ListView = W.Main.ctlInstalledFonts.ctlFLV.lv
        MainWindowFixture.Pump(Function() lv.FindItemWithText("DejaVu Sans Mono") IsNot Nothing)
        For Each i As ListViewItem In lv.Items
            i.Selected = i.Text = "DejaVu Sans" OrElse i.Text = "DejaVu Sans Mono"
        Next
        Dim sGroup As String = CopySelectedToNewGroup("Menu Test Installed")
        Assert.Equal({"DejaVuSans.ttf", "DejaVuSansMono.ttf"}, Directory.GetFiles(sGroup).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
        Assert.Equal({"DejaVu Sans", "DejaVu Sans Mono"}, Names(W.ShowFolder(2, sGroup, 2).ctlFLV.lv.Items))
        Directory.Delete(sGroup, True)
    End Sub

    ''' <summary>Tools > Font Registry Editor: a Fonts value for a missing file, chosen and deleted, Yes; closing tells of the change. The status it showed.</summary>
    Private Function DeleteMissingInRegistryEditor(ByVal pGhost As String) As String
        Const FONTS_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(FONTS_KEY)
            k.SetValue(pGhost, "/nonexistent/MenuTestGhost.ttf")
        End Using
        Dim sStatus As String = Nothing
        W.Click(W.Main.mnuToolsRegistryEditor,
                Sub(f)
                    Dim d As frmRegistry = CType(f, frmRegistry)
                    ' The list is read in the background; its progress bar shows until the read ends.
                    MainWindowFixture.Pump(Function() d.lvRegistry.FindItemWithText(pGhost) IsNot Nothing AndAlso Not d.tsProgress.Visible)
                    For Each i As ListViewItem In d.lvRegistry.Items.Cast(Of ListViewItem).Where(Function(x) x.Text = pGhost).ToList()
                        sStatus = i.SubItems(frmRegistry.eCol.Status).Text
                        i.Selected = True
                        d.cmdDelete.PerformClick()
                    Next
                    d.cmdOK.PerformClick()
                End Sub,
                Sub(f) f.AcceptButton.PerformClick(),
                Sub(f) f.Close())
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(FONTS_KEY)
            Assert.Null(k.GetValue(pGhost))
        End Using
        Return sStatus
    End Function

    <Fact>
    Public Sub RegistryEditorMarksAMissingFileAndDeletesItsEntry()
        Assert.Equal("File missing", DeleteMissingInRegistryEditor("Menu Test Ghost (TrueType)"))
    End Sub

    <Fact>
    Public Sub RegistryEditorRefreshedTwiceExportsARegFile()
        Const FONTS_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
        Dim sFile As String = Path.Combine(W.Folder, "fonts.reg")
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(FONTS_KEY)
            k.SetValue("Menu Test ""Quoted"" (TrueType)", "C:\Fonts\MenuTest.ttf")
        End Using
        Try
            W.Click(W.Main.mnuToolsRegistryEditor,
                    Sub(f)
                        Dim d As frmRegistry = CType(f, frmRegistry)
                        MainWindowFixture.Pump(Function() d.lblSummary.Text.Contains("entries"))
                        ' Refresh clicked again while the read that the first click started still runs.
                        d.lblSummary.Text = ""
                        d.cmdRefresh.PerformClick()
                        d.cmdRefresh.PerformClick()
                        MainWindowFixture.Pump(Function() d.lblSummary.Text.Contains("entries"))
                        d.cmdExportREG.PerformClick()
                        d.cmdOK.PerformClick()
                    End Sub,
                    Sub(f)
                        f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                        CType(f.AcceptButton, Button).PerformClick()
                    End Sub)
        Finally
            Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(FONTS_KEY, True)
                k.DeleteValue("Menu Test ""Quoted"" (TrueType)")
            End Using
        End Try
        Dim aLines As String() = File.ReadAllLines(sFile)
        Assert.Equal({"Windows Registry Editor Version 5.00", "", "[HKEY_LOCAL_MACHINE\" & FONTS_KEY & "]"}, aLines.Take(3))
        Assert.Contains("""Menu Test \""Quoted\"" (TrueType)""=""C:\\Fonts\\MenuTest.ttf""", aLines)
    End Sub

    <Fact>
    Public Sub RegistryEditorChangeWithInstalledFontsActiveReadsEachInstalledFontOnce()
        W.Main.tabFonts.SelectedIndex = 0
        Dim fIdle As Func(Of Boolean) = Function() W.Main.oStatus.State <> StatusBarState.ReadingInstalledFonts
        MainWindowFixture.Pump(fIdle)
        DeleteMissingInRegistryEditor("Menu Test Ghost Installed (TrueType)")
        MainWindowFixture.Pump(fIdle)
        ' Each row names its own entry in the font list, and no font has two rows.
        Dim oList = W.Main.ctlInstalledFonts.EnumFonts.pFontList
        Dim aRows As cFontListviewItem() = W.Main.ctlInstalledFonts.ctlFLV.lv.Items.Cast(Of BrightIdeasSoftware.OLVListItem).Select(Function(i) CType(i.RowObject, cFontListviewItem)).ToArray()
        Assert.Equal(oList.Count, aRows.Length)
        Assert.All(aRows, Sub(r) Assert.Equal(oList(r.pFontListIndex).pFullName, r.pFullName))
        Assert.Equal(aRows.Length, aRows.Select(Function(r) r.pFullName).Distinct().Count())
    End Sub

End Class
