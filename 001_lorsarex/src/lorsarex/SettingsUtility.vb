' Saves a form's bounds, and optionally its window state, to oGlobal.Settings and reapplies them
' later. Both methods must be given the same keys: the bounds go under the first as a
' comma-separated string, and the state goes under the optional second as an integer.
' RestoreWindowLocation works through StartPosition, which WinForms applies when the form is first
' shown.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Namespace lorsarex
Module SettingsUtility

    Public Sub SaveWindowLocation(pForm As System.Windows.Forms.Form, pSettingKey As SettingKey, pStateSettingKey As System.Nullable(Of SettingKey))
        Dim sValue As String = ""
        Dim iValue As Integer = 0
        Dim rBounds As Rectangle = pForm.DesktopBounds
        ' When the form is minimized, the bounds it returns to on restore are saved instead of its
        ' current DesktopBounds.
        If pForm.WindowState = FormWindowState.Minimized Then rBounds = pForm.RestoreBounds
        ' Stored as "X,Y,Width,Height", such as "100,50,800,600", which are the four parts
        ' RestoreWindowLocation parses.
        sValue = String.Format("{0},{1},{2},{3}", rBounds.X, rBounds.Y,
                               rBounds.Width, rBounds.Height)
        oGlobal.Settings.SetValue(pSettingKey, sValue)
        If pStateSettingKey.HasValue Then
            iValue = CInt(pForm.WindowState)
            ' Minimized is stored as Normal, so the form never reopens minimized.
            iValue = CInt(IIf(iValue = CInt(FormWindowState.Minimized), CInt(FormWindowState.Normal), iValue))
            oGlobal.Settings.SetValue(pStateSettingKey.Value, iValue)
        End If
    End Sub

    Public Sub RestoreWindowLocation(pForm As System.Windows.Forms.Form, pSizeSettingKey As SettingKey, pStateSettingKey As System.Nullable(Of SettingKey))
        Dim myWindowBounds As New Rectangle()
        Dim myDesktopBounds As New Rectangle()
        Dim screenWithFormSizeSettings As Screen = System.Windows.Forms.Screen.FromControl(pForm)
        Dim formState As FormWindowState = FormWindowState.Normal
        Dim screenCount As Integer = System.Windows.Forms.Screen.AllScreens.Length
        pForm.StartPosition = FormStartPosition.CenterScreen
        pForm.WindowState = FormWindowState.Normal
        myDesktopBounds = SystemInformation.VirtualScreen
        Try
            Dim sFormBounds As String
            Dim sBounds() As String = Nothing

            sFormBounds = (oGlobal.Settings.GetString(pSizeSettingKey))
            ' A value with other than four parts leaves myWindowBounds empty. A non-numeric part
            ' makes CInt throw into the outer catch.
            sBounds = sFormBounds.Split(CChar(","))

            If pStateSettingKey.HasValue Then
                formState = CType(oGlobal.Settings.GetInt(pStateSettingKey.Value, 0), FormWindowState)
            End If


            If (sBounds.Length = 4) Then

                '	Load the location and size of the Window
                myWindowBounds = New Rectangle(CInt(sBounds(0)), CInt(sBounds(1)), CInt(sBounds(2)), CInt(sBounds(3)))
            End If

            If (formState = FormWindowState.Normal) OrElse (formState = FormWindowState.Minimized) Then
                '	See if the window location would place it on the visible screens
                If ((myWindowBounds.Left < myDesktopBounds.Left) Or (myWindowBounds.Top < myDesktopBounds.Top) Or
                    (myWindowBounds.Left >= myDesktopBounds.Right) Or (myWindowBounds.Top >= myDesktopBounds.Bottom)) Then
                    myWindowBounds = New Rectangle(0, 0, myWindowBounds.Width, myWindowBounds.Height)
                End If

                ' An empty rectangle from a malformed value keeps the CenterScreen default.
                If ((myWindowBounds.Width > 0) And (myWindowBounds.Height > 0)) Then
                    pForm.StartPosition = FormStartPosition.Manual
                    pForm.SetDesktopBounds(myWindowBounds.Left, myWindowBounds.Top, myWindowBounds.Width, myWindowBounds.Height)
                End If
            End If

            If (formState = FormWindowState.Maximized) Then
                Try
                    ' An error here is ignored, so the form still opens maximized.
                    pForm.Location = New Point(myWindowBounds.Left + 100, myWindowBounds.Top + 100)
                Catch ex As Exception
                End Try
                '   Restore the form
                pForm.StartPosition = FormStartPosition.WindowsDefaultLocation
                pForm.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            ' Any failure while reading or parsing the settings falls back to a normal, centered
            ' window.
            pForm.WindowState = FormWindowState.Normal
            pForm.StartPosition = FormStartPosition.CenterScreen
        End Try

    End Sub

End Module
End Namespace
