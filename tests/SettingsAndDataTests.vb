Imports Xunit
Imports lorsarex

''' <summary>Settings as cGlobal keeps them, and the data resources that the lookups parse.</summary>
Public Class SettingsAndDataTests

    <Fact>
    Public Sub SettingWrittenIsReadByNewInstance()
        Dim s As New Settings(SettingDefaults.Values, True, Settings.ConfigType.User)
        s.AutoWrite = False                         ' as modMain does
        s.SetValue(SettingKey.OptionGridSize, 9)
        s.Write()                                   ' as modMain does at exit
        Dim r As New Settings(SettingDefaults.Values, True, Settings.ConfigType.User)
        Assert.Equal(9, r.GetInt(SettingKey.OptionGridSize, 4))
        r.SetValue(SettingKey.OptionGridSize, 6)    ' AutoWrite on: written back at once
        Assert.Equal(6, New Settings(SettingDefaults.Values, True, Settings.ConfigType.User).GetInt(SettingKey.OptionGridSize, 4))
    End Sub

    <Fact>
    Public Sub VendorListNamesKnownVendorId()
        Assert.Equal("Adobe", New cVendorList().GetVendorString("adbe"))
    End Sub

    <Fact>
    Public Sub UnicodeLookupNamesCharacters()
        Dim u As New cUnicodeLookup()
        Assert.Equal("Latin Capital Letter A", u.GetDescription("&h0041"))
        Assert.Equal("CJK Unified Ideograph", u.GetDescription("&h4e01"))
    End Sub

End Class
