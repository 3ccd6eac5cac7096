Imports System


Namespace WelteRia
Friend Module SettingsUtility

    Public Sub SaveWindowLocation(ByVal pForm As Form, ByVal pSettingKey As SettingKey)

        ' The setting is stored as "X,Y,Width,Height". For example, a form at 100,50 sized 800x600
        ' saves "100,50,800,600", which RestoreWindowLocation splits back into four fields.
        Dim s As String
       
        ' Save the current location of the form.

        s = String.Format("{0},{1},{2},{3}", _
            pForm.Bounds.X, pForm.Bounds.Y, pForm.Bounds.Width, pForm.Bounds.Height)

        oGlobal.Settings.SetValue(pSettingKey, s)

    End Sub


    Public Sub RestoreWindowLocation(ByVal pForm As Form, ByVal pSettingKey As SettingKey)

        Dim rcFormScreenLocation As Rectangle
        Dim windowData() As String

        Try
            ' Get the screen location of the form.

            windowData = oGlobal.Settings.GetString(pSettingKey).Split(","c)

            ' An empty or malformed setting without exactly four fields leaves the form's own
            ' StartPosition as it was.
            If windowData.Length = 4 Then

                ' CInt throws on a non-numeric field. That error is caught below and falls back to
                ' the Windows default location.
                rcFormScreenLocation = New Rectangle(CInt(windowData(0)), _
                    CInt(windowData(1)), CInt(windowData(2)), CInt(windowData(3)))

                ' See if the form's previous location is visible. Make sure the visible
                ' area of the form's location has a non-zero width and height.

                rcFormScreenLocation = Rectangle.Intersect(Screen.PrimaryScreen.WorkingArea, rcFormScreenLocation)
                ' The bounds are clipped to the primary screen's working area, so a partly visible
                ' form is restored at its visible size. On a 1920-wide area, "1800,0,400,300"
                ' becomes 1800,0,120,300. A position wholly on another monitor is not restored.
                If rcFormScreenLocation.Width > 0 And rcFormScreenLocation.Height > 0 Then

                    ' The form is at least partially visible on the screen.
                    ' Restore it to its previous location.

                    pForm.StartPosition = FormStartPosition.Manual
                    pForm.SetBounds(rcFormScreenLocation.Left, rcFormScreenLocation.Top, _
                        rcFormScreenLocation.Width, rcFormScreenLocation.Height)
                End If
            End If

        Catch ex As Exception
            pForm.StartPosition = FormStartPosition.WindowsDefaultLocation
        End Try

    End Sub


End Module
End Namespace
