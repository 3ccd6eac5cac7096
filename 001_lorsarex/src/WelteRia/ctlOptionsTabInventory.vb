' Fills four sample-text combo boxes on an options tab when the control loads. Each box gets the
' same fifteen entries: seven fixed strings followed by eight quotes read from the global
' settings. The quotes are read once into locals and then reused for every box, so all four lists
' match in content and order. Loading needs the shared oGlobal object to be set before the Load
' event fires; without it the boxes are not filled.
Option Explicit On
Option Strict On

Namespace WelteRia
Public Class ctlOptionsTabInventory
    Inherits ctlOptionsTabBase


    ''' <summary>
    ''' Nothing clears Items first, so each run of this handler appends another fifteen entries to
    ''' every box.
    ''' </summary>
    Private Sub ctlOptionsTabInventory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs before the oGlobal check, so the border is removed even when the lists are not
        ' filled.
        Me.BorderStyle = Windows.Forms.BorderStyle.None

        ' Without oGlobal there are no settings to read, so the handler stops here and the four
        ' boxes keep their existing items.
        If IsNothing(oGlobal) Then Exit Sub

        ' Each quote is looked up once and shared by all four boxes, so a later settings change
        ' does not show until the items are rebuilt.
        Dim userquote1 As String = oGlobal.Settings.GetString(SettingKey.UserQuote1)
        Dim userquote2 As String = oGlobal.Settings.GetString(SettingKey.UserQuote2)
        Dim userquote3 As String = oGlobal.Settings.GetString(SettingKey.UserQuote3)
        Dim userquote4 As String = oGlobal.Settings.GetString(SettingKey.UserQuote4)
        Dim userquote5 As String = oGlobal.Settings.GetString(SettingKey.UserQuote5)
        Dim userquote6 As String = oGlobal.Settings.GetString(SettingKey.UserQuote6)
        Dim userquote7 As String = oGlobal.Settings.GetString(SettingKey.UserQuote7)
        Dim userquote8 As String = oGlobal.Settings.GetString(SettingKey.UserQuote8)

        ' Position matters: indices 0 to 6 are the fixed samples and 7 to 14 map to UserQuote1
        ' through UserQuote8, so index 9 is UserQuote3.
        cboSampleText1.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText1.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText1.Items.Add("1234567890")
        cboSampleText1.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        ' This is added as literal text like every other entry; nothing in this handler replaces
        ' it.
        cboSampleText1.Items.Add("@fontname")
        cboSampleText1.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText1.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        ' Quotes are added even when two are equal or blank, because Items.Add accepts duplicates,
        ' so a box can show repeated or empty rows.
        cboSampleText1.Items.Add(userquote1)
        cboSampleText1.Items.Add(userquote2)
        cboSampleText1.Items.Add(userquote3)
        cboSampleText1.Items.Add(userquote4)
        cboSampleText1.Items.Add(userquote5)
        cboSampleText1.Items.Add(userquote6)
        cboSampleText1.Items.Add(userquote7)
        cboSampleText1.Items.Add(userquote8)

        ' These are the same fifteen entries in the same order as cboSampleText1, so an index
        ' means the same text in every box.
        cboSampleText2.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText2.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText2.Items.Add("1234567890")
        cboSampleText2.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText2.Items.Add("@fontname")
        cboSampleText2.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText2.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        cboSampleText2.Items.Add(userquote1)
        cboSampleText2.Items.Add(userquote2)
        cboSampleText2.Items.Add(userquote3)
        cboSampleText2.Items.Add(userquote4)
        cboSampleText2.Items.Add(userquote5)
        cboSampleText2.Items.Add(userquote6)
        cboSampleText2.Items.Add(userquote7)
        cboSampleText2.Items.Add(userquote8)

        cboSampleText3.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText3.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText3.Items.Add("1234567890")
        cboSampleText3.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText3.Items.Add("@fontname")
        cboSampleText3.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText3.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        cboSampleText3.Items.Add(userquote1)
        cboSampleText3.Items.Add(userquote2)
        cboSampleText3.Items.Add(userquote3)
        cboSampleText3.Items.Add(userquote4)
        cboSampleText3.Items.Add(userquote5)
        cboSampleText3.Items.Add(userquote6)
        cboSampleText3.Items.Add(userquote7)
        cboSampleText3.Items.Add(userquote8)

        cboSampleText4.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText4.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText4.Items.Add("1234567890")
        cboSampleText4.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText4.Items.Add("@fontname")
        cboSampleText4.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText4.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        cboSampleText4.Items.Add(userquote1)
        cboSampleText4.Items.Add(userquote2)
        cboSampleText4.Items.Add(userquote3)
        cboSampleText4.Items.Add(userquote4)
        cboSampleText4.Items.Add(userquote5)
        cboSampleText4.Items.Add(userquote6)
        cboSampleText4.Items.Add(userquote7)
        ' The last quote lands at index 14, which gives 15 items per box and 60 across the four
        ' boxes.
        cboSampleText4.Items.Add(userquote8)

    End Sub


End Class
End Namespace
