Imports System.IO
Imports Microsoft.Win32
Imports Xunit
Imports lorsarex

''' <summary>Installing and uninstalling fonts as frmInstallFonts and frmUninstallFonts do.</summary>
Public Class InstallTests

    ''' <summary>
    ''' The value names under this key are entries such as "X (TrueType)", and their data is the
    ''' font file.
    ''' </summary>
    Private Const FONTS_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"

    ''' <summary>
    ''' Returns Nothing when no value of that name exists, which the uninstall asserts rely on.
    ''' </summary>
    Private Shared Function RegisteredFile(ByVal pIniEntry As String) As String
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(FONTS_KEY)
            Return CStr(k.GetValue(pIniEntry))
        End Using
    End Function

    ''' <summary>
    ''' A fresh manager is built for each operation, and the font name is the entry without its
    ''' suffix, so "Install Test Mono (TrueType)" gives "Install Test Mono".
    ''' </summary>
    Private Shared Function Manager(ByVal pFile As String, ByVal pIniEntry As String) As cFontManager
        EnsureGlobals()
        Return New cFontManager With {.pLogger = New cLogger("log_install_test.txt", False, False, "Test"),
            .pFontFile = pFile, .pFontName = pIniEntry.Replace(" (TrueType)", ""), .pIniEntry = pIniEntry, .pFontType = eFontType.TrueType}
    End Function

    <Fact>
    Public Sub FontInstalledInPlaceIsRegisteredAndMovedAwayOnUninstall()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "Install Test")
        Dim sMoved As String = Path.Combine(Path.GetTempPath(), "Moved Test")
        ' Both folders are recreated empty, because File.Copy without overwrite throws on a
        ' leftover file and a stale moved copy would make the final check pass on its own.
        For Each d In {sDir, sMoved}
            If Directory.Exists(d) Then Directory.Delete(d, True)
            Directory.CreateDirectory(d)
        Next
        Dim sFile As String = Path.Combine(sDir, "InstallTestMono.ttf")
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSansMono.ttf", sFile)
        Dim sEntry As String = "Install Test Mono (TrueType)"

        Dim m As cFontManager = Manager(sFile, sEntry)
        m.pTargetOption = FontInstallTargetOption.nLeaveInPlace
        Assert.Equal(fmResultCode.Success, m.Install().ResultCode)
        ' Left in place: the registry names the file where it is, capitals kept.
        Assert.Equal(sFile, RegisteredFile(sEntry))

        m = Manager(sFile, sEntry)
        m.pUninstallTargetOption = FontUninstallTargetOption.nMoveFonts
        m.pTargetFolder = sMoved
        Assert.Equal(fmResultCode.Success, m.Uninstall().ResultCode)
        Assert.Null(RegisteredFile(sEntry))
        ' Moving on uninstall removes the source file and leaves one of the same name in the
        ' target folder.
        Assert.False(File.Exists(sFile))
        Assert.True(File.Exists(Path.Combine(sMoved, "InstallTestMono.ttf")))
    End Sub

    <Fact>
    Public Sub FontRegisteredBeforeTheRunUninstallsAndInstallsAgain()
        ' Registered and loaded when the session started, never added by this process.
        Dim sFile As String = "/usr/share/fonts/truetype/dejavu/DejaVuSansMono-Oblique.ttf"
        Dim sEntry As String = "DejaVu Sans Mono Oblique (TrueType)"
        ' Precondition: the entry was already registered to the system file before this test ran.
        Assert.Equal(sFile, RegisteredFile(sEntry))

        Dim m As cFontManager = Manager(sFile, sEntry)
        m.pUninstallTargetOption = FontUninstallTargetOption.nLeaveInPlace
        m.pTargetFolder = ""
        Assert.Equal(fmResultCode.Success, m.Uninstall().ResultCode)
        Assert.Null(RegisteredFile(sEntry))
        ' A leave-in-place uninstall drops only the registration; the file stays.
        Assert.True(File.Exists(sFile))

        m = Manager(sFile, sEntry)
        m.pTargetOption = FontInstallTargetOption.nLeaveInPlace
        Assert.Equal(fmResultCode.Success, m.Install().ResultCode)
        Assert.Equal(sFile, RegisteredFile(sEntry))
    End Sub

    ''' <summary>
    ''' Passing IntPtr.Zero makes fontconfig rebuild its current default configuration.
    ''' </summary>
    Private Declare Function FcConfigBuildFonts Lib "libfontconfig.so.1" (ByVal pConfig As IntPtr) As Boolean

    <Fact>
    Public Sub FontOnViewWhoseFileIsDeletedGivesWayToTheNextFace()
        ' DejaVu Sans Mono under a family name of its own, in the Fonts folder, listed by fontconfig as at the next start.
        Dim oLatin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        ' Latin-1 maps each byte to one character and back, so the font's bytes pass through a
        ' string unchanged.
        Dim sFont As String = oLatin1.GetString(File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSansMono.ttf"))
        For Each oEncoding In {oLatin1, Text.Encoding.BigEndianUnicode}
            ' Name strings are stored either single-byte or as UTF-16 big-endian, so both forms
            ' are replaced; "Vanish" has the same six characters as "DejaVu", so every offset and
            ' length in the file stays valid.
            sFont = sFont.Replace(oLatin1.GetString(oEncoding.GetBytes("DejaVu")), oLatin1.GetString(oEncoding.GetBytes("Vanish")))
        Next
        EnsureGlobals()
        Dim sFile As String = Path.Combine(oGlobal.SystemFontFolder, "VanishSansMono.ttf")
        File.WriteAllBytes(sFile, oLatin1.GetBytes(sFont))
        Dim sEntry As String = "Vanish Sans Mono (TrueType)"
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(FONTS_KEY)
            ' Only the file name is stored, relative to the system Fonts folder, as for fonts that
            ' live there.
            k.SetValue(sEntry, "VanishSansMono.ttf")
        End Using
        FcConfigBuildFonts(IntPtr.Zero)

        Dim m As cFontManager = Manager(sFile, sEntry)
        m.pUninstallTargetOption = FontUninstallTargetOption.nDeleteFonts
        m.pTargetFolder = ""
        Assert.Equal(fmResultCode.Success, m.Uninstall().ResultCode)
        Assert.False(File.Exists(sFile))
        ' The view's character map of the font still on view answers for the face that stands in for it.
        Dim lf As New ENUMLOGFONT
        lf.elfLogFont.lfFaceName = "Vanish Sans Mono"
        lf.elfLogFont.lfWeight = 400
        ' After the file is gone, asking for the face by name must still give Unicode ranges, from
        ' the face that stands in for it.
        Assert.NotEmpty(GetUnicodeRangesForFont(lf))
    End Sub

    <Fact>
    Public Sub FontWhoseFileNameEndsAnInstalledOnesInstallsAndUninstallsAlone()
        ' "sansmono.ttf" is the tail of the installed "DejaVuSansMono.ttf", but another file.
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "Suffix Test")
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(sDir)
        Dim sFile As String = Path.Combine(sDir, "SansMono.ttf")
        File.Copy("/usr/share/fonts/truetype/dejavu/DejaVuSansMono.ttf", sFile)
        Dim sEntry As String = "Suffix Sans Mono (TrueType)"

        Dim m As cFontManager = Manager(sFile, sEntry)
        m.pTargetOption = FontInstallTargetOption.nLeaveInPlace
        Assert.Equal(fmResultCode.Success, m.Install().ResultCode)
        Assert.Equal(sFile, RegisteredFile(sEntry))

        m = Manager(sFile, sEntry)
        m.pUninstallTargetOption = FontUninstallTargetOption.nLeaveInPlace
        m.pTargetFolder = ""
        Assert.Equal(fmResultCode.Success, m.Uninstall().ResultCode)
        Assert.Null(RegisteredFile(sEntry))
        ' The other font's entry must survive, because "SansMono.ttf" ends the file name
        ' "DejaVuSansMono.ttf" but is a different file.
        Assert.Equal("/usr/share/fonts/truetype/dejavu/DejaVuSansMono.ttf", RegisteredFile("DejaVu Sans Mono (TrueType)"))
    End Sub

    <Fact>
    Public Sub SystemFontsAreGuardedFromUninstall()
        EnsureGlobals()
        Dim s As New cSystemFonts
        ' Of the two files, only arial.ttf is expected to be protected, so the count is 1 and
        ' mine.ttf stays off the list.
        s.pFilesToCheck = New ArrayList({"arial.ttf", "mine.ttf"})
        Assert.Equal(1, CInt(s.pProtectedCount))
        Assert.Contains("arial.ttf", s.pProtectedList)
    End Sub

End Class
