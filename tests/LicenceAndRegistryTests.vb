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
    End Sub

End Class
