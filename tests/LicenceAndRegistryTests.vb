Imports Xunit
Imports lorsarex

''' <summary>The licence key check and the font registry that the Installed Fonts list reads.</summary>
Public Class LicenceAndRegistryTests

    <Fact>
    Public Sub WrongLicenceKeysAreRefused()
        Dim g As New cGlobal
        Assert.False(g.Registration.CheckCode("Test User", ""))
        Assert.False(g.Registration.CheckCode("Test User", "ABCD-1234-WRONG"))
        ' The right product segments with a checksum that does not add up.
        Assert.False(g.Registration.CheckCode("Test User", "PA80-08-0000-1"))
        Assert.False(g.IsRegistered)
    End Sub

    <Fact>
    Public Sub InstalledFontIsFoundInTheFontRegistryWithItsFile()
        Dim oEntry As cFontRegistryEntry = New cFontRegistry().FindByFontName("DejaVu Sans", eFontType.TrueType, New cATM())
        Assert.NotNull(oEntry)
        Assert.True(IO.File.Exists(oEntry.pValue))
        Assert.Null(New cFontRegistry().FindByFontName("No Such Font Here", eFontType.TrueType, New cATM()))
        ' A value with no file gets no entry; the fonts read after it are still found with their own file.
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts")
            k.SetValue("A Font Without File (TrueType)", "")
            Dim oFontRegistry As New cFontRegistry()
            k.DeleteValue("A Font Without File (TrueType)")
            For Each sName In {"DejaVu Sans", "DejaVu Sans Mono", "DejaVu Serif"}
                Assert.Equal(sName.Replace(" ", "") & ".ttf", IO.Path.GetFileName(oFontRegistry.FindByFontName(sName, eFontType.TrueType, New cATM()).pValue))
            Next
        End Using
    End Sub

End Class
