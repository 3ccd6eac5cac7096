Imports System.Windows.Forms
Imports Xunit
Imports lorsarex

''' <summary>The program's start, as modMain.main joins it, behind the licence check.</summary>
Public Class StartupTests

    <Fact>
    Public Sub MainWindowOpensWithTheInstalledFonts()
        EnsureGlobals()
        Dim oPostsBefore As Control = MainWindowFixture.PostsTo()
        ' modMain ends before this for an expired copy: the main window is only built behind the check.
        Assert.False(oGlobal.IsExpired)
        Dim oSplash As New frmSplash
        Dim oMain As New frmMain(New cLogger("log_test.txt", True, True, "Test log"), oSplash)
        oSplash.Owner = oMain
        oMain.Show()
        ' The Installed Fonts list is read in the background: wait for the read's end.
        MainWindowFixture.Pump(Function() oMain.oStatus.State <> StatusBarState.ReadingInstalledFonts)
        Assert.Equal(4, oMain.tabFonts.TabCount)
        Assert.Equal(7, oMain.tabMain.TabCount)
        ' The Installed Fonts list shows the fonts of this machine.
        Assert.True(oMain.ctlInstalledFonts.ctlFLV.lv.Items.Count > 0)
        ' Closing an unregistered copy shows the licence notice, modal: answer it.
        Dim t As New Timer With {.Interval = 500}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If TypeOf f Is frmShareware Then f.Close()
                               Next
                           End Sub
        t.Start()
        oMain.Close()
        t.Stop()
        MainWindowFixture.PostsTo(oPostsBefore)
    End Sub

End Class
