' Pairs the name of each administrative setting key with an empty default value, one two-element
' string array per key.
Option Explicit On
Option Strict On

Namespace lorsarex
Public Class AdminSettingDefaults
    ''' <summary>
    ''' Each row is {key name, default}.
    ''' </summary>
    Public Shared Values As String()() = { _
        New String() {AdminSettingKey.UserName.ToString(), ""} _
        , New String() {AdminSettingKey.LicenseKey.ToString(), ""} _
        , New String() {AdminSettingKey.UsageCount.ToString, ""} _
        , New String() {AdminSettingKey.InstallDate.ToString, ""} _
        , New String() {AdminSettingKey.LastDateUsed.ToString, ""} _
        , New String() {AdminSettingKey.DaysUsed.ToString, ""} _
        }
End Class
End Namespace
