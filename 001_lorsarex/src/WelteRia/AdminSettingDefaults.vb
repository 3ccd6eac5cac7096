' Holds a shared table of default admin settings, built once when the class is first used.
Imports System


Namespace WelteRia
Public Class AdminSettingDefaults

    Public Shared Values()() As String

    Shared Sub New()

        ' Each row pairs a key's enum name (index 0) with an empty default (index 1).
        Values = New String()() { _
            New String() {AdminSettingKey.UserName.ToString(), ""}, _
            New String() {AdminSettingKey.LicenseKey.ToString(), ""}, _
            New String() {AdminSettingKey.UsageCount.ToString(), ""}, _
            New String() {AdminSettingKey.InstallDate.ToString(), ""}, _
            New String() {AdminSettingKey.LastDateUsed.ToString(), ""}, _
            New String() {AdminSettingKey.DaysUsed.ToString(), ""}}

    End Sub

End Class
End Namespace
