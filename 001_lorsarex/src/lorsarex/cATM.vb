' Finds where Adobe Type Manager and its font files live, using the registry's ATM setup key and
' Type 1 font list, and reports the file versions of the ATM library and executable. The
' constructor first fixes the registry key for the running Windows family. It then resolves the
' system font folder, the ATM, PFM and PFB folders and the atmfm.exe path, in that order, and asks
' atmlib.dll whether Type 1 support is loaded. GetAdobePfb, GetAdobePFM and GetRawINIentry later
' read one font's entry from the Type 1 list and rely on those folders.
Imports Microsoft.Win32
Imports ueFileIO
Imports System.IO
Imports System.Runtime.InteropServices

Namespace lorsarex
Public Class cATM

    Const ATM_EXE As String = "atmfm.exe"
    Private msAtmFolder As String
    Private msPfbFolder As String
    Private msPfmFolder As String
    Private msAtmExePath As String
    Private mbHasType1Support As Boolean
    Private msSystemFontFolder As String
    Private msType1FontRegKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"

    ''' <summary>
    ''' Both functions are imported from atmlib.dll, which the constructor calls, so that library
    ''' must be loadable when a cATM is created.
    ''' </summary>
    Private Declare Function ATMProperlyLoaded Lib "atmlib.dll" () As Boolean
    Private Declare Function ATMGetBuildStr Lib "atmlib.dll" (ByRef lpBuildString As String) As Integer

   Public ReadOnly Property atmlibVersion() As String
        Get
            Dim vi As FileVersionInfo
            Dim strFullPath As String
            Dim strVersion As String
            strVersion = ""
            ' Looks for atmlib.dll in the folder given by oGlobal.SystemFolder and returns an
            ' empty string when it is not there.
            strFullPath = Path.Combine(oGlobal.SystemFolder, "atmlib.dll")
            If File.Exists(strFullPath) Then
                vi = FileVersionInfo.GetVersionInfo(strFullPath)
                strVersion = vi.FileVersion
                vi = Nothing
            End If
            Return strVersion
        End Get
    End Property

    Public ReadOnly Property atmexeVersion() As String
        Get
            Dim vi As FileVersionInfo
            Dim strFullPath As String
            Dim strVersion As String
            strVersion = ""
            ' Empty when atmfm.exe was not found; File.Exists then fails and an empty version is
            ' returned.
            strFullPath = msAtmExePath
            If File.Exists(strFullPath) Then
                vi = FileVersionInfo.GetVersionInfo(strFullPath)
                strVersion = vi.FileVersion
                vi = Nothing
            End If
            Return strVersion
        End Get
    End Property


    Public ReadOnly Property AtmExePath() As String
        Get
            Return msAtmExePath
        End Get
    End Property

    Public ReadOnly Property AtmFolder() As String
        Get
            Return msAtmFolder
        End Get
    End Property

    Public ReadOnly Property PfbFolder() As String
        Get
            Return msPfbFolder
        End Get
    End Property
    Public ReadOnly Property PfmFolder() As String
        Get
            Return msPfmFolder
        End Get
    End Property

    Public ReadOnly Property IsAtmInstalled() As Boolean
        Get
            ' True only if atmfm.exe was found during construction; the path is not checked again
            ' later.
            Return msAtmExePath.Length > 0
        End Get
    End Property

    Public ReadOnly Property HasType1Support() As Boolean
        Get
            Return mbHasType1Support
        End Get
    End Property

    Public Sub New()
        ' Get ATM folder, font folder, and save result for later
        Select Case Environment.OSVersion.Platform
            ' Every registry lookup below reads the Type 1 key; other platforms keep the NT key.
            Case PlatformID.Win32Windows
                msType1FontRegKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"
            Case PlatformID.Win32NT
                msType1FontRegKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
        End Select

        ' Must run first, because GetAtmFolder falls back to this folder for PFM and PFB when the
        ' registry has no value.
        msSystemFontFolder = GetSystemFontFolder()
        msAtmFolder = GetAtmFolder("ATM")
        msPfmFolder = GetAtmFolder("PFM")
        msPfbFolder = GetAtmFolder("PFB")

        ' Get path to atmfm.exe
        msAtmExePath = GetAtmExePath()

        ' Get if we have Type 1 support
        'NOTE! Adobe doesn't clear this registry key when uninstalling Acrobat
        mbHasType1Support = ATMProperlyLoaded()
    End Sub

    ' Get the last instance of PFB in the registry for a specified entry key
    Public Function GetAdobePfb(ByVal pFontKey As String) As String

        ' Returns the PFB path for a font from its Type 1 registry value, where element 2 holds
        ' the PFB entry and element 1 the PFM entry. Hyphens in the key become spaces first, e.g.
        ' "Foo-Bold" is looked up as "Foo Bold". Returns an empty string if the key or value is
        ' missing; any path found is lowercased.
        Dim hLM As RegistryKey = Registry.LocalMachine
        Dim hAtmHKey As RegistryKey
        Dim pfmarray As System.Array
        Dim tempPFB As String = ""
        Dim PFB As String = ""

        ' Get entry, if any
        If InStr(pFontKey, "-") > 0 Then
            pFontKey = pFontKey.Replace("-", " ")
        End If
        hAtmHKey = hLM.OpenSubKey(msType1FontRegKey)
        If hAtmHKey Is Nothing Then Return PFB
        pfmarray = CType(hAtmHKey.GetValue(pFontKey), System.Array)

        ' See if we have something
        If Not (pfmarray Is Nothing) Then
            tempPFB = CType(pfmarray(2), String)
            PFB = CType(pfmarray(2), String)
            'Windows sometimes saves pfb as "fontname.pfb" rather than just "fontname"
            If tempPFB.IndexOf("\") = -1 Then
                PFB = Path.Combine(msPfbFolder, tempPFB)
                ' Dir returns an empty string when no such file exists. A bare name not found in
                ' the PFB folder is then joined to the system font folder instead, without
                ' checking that it exists there.
                If Dir(PFB, vbNormal).Length = 0 Then
                    PFB = Path.Combine(msSystemFontFolder, tempPFB) '07.10.04 don't look for pfb's only in PFM_dir use "Adobe PFM Files"
                End If
            End If
            PFB = PFB.ToLower
        End If
        hAtmHKey.Close()
        Return PFB
    End Function

    Public Function GetAdobePFM(ByVal pFontKey As String) As String

        ' Mirrors GetAdobePfb but reads element 1. A bare name is likewise tried first in the PFB
        ' folder, then in the system font folder.
        Dim hLM As RegistryKey = Registry.LocalMachine
        Dim hAtmHKey As RegistryKey
        Dim pfmarray As System.Array
        Dim tempPFM As String = ""
        Dim PFM As String = ""

        ' Get entry, if any
        If InStr(pFontKey, "-") > 0 Then
            pFontKey = pFontKey.Replace("-", " ")
        End If
        hAtmHKey = hLM.OpenSubKey(msType1FontRegKey)
        If hAtmHKey Is Nothing Then Return PFM
        pfmarray = CType(hAtmHKey.GetValue(pFontKey), System.Array)

        ' See if we have something
        If Not (pfmarray Is Nothing) Then
            tempPFM = CType(pfmarray(1), String)
            PFM = CType(pfmarray(1), String)
            'Windows sometimes saves pfb as "fontname.pfb" rather than just "fontname"
            If tempPFM.IndexOf("\") = -1 Then
                PFM = Path.Combine(msPfbFolder, tempPFM)
                If Dir(PFM, vbNormal).Length = 0 Then 'oldskool file exists func 
                    PFM = Path.Combine(msSystemFontFolder, tempPFM) '07.10.04 don't look for pfb's only in PFM_dir use "Adobe PFM Files"
                End If
            End If
            PFM = PFM.ToLower
        End If
        hAtmHKey.Close()
        Return PFM
    End Function

    ''' <summary>
    ''' Returns the three elements of the font's registry value joined, each followed by a space,
    ''' e.g. "a b c ". Returns empty if the key or value is missing. Because pFontKey is ByRef, the
    ''' caller's variable also has its hyphens turned into spaces.
    ''' </summary>
    Public Function GetRawINIentry(ByRef pFontKey As String) As String
        Dim hParent As RegistryKey = Registry.LocalMachine
        Dim hKey As RegistryKey
        Dim pfmarray As System.Array
        Dim tempPFM As String = ""

        If InStr(pFontKey, "-") > 0 Then
            pFontKey = pFontKey.Replace("-", " ")
        End If
        hKey = hParent.OpenSubKey(msType1FontRegKey)
        If Not (hKey Is Nothing) Then
            pfmarray = CType(hKey.GetValue(pFontKey), System.Array)

            If Not (pfmarray Is Nothing) Then
                tempPFM = pfmarray(0) & " "
                tempPFM &= pfmarray(1) & " "
                tempPFM &= pfmarray(2) & " "
            End If

            hKey.Close()
        End If
        Return tempPFM
    End Function

    Private Function GetAtmExePath() As String
        Dim strExePath As String = ""
        ' Fills in the ATM folder if it is empty, which reads again the same registry value the
        ' constructor already tried.
        If msAtmFolder.Length = 0 Then
            msAtmFolder = GetAtmFolder("ATM")
        End If
        strExePath = Path.Combine(msAtmFolder, ATM_EXE)
        ' An empty result means ATM is not installed, which IsAtmInstalled then reports.
        If Dir(strExePath, vbNormal).Length = 0 Then 'oldskool file exists func
            strExePath = ""
        End If
        Return strExePath
    End Function

    Private Function atmGetBuildString() As String
        ' The buffer is passed to the library as the build-string argument, and StripNull then
        ' cuts the result at the first null character.
        Dim szBuffer As String = Space(50)
        Dim lLen As Integer = 0

        ' Any error, including a failed call into the library, leaves lLen at 0, so an empty
        ' string is returned.
        On Error Resume Next
        lLen = ATMGetBuildStr(szBuffer)

        If lLen > 0 Then
            szBuffer = StripNull(szBuffer)
        Else
            szBuffer = ""
        End If
        On Error GoTo 0
        Return szBuffer
    End Function

    ''' <summary>
    ''' Reads ATM_DIR, PFM_DIR or PFB_DIR from the ATM setup key, matching the name
    ''' case-insensitively, and makes sure a non-empty result ends with a backslash, e.g. "D:\fonts"
    ''' becomes "D:\fonts\". Any other name reads the key's default value.
    ''' </summary>
    Private Function GetAtmFolder(ByVal pFolderName As String) As String
        ' NOTE: this value isn't always correct!!!
        ' Get ATM dir from registry - reason: users can select a
        ' custom Windows folder at install time
        Dim hParent, hKey As RegistryKey
        Dim csSetupKey As String
        Dim csValueName As String
        Dim Result As String = ""

        hParent = Registry.LocalMachine
        csSetupKey = "SOFTWARE\Adobe\Adobe Type Manager\Setup"
        csValueName = ""

        Select Case pFolderName.ToUpper()
            Case "ATM"
                csValueName = "ATM_DIR"
            Case "PFM"
                csValueName = "PFM_DIR"
            Case "PFB"
                csValueName = "PFB_DIR"
        End Select

        hKey = hParent.OpenSubKey(csSetupKey)
        If Not (hKey Is Nothing) Then
            Result = CType(hKey.GetValue(csValueName), String)
            If Not (Result Is Nothing) Then
                Result = StripNull(Result)
                If Result <> "" Then
                    If Right(Result, 1) <> "\" Then Result &= "\"
                End If
            Else
                Result = ""
            End If
        End If

        ' This test is case-sensitive, unlike the Select above, so only upper-case "PFM" or "PFB"
        ' falls back to the system font folder. A missing ATM folder stays empty.
        If Result.Length = 0 And (pFolderName = "PFM" Or pFolderName = "PFB") Then
            Result = msSystemFontFolder
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Cuts the string at its first null character, e.g. "ABC" followed by nulls gives "ABC". A
    ''' string without a null is returned unchanged.
    ''' </summary>
    Private Function StripNull(ByVal pString As String) As String
        If InStr(pString, vbNullChar) > 0 Then
            StripNull = Left(pString, InStr(pString, vbNullChar) - 1)
        Else
            StripNull = pString
        End If
    End Function

End Class
End Namespace
