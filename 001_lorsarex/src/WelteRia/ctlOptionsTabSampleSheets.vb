' Fills four sample-text combo boxes when the options tab loads, giving each box the same list:
' seven built-in sample strings followed by eight user quotes read from the global settings. Every
' box ends up with fifteen entries in the same order, so one index picks the same text in any box.
' The quotes are read once and then reused for all four lists.
Namespace WelteRia
Public Class ctlOptionsTabSampleSheets
    Private Sub ctlOptionsTabSampleSheets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without the global object there are no settings to read, so the method returns before
        ' adding anything and all four combo boxes stay empty.
        If IsNothing(oGlobal) Then Exit Sub
        'User Quotes
        Dim UserQuote1, UserQuote2, UserQuote3, UserQuote4, UserQuote5, UserQuote6, UserQuote7, UserQuote8 As String
        ' All eight quotes are read before any list is filled, so every box gets the same values.
        UserQuote1 = oGlobal.Settings.GetString(SettingKey.UserQuote1)
        UserQuote2 = oGlobal.Settings.GetString(SettingKey.UserQuote2)
        UserQuote3 = oGlobal.Settings.GetString(SettingKey.UserQuote3)
        UserQuote4 = oGlobal.Settings.GetString(SettingKey.UserQuote4)
        UserQuote5 = oGlobal.Settings.GetString(SettingKey.UserQuote5)
        UserQuote6 = oGlobal.Settings.GetString(SettingKey.UserQuote6)
        UserQuote7 = oGlobal.Settings.GetString(SettingKey.UserQuote7)
        UserQuote8 = oGlobal.Settings.GetString(SettingKey.UserQuote8)
        ' Entries are appended, not replaced; the built-in texts take indexes 0 to 6 and the user
        ' quotes take indexes 7 to 14.
        With cboSampleText1.Items
            .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
            ' In Visual Basic a doubled quote inside a string literal stands for one double-quote
            ' character.
            .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("1234567890")
            .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            ' The text is added exactly as written, like the other built-in samples.
            .Add("@fontname")
            .Add("The quick brown fox jumps over the lazy dogs.")
            .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
            ' Each quote is added as read, with no check for an empty value, so a blank setting
            ' still takes its slot and keeps later indexes in line.
            .Add(UserQuote1)
            .Add(UserQuote2)
            .Add(UserQuote3)
            .Add(UserQuote4)
            .Add(UserQuote5)
            .Add(UserQuote6)
            .Add(UserQuote7)
            .Add(UserQuote8)

        End With
        ' The list matches the first box's list entry for entry; if you change one list, change
        ' all four in the same way.
        With cboSampleText2.Items
            .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
            .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("1234567890")
            .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("@fontname")
            .Add("The quick brown fox jumps over the lazy dogs.")
            .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
            .Add(UserQuote1)
            .Add(UserQuote2)
            .Add(UserQuote3)
            .Add(UserQuote4)
            .Add(UserQuote5)
            .Add(UserQuote6)
            .Add(UserQuote7)
            .Add(UserQuote8)
        End With
        ' The third box gets the same fifteen entries.
        With cboSampleText3.Items
            .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
            .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("1234567890")
            .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("@fontname")
            .Add("The quick brown fox jumps over the lazy dogs.")
            .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
            .Add(UserQuote1)
            .Add(UserQuote2)
            .Add(UserQuote3)
            .Add(UserQuote4)
            .Add(UserQuote5)
            .Add(UserQuote6)
            .Add(UserQuote7)
            .Add(UserQuote8)

        End With
        ' The fourth box gets the same fifteen entries.
        With cboSampleText4.Items
            .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
            .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("1234567890")
            .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
            .Add("@fontname")
            .Add("The quick brown fox jumps over the lazy dogs.")
            .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
            .Add(UserQuote1)
            .Add(UserQuote2)
            .Add(UserQuote3)
            .Add(UserQuote4)
            .Add(UserQuote5)
            .Add(UserQuote6)
            .Add(UserQuote7)
            .Add(UserQuote8)

        End With
    End Sub
End Class
End Namespace
