' Answers questions about the host operating system: where the system, Windows, fonts and per-user
' font folders are, and whether the running version reaches given release levels. Values come from
' Environment or, through P/Invoke, from shell32, user32 and uxtheme. The functions share no state
' and can be called in any order. GetSystemFontFolder goes through SHGetFolderPath, the other
' folders come from Environment, and GetWindowsDrive builds on GetWindowsFolder. Each version
' check reads Environment.OSVersion again when it is called.
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace lorsarex
Module modSystem

    Public Function GetSystemFolder() As String
        GetSystemFolder = Environment.SystemDirectory
    End Function

    Public Function GetWindowsFolder() As String
        ' E.g. C:\Windows; empty where the system has no Windows folder.
        GetWindowsFolder = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
    End Function
    Public Function GetSystemFontFolder() As String
        Return GetSystemFontsFolderViaAPI()

    End Function
    ''' <summary>
    ''' Asks the shell for the fonts folder by its CSIDL and copies the path out of a 260-character
    ''' buffer, the MAX_PATH size the call writes into. The owner and token stay IntPtr.Zero, so the
    ''' folder is looked up for the current user with no owner window. The returned code is not
    ''' examined, and the result is whatever text the buffer holds.
    ''' </summary>
    Public Function GetSystemFontsFolderViaAPI() As String
        Dim sRet As String = ""

        Const CSIDL_FONTS As Integer = &H14    'control panel fonts folder

        '//declare a string to receive the results
        Dim oFolderName As New StringBuilder(260)
        Dim nOwner As IntPtr, hToken As IntPtr
        '//call the API method, passing the results
        '//string as a parameter
        SHGetFolderPath(nOwner, CSIDL_FONTS, hToken, 0, oFolderName)

        Return oFolderName.ToString
    End Function

    Public Function IsVistaOrBetter() As Boolean
        IsVistaOrBetter = False
        Return Environment.OSVersion.Version.Major >= 6
    End Function
    ''' <summary>
    ''' Version 5.1 is accepted only when MajorRevision, which carries the service pack number, is
    ''' at least 3. Version 5.2 and every 6.x are accepted, and any other major keeps the initial
    ''' False.
    ''' </summary>
    Public Function IsXpSp3OrBetter() As Boolean
        IsXpSp3OrBetter = False

        With Environment.OSVersion.Version
            Select Case .Major
                Case 5
                    Select Case .Minor
                        Case 1
                            IsXpSp3OrBetter = (.MajorRevision >= 3)
                        Case 2
                            IsXpSp3OrBetter = True
                        Case Else
                            IsXpSp3OrBetter = False
                    End Select
                Case 6
                    IsXpSp3OrBetter = True
            End Select
        End With
    End Function

    ''' <summary>
    ''' Names the release from the platform and version numbers. Under NT the major is shifted by 3,
    ''' so 5.1 gives 5 - 3 = 2 with minor 1, which is "Windows XP". Every major of 6 maps to
    ''' "Windows Vista", and a major of 5 with a minor outside 0 to 2 leaves the empty string.
    ''' </summary>
    Public Function GetOSVersion() As String
        Dim nVer As Integer
        GetOSVersion = ""

        With Environment.OSVersion
            Select Case .Platform
                Case PlatformID.Win32S
                    GetOSVersion = "Win 3.1"
                Case PlatformID.Win32Windows
                    nVer = .Version.Minor
                    Select Case True 'no need to check third number
                        Case (nVer = 0)
                            GetOSVersion = "Windows 95"
                        Case (nVer = 10)
                            GetOSVersion = "Windows 98"
                        Case (nVer = 90)
                            GetOSVersion = "Windows ME"
                        Case Else 'it's got to be something except these!
                            GetOSVersion = "Unknown"
                    End Select
                Case PlatformID.Win32NT
                    Select Case .Version.Major - 3
                        Case 0
                            GetOSVersion = "Windows NT 3.51"
                        Case 1
                            GetOSVersion = "Windows NT 4.0"
                        Case 2
                            Select Case .Version.Minor
                                Case 0
                                    GetOSVersion = "Windows 2000"
                                Case 1
                                    GetOSVersion = "Windows XP"
                                Case 2
                                    GetOSVersion = "Windows 2003"
                            End Select
                        Case 3
                            GetOSVersion = "Windows Vista"
                        Case Else
                            GetOSVersion = "Unknown"
                    End Select
                Case PlatformID.WinCE
                    GetOSVersion = "Windows CE"
            End Select
        End With
    End Function

    ''' <summary>
    ''' Returns the device context of the whole window, frame included, from GetWindowDC. The caller
    ''' must give it back with ReleaseDC, and a zero result means the call failed.
    ''' </summary>
    Public Function GetHdc(pHwnd As IntPtr) As IntPtr
        Return GetWindowDC(pHwnd)
    End Function

    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Private Function GetWindowDC(ByVal hwnd As IntPtr) As IntPtr
    End Function
    <DllImport("shell32.dll")>
    Private Function SHGetFolderPath(
  ByVal hwndOwner As IntPtr,
  ByVal nFolder As Integer,
  ByVal hToken As IntPtr,
  ByVal dwFlags As Integer,
  ByVal pszPath As StringBuilder) As Integer
    End Function

    ''' <summary>
    ''' The per-user fonts folder of Windows 10 (LocalApplicationData\Microsoft\Windows\Fonts).
    ''' </summary>
    Public Function GetUserFontFolder() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Microsoft", "Windows", "Fonts")
    End Function

    ''' <summary>
    ''' The root of the Windows folder, e.g. C:\Windows gives C:\; empty without a Windows folder.
    ''' </summary>
    Public Function GetWindowsDrive() As String
        Dim sFolder As String = GetWindowsFolder()
        Return If(sFolder.Length = 0, "", Path.GetPathRoot(sFolder))
    End Function

    Public Function IsWindows7OrBetter() As Boolean
        ' Version comparison runs through major, minor, build and revision in turn. So 6.1 and
        ' anything above it, such as 6.2 or 10.0, counts, while 6.0 does not.
        Return Environment.OSVersion.Version >= New Version(6, 1)
    End Function

    Public Function IsWindows10OrBetter() As Boolean
        Return Environment.OSVersion.Version.Major >= 10
    End Function

    Public Function GetWindows10BuildString() As String
        ' The build number is appended as is, so build 19045 gives "Build 19045".
        Return "Build " & Environment.OSVersion.Version.Build
    End Function

    ''' <summary>
    ''' Major and minor version, e.g. "6.1" on Windows 7.
    ''' </summary>
    Public Function GetOsMajorMinorVersion() As String
        Return Environment.OSVersion.Version.Major & "." & Environment.OSVersion.Version.Minor
    End Function

    ''' <summary>
    ''' Returns an HRESULT that is zero on success; the two strings select the visual style that
    ''' uxtheme applies to the window.
    ''' </summary>
    <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)>
    Public Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer
    End Function

End Module
End Namespace
