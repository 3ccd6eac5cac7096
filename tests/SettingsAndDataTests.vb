Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports lorsarex

''' <summary>Settings as cGlobal keeps them, and the data resources that the lookups parse.</summary>
Public Class SettingsAndDataTests

    ''' <summary>
    ''' Both instances are built with the same arguments, so the second one reads the store the
    ''' first one wrote. With AutoWrite off, the value 9 only reaches that store through Write. If
    ''' it did not, GetInt would return the default 4 that is passed to it.
    ''' </summary>
    <Fact>
    Public Sub SettingWrittenIsReadByNewInstance()
        Dim s As New Settings(SettingDefaults.Values, True, Settings.ConfigType.User)
        s.AutoWrite = False                         ' as modMain does
        s.SetValue(SettingKey.OptionGridSize, 9)
        s.Write()                                   ' as modMain does at exit
        Dim r As New Settings(SettingDefaults.Values, True, Settings.ConfigType.User)
        Assert.Equal(9, r.GetInt(SettingKey.OptionGridSize, 4))
        r.SetValue(SettingKey.OptionGridSize, 6)    ' AutoWrite on: written back at once
        ' A third fresh instance reads 6 rather than the earlier 9, which proves that SetValue
        ' alone stored the new value.
        Assert.Equal(6, New Settings(SettingDefaults.Values, True, Settings.ConfigType.User).GetInt(SettingKey.OptionGridSize, 4))
    End Sub

    <Fact>
    Public Sub VendorListNamesKnownVendorId()
        Assert.Equal("Adobe", New cVendorList().GetVendorString("adbe"))
    End Sub

    <Fact>
    Public Sub UnicodeLookupNamesCharacters()
        Dim u As New cUnicodeLookup()
        ' Codes are passed as hexadecimal strings with the &h prefix. For 4E01 the expected text
        ' is a general ideograph name rather than a name of its own.
        Assert.Equal("Latin Capital Letter A", u.GetDescription("&h0041"))
        Assert.Equal("CJK Unified Ideograph", u.GetDescription("&h4e01"))
    End Sub

    <Fact>
    Public Sub OptionsShowSavedParagraphWithItsLineBreaks()
        EnsureGlobals()
        ' The paragraph setting is global and persisted, so its prior value is kept and put back
        ' once both dialog passes end.
        Dim sOld As String = oGlobal.Settings.GetString(SettingKey.SampleParagraph1)
        Dim sShown As String = Nothing
        ' Save a two-line paragraph with OK, then open the dialog again as Tools > Options does.
        For Each bSave As Boolean In {True, False}
            ' The first pass types a two-line paragraph and saves it with OK. The second pass
            ' opens a new dialog and only reads the box, so the line break must survive saving and
            ' reloading.
            Using f As New frmOptions
                f.pOptionsMode = eOptionsMode.General
                ' The handler runs on Shown, after loading, so the text set or read here is what
                ' the loaded dialog holds. ShowDialog returns once OK or Close ends it.
                AddHandler f.Shown, Sub()
                                        If bSave Then
                                            f.ctlSampleParagraphs.txtParagraph1.Text = "One." & vbCrLf & "Two."
                                            f.cmdOK.PerformClick()
                                        Else
                                            sShown = f.ctlSampleParagraphs.txtParagraph1.Text
                                            f.Close()
                                        End If
                                    End Sub
                f.ShowDialog()
            End Using
        Next
        oGlobal.Settings.SetValue(SettingKey.SampleParagraph1, sOld)
        Assert.Equal("One." & vbCrLf & "Two.", sShown)
    End Sub

    <Fact>
    Public Sub WindowSavedOnADesktopPartNowGoneIsPlacedOnTheDesktop()
        EnsureGlobals()
        Dim rDesktop As Rectangle = SystemInformation.VirtualScreen
        ' The saved placement puts the window's left edge 100 pixels past the right edge of the
        ' whole virtual screen, which spans all monitors. That position lies on no monitor.
        oGlobal.Settings.SetValue(SettingKey.FontInstallWindowPlacement, String.Format("{0},{1},400,300", rDesktop.Right + 100, rDesktop.Top + 10))
        Using f As New Form
            SettingsUtility.RestoreWindowLocation(f, SettingKey.FontInstallWindowPlacement, Nothing)
            ' Only the window's top-left corner is checked to lie on the desktop.
            Assert.True(rDesktop.Contains(f.DesktopBounds.Location))
        End Using
    End Sub

End Class
