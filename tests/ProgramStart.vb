Imports lorsarex

''' <summary>The globals that modMain.main sets before any window, for tests that need them.</summary>
Friend Module ProgramStart
    Friend Sub EnsureGlobals()
        If oGlobal IsNot Nothing Then Return
        oGlobal = New cGlobal
        oGlobal.Settings.AutoWrite = False
        oRecentlyInstalled = New cRecentlyInstalled
        oGlobal.FontGroup.InitFontGroup()
        oUnicodeLookup = New cUnicodeLookup
        oGlobal.mInitFontIndex()
    End Sub

    ''' <summary>A font of the Font Files tab, as cEnumFontFolder reads it.</summary>
    Friend Function FontFileFont(ByVal pFullName As String, Optional ByVal pFaceName As String = "DejaVu Sans") As cFontFamily
        EnsureGlobals()
        Dim ff As New cFontFamily With {.pFullName = pFullName, .sFaceName = pFaceName, .nFontType = eFontType.TrueType,
            .pFontFile = "/usr/share/fonts/truetype/dejavu/" & pFullName.Replace(" ", "") & ".ttf"}
        Call New cEnumFontFolder().EnumSingleFont(ff)
        Return ff
    End Function
End Module
