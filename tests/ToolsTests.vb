Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports lorsarex

''' <summary>Tools and Help: the Options dialog's pages, and what is handed to the host to open.</summary>
Public Class ToolsTests

    <Fact>
    Public Sub OptionsPageShowsItsControls()
        EnsureGlobals()
        Dim bInPage As Boolean = False, bBandHidden As Boolean = False, nPages As Integer = 0, nLines As Integer() = Nothing
        Using f As New frmOptions
            ' As Tools > Options opens it: modal, in the General mode.
            f.pOptionsMode = eOptionsMode.General
            Dim t As New Timer With {.Interval = 500}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   nPages = f.lstOptions.Items.Count
                                   f.lstOptions.SelectedIndex = 1
                                   Application.DoEvents()
                                   ' The page's controls sit in the page's own window, and the base caption band is hidden.
                                   bInPage = f.ctlTabFontViewing.grpGeneral.Parent.Handle = f.ctlTabFontViewing.Handle
                                   bBandHidden = Not f.ctlTabFontViewing.AlphaGradientPanel1.Visible
                                   ' Each sample text list holds its 15 lines once, though Mono recreates the pages' windows.
                                   nLines = {f.ctlFontCatalog.cboSampleText1.Items.Count, f.ctlSampleSheets.cboSampleText4.Items.Count}
                                   f.Close()
                               End Sub
            ' Load pumps messages itself, so the check starts once the dialog is shown.
            AddHandler f.Shown, Sub() t.Start()
            f.ShowDialog()
        End Using
        Assert.Equal(8, nPages)
        Assert.True(bInPage)
        Assert.True(bBandHidden)
        Assert.Equal({15, 15}, nLines)
    End Sub

    <Fact>
    Public Sub WebPagesAndFoldersAreHandedToTheHost()
        ' A host opener of the test's own on PATH records what it is asked to open.
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "hosttest")
        Directory.CreateDirectory(sDir)
        Dim sLog As String = Path.Combine(sDir, "opened.log")
        File.Delete(sLog)
        File.WriteAllText(Path.Combine(sDir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$*"" >> """ & sLog & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(sDir, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", sDir & ":" & Environment.GetEnvironmentVariable("PATH"))
        lorsarex.modUtility.LaunchURL("http://example.test/faq#a")
        lorsarex.modUtility.RunApplication(sDir, ProcessWindowStyle.Normal)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While (Not File.Exists(sLog) OrElse File.ReadAllLines(sLog).Length < 2) AndAlso sw.ElapsedMilliseconds < 10000
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal({"http://example.test/faq#a", sDir}, File.ReadAllLines(sLog).OrderBy(Function(x) x.Length).Reverse().ToArray())
    End Sub

    <Fact>
    Public Sub ScreensOpenWithTheirResources()
        EnsureGlobals()
        ' Each reads its images and texts through its resources; About also joins the global texts.
        For Each f As Form In New Form() {New frmShareware(frmShareware.LicenseDisplayMode.InApplication), New frmSharewarePrint,
                                         New frmRegistry, New frmRegistryEdit, New frmAbout, New frmExpired, New frmEnterCode,
                                         New lorsarex.fontindex.frmIndex(oGlobal.pFontIndexOptions)}
            f.Show()
            Application.DoEvents()
            f.Close()
            f.Dispose()
        Next
    End Sub

End Class
