' Shared application-wide state: the cGlobal object created in main, UI helper objects, a
' PrivateFontCollection with its disposal flag, a default tab order and the font folder path.
Option Strict On
Option Explicit On

Imports System.Drawing.Text

Namespace WelteRia
Module modGlobals
	Public oGlobal As cGlobal 'Global shared variables
    Public oVisualStyles As New cVisualStyles
    Public oRecentlyInstalled As New cRecentlyInstalled

    Public Const APP_TITLE As String = "Printer's Apprentice"
    Public oPFC As New PrivateFontCollection
    Public bDisposePFC As Boolean = IsXpSp3OrBetter()
    Public DEFAULT_TABORDER As String = "0,1,2,3,4,5,6"
    Public sFontFolder As String

End Module
End Namespace
