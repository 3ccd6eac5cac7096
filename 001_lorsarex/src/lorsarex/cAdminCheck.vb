Imports System.Runtime.InteropServices
Imports System.Security.Principal

Namespace lorsarex
''' <summary>
''' Whether the program runs with administrator rights, or runs as a standard user whose rights
''' User Account Control can raise to administrator.
''' </summary>
Public Class cAdminCheck

    Private Const TokenElevationType As Integer = 18
    Private Const TokenElevationTypeLimited As Integer = 3

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function GetTokenInformation(ByVal hToken As IntPtr, ByVal nClass As Integer, ByRef pInfo As Integer, ByVal nLength As Integer, ByRef pReturnLength As Integer) As Boolean
    End Function

    Public Shared Function IsRunningAsAdmin() As Boolean
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' True for an administrator's filtered token (Windows Vista and later), which asks for
    ''' elevation instead of having the rights.
    ''' </summary>
    Public Shared Function RunningStandardButCanElevate() As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 Then Return False
        Dim nType As Integer = 0
        Dim nLength As Integer = 0
        If Not GetTokenInformation(WindowsIdentity.GetCurrent().Token, TokenElevationType, nType, 4, nLength) Then Return False
        Return nType = TokenElevationTypeLimited
    End Function

    Public Shared Function CanElevateToAdmin() As Boolean
        Return IsRunningAsAdmin() OrElse RunningStandardButCanElevate()
    End Function

End Class
End Namespace
