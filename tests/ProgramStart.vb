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
    End Sub
End Module
