' Sets up an options tab that fills four sample-text combo boxes and lets the user pick a catalog
' information font. On load, eight user quotes are read through oGlobal.Settings and added after
' seven fixed sample strings in every combo box. The font button opens a FontDialog seeded from
' the name already in the text box, and writes back only the chosen font's name, so the text box
' remains the one place that font choice lives.
Imports System.Windows.Forms

Namespace lorsarex
Public Class ctlOptionsTabInventory

    Private Sub ctlOptionsTabInventory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BorderStyle = BorderStyle.None

        Dim sQuote1 As String
        Dim sQuote2 As String
        Dim sQuote3 As String
        Dim sQuote4 As String
        Dim sQuote5 As String
        Dim sQuote6 As String
        Dim sQuote7 As String
        Dim sQuote8 As String


        ' When oGlobal is Nothing, no settings are read and all four combo boxes stay empty,
        ' because every Add call sits inside this check.
        If IsNothing(oGlobal) = False Then
            sQuote1 = oGlobal.Settings.GetString(SettingKey.UserQuote1)
            sQuote2 = oGlobal.Settings.GetString(SettingKey.UserQuote2)
            sQuote3 = oGlobal.Settings.GetString(SettingKey.UserQuote3)
            sQuote4 = oGlobal.Settings.GetString(SettingKey.UserQuote4)
            sQuote5 = oGlobal.Settings.GetString(SettingKey.UserQuote5)
            sQuote6 = oGlobal.Settings.GetString(SettingKey.UserQuote6)
            sQuote7 = oGlobal.Settings.GetString(SettingKey.UserQuote7)
            sQuote8 = oGlobal.Settings.GetString(SettingKey.UserQuote8)

            ' Each combo box receives the same 15 entries in the same order: the seven fixed
            ' samples at indices 0 to 6, then quotes 1 to 8 at indices 7 to 14. The four blocks
            ' are identical, so a given index means the same text in every combo box, and a change
            ' to one list should be repeated in the other three.
            With Me.cboSampleText1.Items
                .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
                .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("1234567890")
                .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("@fontname")
                .Add("The quick brown fox jumps over the lazy dogs.")
                .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
                .Add(sQuote1)
                .Add(sQuote2)
                .Add(sQuote3)
                .Add(sQuote4)
                .Add(sQuote5)
                .Add(sQuote6)
                .Add(sQuote7)
                .Add(sQuote8)
            End With

            With Me.cboSampleText2.Items
                .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
                .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("1234567890")
                .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("@fontname")
                .Add("The quick brown fox jumps over the lazy dogs.")
                .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
                .Add(sQuote1)
                .Add(sQuote2)
                .Add(sQuote3)
                .Add(sQuote4)
                .Add(sQuote5)
                .Add(sQuote6)
                .Add(sQuote7)
                .Add(sQuote8)

            End With

            With Me.cboSampleText3.Items
                .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
                .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("1234567890")
                .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("@fontname")
                .Add("The quick brown fox jumps over the lazy dogs.")
                .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
                .Add(sQuote1)
                .Add(sQuote2)
                .Add(sQuote3)
                .Add(sQuote4)
                .Add(sQuote5)
                .Add(sQuote6)
                .Add(sQuote7)
                .Add(sQuote8)
            End With

            With Me.cboSampleText4.Items
                .Add("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz")
                .Add("1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("1234567890")
                .Add("~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./")
                .Add("@fontname")
                .Add("The quick brown fox jumps over the lazy dogs.")
                .Add("Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua.")
                .Add(sQuote1)
                .Add(sQuote2)
                .Add(sQuote3)
                .Add(sQuote4)
                .Add(sQuote5)
                .Add(sQuote6)
                .Add(sQuote7)
                .Add(sQuote8)
            End With

        End If

    End Sub

    Private Sub cmdCatalogInformationFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCatalogInformationFont.Click
        ' Have the user select the catalog information font
        Dim oFontDialog As New FontDialog
        Dim oTmp As System.Drawing.Font = Nothing
        Dim sFontName As String = ""
        ' The name currently in the text box is used to preselect a font in the dialog.
        sFontName = Me.txtCatalogInformationFont.Text
        ' A 10-point font is built only to give the dialog a starting selection. If building it
        ' throws, oTmp stays Nothing and the dialog opens with no preset font.
        Try
            oTmp = New Font(sFontName, 10)
        Catch ex As Exception
            oTmp = Nothing
        End Try
        ' The dialog is limited to choosing a typeface, with no colour, effects or Apply button.
        ' Any size or style the user picks is discarded, because only the font's name is read
        ' back.
        oFontDialog.AllowVectorFonts = False
        oFontDialog.AllowVerticalFonts = False
        oFontDialog.AllowScriptChange = True
        oFontDialog.ShowColor = False
        oFontDialog.ShowEffects = False
        oFontDialog.ShowApply = False
        oFontDialog.Font = oTmp
        ' Only OK updates the text box. If the user cancels, the previous name is kept unchanged.
        If oFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Get font name
            Me.txtCatalogInformationFont.Text = oFontDialog.Font.Name
        End If
        ' The seed font is disposed here, after the dialog has closed. This is safe because only
        ' the chosen font's name string was copied to the text box, not the Font object itself.
        If oTmp IsNot Nothing Then oTmp.Dispose()
        oFontDialog.Dispose()
        oFontDialog = Nothing
    End Sub
End Class
End Namespace
