' Fills the sample-sheet options page with choices and lets the user pick a font for the page
' information text. When the control loads, it reads eight user quotes from the shared settings
' object once. It then adds the same fifteen entries to each of the four sample-text combo boxes:
' seven fixed samples first, then the eight quotes. The font button seeds a font dialog from the
' text box, and on OK it writes only the chosen family name back to that text box.
Namespace lorsarex
Public Class ctlOptionsTabSampleSheets

    ''' <summary>
    ''' Runs when the control loads; each quote setting is read once and reused for all four combo
    ''' boxes.
    ''' </summary>
    Private Sub ctlOptionsTabSampleSheets_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' With no global object there are no settings to read, so the combo boxes stay empty and
        ' the border keeps its designer value.
        If IsNothing(oGlobal) Then
            Exit Sub
        End If

        Dim strQuote1 As String = oGlobal.Settings.GetString(SettingKey.UserQuote1)
        Dim strQuote2 As String = oGlobal.Settings.GetString(SettingKey.UserQuote2)
        Dim strQuote3 As String = oGlobal.Settings.GetString(SettingKey.UserQuote3)
        Dim strQuote4 As String = oGlobal.Settings.GetString(SettingKey.UserQuote4)
        Dim strQuote5 As String = oGlobal.Settings.GetString(SettingKey.UserQuote5)
        Dim strQuote6 As String = oGlobal.Settings.GetString(SettingKey.UserQuote6)
        Dim strQuote7 As String = oGlobal.Settings.GetString(SettingKey.UserQuote7)
        Dim strQuote8 As String = oGlobal.Settings.GetString(SettingKey.UserQuote8)

        Me.BorderStyle = BorderStyle.None

        'Add sample text items to combobox
        cboSampleText1.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        ' The doubled quote inside the literal is Visual Basic's escape for one double-quote
        ' character in the sample.
        cboSampleText1.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText1.Items.Add("1234567890")
        cboSampleText1.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText1.Items.Add("@fontname")
        cboSampleText1.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText1.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        ' The user quotes are added after the seven fixed samples, so they sit at indices 7
        ' through 14 of the list.
        cboSampleText1.Items.Add(strQuote1)
        cboSampleText1.Items.Add(strQuote2)
        cboSampleText1.Items.Add(strQuote3)
        cboSampleText1.Items.Add(strQuote4)
        cboSampleText1.Items.Add(strQuote5)
        cboSampleText1.Items.Add(strQuote6)
        cboSampleText1.Items.Add(strQuote7)
        cboSampleText1.Items.Add(strQuote8)

        'Add sample text items to combobox
        cboSampleText2.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText2.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText2.Items.Add("1234567890")
        cboSampleText2.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText2.Items.Add("@fontname")
        cboSampleText2.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText2.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        cboSampleText2.Items.Add(strQuote1)
        cboSampleText2.Items.Add(strQuote2)
        cboSampleText2.Items.Add(strQuote3)
        cboSampleText2.Items.Add(strQuote4)
        cboSampleText2.Items.Add(strQuote5)
        cboSampleText2.Items.Add(strQuote6)
        cboSampleText2.Items.Add(strQuote7)
        cboSampleText2.Items.Add(strQuote8)

        'Add sample text items to combobox
        cboSampleText3.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText3.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText3.Items.Add("1234567890")
        cboSampleText3.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText3.Items.Add("@fontname")
        cboSampleText3.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText3.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        cboSampleText3.Items.Add(strQuote1)
        cboSampleText3.Items.Add(strQuote2)
        cboSampleText3.Items.Add(strQuote3)
        cboSampleText3.Items.Add(strQuote4)
        cboSampleText3.Items.Add(strQuote5)
        cboSampleText3.Items.Add(strQuote6)
        cboSampleText3.Items.Add(strQuote7)
        cboSampleText3.Items.Add(strQuote8)

        'Add sample text items to combobox
        cboSampleText4.Items.Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
        cboSampleText4.Items.Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText4.Items.Add("1234567890")
        cboSampleText4.Items.Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
        cboSampleText4.Items.Add("@fontname")
        cboSampleText4.Items.Add("The quick brown fox jumps over the lazy dogs.")
        cboSampleText4.Items.Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
        cboSampleText4.Items.Add(strQuote1)
        cboSampleText4.Items.Add(strQuote2)
        cboSampleText4.Items.Add(strQuote3)
        cboSampleText4.Items.Add(strQuote4)
        cboSampleText4.Items.Add(strQuote5)
        cboSampleText4.Items.Add(strQuote6)
        cboSampleText4.Items.Add(strQuote7)
        cboSampleText4.Items.Add(strQuote8)


    End Sub

    ''' <summary>
    ''' Opens a font picker and stores the chosen family name in the text box; size and style from
    ''' the dialog are not kept.
    ''' </summary>
    Private Sub cmdSamplePageInformationFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSamplePageInformationFont.Click
        Dim objFontDialog As New FontDialog
        Dim objFont As Font = Nothing
        Dim strFontName As String = ""

        ' The stored name is tried at a fixed 10-point size only to preselect it in the dialog.
        strFontName = txtSamplePageInformationFont.Text
        Try
            objFont = New Font(strFontName, 10)
        Catch ex As Exception
            objFont = Nothing
        End Try
        ' Vector and vertical fonts are hidden, and colour, effects and the Apply button are
        ' turned off.
        objFontDialog.AllowVectorFonts = False
        objFontDialog.AllowVerticalFonts = False
        objFontDialog.AllowScriptChange = True
        objFontDialog.ShowColor = False
        objFontDialog.ShowEffects = False
        objFontDialog.ShowApply = False
        objFontDialog.Font = objFont
        ' Cancel leaves the text box as it was; only OK replaces its contents.
        If objFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtSamplePageInformationFont.Text = objFontDialog.Font.Name
        End If
        ' Both the dialog and the seed font are released before leaving; the seed font is disposed
        ' only if it was created.
        objFontDialog.Dispose()
        If objFont IsNot Nothing Then objFont.Dispose()
        objFontDialog = Nothing
    End Sub

End Class
End Namespace
