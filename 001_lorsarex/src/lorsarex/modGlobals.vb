' Application-wide shared state: the title, main form, a web service proxy, a private font
' collection and lookup objects, reachable from any module.
Namespace lorsarex
Module modGlobals

    Public Const APP_TITLE As String = "Printer's Apprentice"

    Public DEFAULT_TABORDER As String = "0,1,2,3,4,5,6"

    Public oMainForm As frmMain = Nothing
    Public WithEvents oWebService As New svcBRALEREL.services
    Public sFontFolder As String
    Public oGlobal As cGlobal = Nothing
    Public oRecentlyInstalled As cRecentlyInstalled = Nothing
    Public oPFC As New System.Drawing.Text.PrivateFontCollection

    ''' <summary>
    ''' Set once, when the module first initializes, from the platform check.
    ''' </summary>
    Public bDisposePFC As Boolean = IsXpSp3OrBetter()

    Public oUnicodeLookup As cUnicodeLookup = Nothing
    Public oVendorList As New cVendorList

End Module
End Namespace
