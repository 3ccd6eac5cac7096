Option Strict On
Option Explicit On

Imports ueManager

Namespace WelteRia
Module modMain
    'Main entry point for the program.  Responsible for loading the splash screen,
    'as well as unloading the splash and loading the main form.  Also responsible
    'for removing objects from memory upon program termination.

    <STAThread>
    Public Sub main()
        'Startup flow:
        '1. Ininitialize Hook
        '2. Set module-wide constants
        '3. Load System data
        '4. Store variables and start the splash.
        UnhandledExceptionManager.AddHandler(False)
        UnhandledExceptionManager.IgnoreDebugErrors = True
        modGlobals.oGlobal = New cGlobal
        ' Settings are written once, after the main form closes, and a failed write there is
        ' ignored.
        oGlobal.Settings.AutoWrite = False

        Dim frmSplash As frmSplash = Nothing
        frmSplash = New frmSplash
        frmSplash.TopMost = False
        frmSplash.Show()
        frmSplash.StartFade(FadeDirection.FadeIn)
        frmSplash.lblStatus.Text = "Starting Printer's Apprentice..."
        ' Blocks, pumping messages, until the fade-in reaches full opacity.
        Do Until frmSplash.Opacity = 1
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Set the exception handler title
        UnhandledExceptionManager.AppTitle = oGlobal.appBuild

        'Make the new app look pretty
        Dim expired As frmExpired = Nothing
        Dim shareware As frmShareware = Nothing

        If System.Windows.Forms.OSFeature.Feature.IsPresent(System.Windows.Forms.OSFeature.Themes) Then
            If oGlobal.Settings.GetBool(SettingKey.OptionVisualStyles, True) Then
                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        Dim oLogFile As New cLogger("log_startup.txt", True, True,
                                    "Startup log")

        If IsRuntime() Then
            ' An expired copy closes the splash and the log, then exits before the font group or
            ' main form is created.
            If oGlobal.IsExpired = True Then
                oLogFile.WriteLine("This version expired " & oGlobal.Registration.ExpirationDate, False)
                frmSplash.Dispose()
                frmSplash = Nothing
                expired = New frmExpired
                expired.ShowDialog()
                expired.Dispose()
                expired = Nothing
                oLogFile.CloseLog()
                Exit Sub
            ElseIf oGlobal.IsRegistered = False Then
                oLogFile.WriteLine("Unlicensed evaluation copy", False)
                shareware = New frmShareware(frmShareware.LicenseDisplayMode.Startup)
                shareware.ShowDialog()
                shareware.Dispose()
                shareware = Nothing
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        '8.0.0 - moved this from frmMain to here
        oGlobal.FontGroup.InitFontGroup()

        'start the program
        Dim tempMain As frmMain = Nothing
        ' The splash and startup log are handed to the main form. The splash is disposed after Run
        ' returns if this variable still holds it.
        tempMain = New frmMain(oLogFile, frmSplash)
        System.Windows.Forms.Application.Run(tempMain)
        '- we can get rid of the splash screen now
        Try
            oGlobal.Settings.Write()
        Catch ex As Exception
        End Try

        ' Shared objects are released only after the message loop has ended.
        oRecentlyInstalled.Clear()
        oRecentlyInstalled = Nothing
        oVisualStyles = Nothing
        oGlobal = Nothing

        If Not IsNothing(frmSplash) Then
            frmSplash.Dispose()
        End If

    End Sub


End Module
End Namespace
