' Starts the application and runs it until the main window closes. It sets up exception handling,
' global objects and web logging, then fades in a splash screen and runs the licence checks. Next
' it logs the input languages, opens the font index, and hands the logger and splash to frmMain
' before running it. oGlobal is created before any of its members are read, and the settings are
' written once, after Application.Run returns.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Math
Imports System.Drawing
Imports System.Drawing.SystemFonts
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports lorsarex.fontindex
Imports lorsarex.bralerel.WebServices

Namespace lorsarex
Module modMain

    '====================-====================================================
    'The Main() sub gets called by the Framework
    'after it's done initializing all the libraries.
    '----------------------------------------------------------------------------
    <STAThread()> _
    Public Sub main()
        ' be sure to specify what libraries you 
        ' use in the Build>Reference menu
        Dim oSplash As frmSplash = Nothing
        Dim oFontIndex As cFontIndex = Nothing
        Dim ssls As String = ""
        Dim sVersion As String
        Dim bRegistered As Boolean

        ' this allews the splash screen to be spiffy
        ' and smooth, ony works in win 7 or vista
        Application.EnableVisualStyles()
        ' WinForms requires this call before any window is created, so it comes before the splash
        ' or any dialog.
        Application.SetCompatibleTextRenderingDefault(False)

        ' initializer for unhandled exceptions
        ueManager.UnhandledExceptionManager.IgnoreDebugErrors = True

        ueManager.UnhandledExceptionManager.AddHandler(False)
        ' The completion handler is attached before GetPa82PromotionAsync can be started below, so
        ' the async result is not raised with no listener.
        AddHandler oWebService.GetPa82PromotionCompleted, AddressOf bralerel.WebServices.modWebServices.GetPa82PromotionComplete

        ' With AutoWrite turned off, settings changes are kept in memory and saved only by the
        ' explicit Write after the main window closes.
        oGlobal = New cGlobal
        ' global object
        ' turn off autowrite for settings object
        oGlobal.Settings.AutoWrite = False
        oRecentlyInstalled = New cRecentlyInstalled

        sVersion = oGlobal.appVersionString
        bRegistered = oGlobal.IsRegistered

        oGlobal.FontGroup.InitFontGroup()

        ' log the application use
        '--------------------------------------------
        If IsConnectionAvailable() Then
            oWebService.LogStartup(sVersion, bRegistered)
        End If

        ' VB's And does not short-circuit, so IsConnectionAvailable is evaluated here even for a
        ' registered copy.
        If Not oGlobal.IsRegistered And IsConnectionAvailable() Then
            oWebService.GetPa82PromotionAsync(sVersion, bRegistered)

        End If

        ' show the splash screen first thing
        ' before most variable declarations
        '-----------------------------------
        oSplash = New frmSplash
        oSplash.Show()
        oSplash.StartFade(FadeDirection.FadeIn)

        oSplash.lblStatus.Text = "Starting Printer's Apprentice..."
        ' Startup blocks here, pumping pending window messages with DoEvents, until the splash's
        ' Opacity equals exactly 1.
        Do Until oSplash.Opacity = 1
            Application.DoEvents()
        Loop

        ' initialize the lookup tables
        '-----------------------------------------
        oUnicodeLookup = New cUnicodeLookup
        Dim oMainWindow As frmMain
        Dim oLogger As cLogger = New cLogger("log_startup.txt", True, True, "Startup log")
        Dim oExpired As frmExpired = Nothing
        Dim oShareware As frmShareware = Nothing

        ' Licence checks run only when IsRuntime is true. An expired copy disposes the splash,
        ' shows frmExpired, closes the log and returns, so the main window never runs and settings
        ' are not written.
        If IsRuntime() Then
            If oGlobal.IsExpired Then
                oLogger.WriteLine("This version expired " & oGlobal.Registration.ExpirationDate, False)
                oSplash.Dispose()
                oSplash = Nothing
                oExpired = New frmExpired
                oExpired.ShowDialog()
                oExpired.Dispose()
                oExpired = Nothing
                oLogger.CloseLog()
                Exit Sub
            End If

            If Not oGlobal.IsRegistered Then
                oLogger.WriteLine("Unlicensed evaluation copy", False)
                ' An unregistered copy still inside its initial grace period skips the shareware
                ' dialog and goes straight on.
                If Not oGlobal.Registration.InInitialGracePeriod Then
                    oShareware = New frmShareware(frmShareware.LicenseDisplayMode.Startup)
                    oShareware.ShowDialog()
                    oShareware.Dispose()
                    oShareware = Nothing
                    Application.DoEvents()
                End If
            End If
        End If

        oLogger.WriteLine("InputLanguage.CurrentInputLanguage.LayoutName=" & InputLanguage.CurrentInputLanguage.LayoutName, False)
        oLogger.WriteLine("InputLanguage.CurrentInputLanguage.Handle=" & CStr(CInt(InputLanguage.CurrentInputLanguage.Handle)), False)
        oLogger.WriteLine("InputLanguage.InstalledInputLanguages.Count=" & InputLanguage.InstalledInputLanguages.Count, False)
        ' Writes one line per installed input language, with its culture display name and its
        ' handle as an integer.
        For Each TestInputLanguage As InputLanguage In InputLanguage.InstalledInputLanguages
            oLogger.WriteLine(String.Format("{0}, {1}", TestInputLanguage.Culture.DisplayName, CStr(CInt(TestInputLanguage.Handle))), False)
        Next
        oLogger.WriteLine("--------------", False)
        oSplash.lblStatus.Text = "Checking database..."
        oSplash.RefreshStatusLabels()

        ' initialize the font index object
        '-----------------------------------
        oLogger.WriteLine("oGlobal.mInitFontIndex()", False)
        ' The font index is opened before frmMain is built, and whether it opened is logged on the
        ' next line.
        oGlobal.mInitFontIndex()

        oLogger.WriteLine("oGlobal.pFontIndexIsOpen=" & CStr(oGlobal.pFontIndexIsOpen), False)

        oSplash.lblStatus.Text = "Starting Printer's Apprentice..."
        oSplash.RefreshStatusLabels()

        oMainWindow = New frmMain(oLogger, oSplash)
        ' Making the main window the owner keeps the splash displayed above it while startup
        ' finishes.
        oSplash.Owner = oMainWindow

        ' Blocks until the main window closes; the cleanup below runs only after that.
        Application.Run(oMainWindow)

        ' Any failure while writing settings is swallowed so that shutdown continues.
        Try
            oGlobal.Settings.Write()
        Catch ex As Exception

        End Try

        oRecentlyInstalled.Clear()
        oRecentlyInstalled = Nothing
        oMainForm = Nothing
        oGlobal = Nothing

        ' oSplash is Nothing only on the expired path, which has already returned, so here the
        ' splash is always disposed.
        If Not IsNothing(oSplash) Then oSplash.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a message with the name and point size of SystemFonts.IconTitleFont and shows it in
    ''' an information message box.
    ''' </summary>
    Private Sub ShowIconFont()
        ' shows the name and point size of the icon title font
        '-----------------------------------------------------------
        Dim sMsg As String = ""
        Dim sBuild As String
        sBuild = "Icon Title font - {0} {1} point"
        sMsg = sMsg & String.Format(sBuild, SystemFonts.IconTitleFont.Name,
            SystemFonts.IconTitleFont.SizeInPoints)
        MsgBox(sMsg, MsgBoxStyle.Information, "modMain")
    End Sub

End Module
End Namespace
