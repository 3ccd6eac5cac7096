Namespace lorsarex


    ''' <summary>
    ''' a class that builds a list of Windows-hidden fonts
    ''' </summary>
    Public Class cHiddenFonts
        ''' <summary>
        ''' never set for anything less than Windows 7
        ''' </summary>
        Private _IsWindows7OrBetter As Boolean = modSystem.IsWindows7OrBetter

        ''' <summary>
        ''' Stays Nothing when the registry key or value cannot be read, and FontIsHidden then
        ''' reports False for every font.
        ''' </summary>
        Private _HiddenFontList() As String = Nothing

        '******************************************************************

        Sub New()
            ' The list is read once here, so later registry changes are not seen until
            ' mRefreshList is called.
            _HiddenFontList = GetInactiveFontList()
        End Sub

        '******************************************************************
        ''' <summary>
        ''' refresh the list of hidden fonts
        ''' </summary>
        Sub mRefreshList()
            _HiddenFontList = GetInactiveFontList()
        End Sub

        '******************************************************************

        ''' <summary>
        '''  determines whether the specified font is in the 'inactive font list' as returned from the Windows Registry
        ''' </summary>
        ''' <param name="pFaceName">the font face name; required</param>
        ''' <param name="pFullname">the full font family; required</param>
        ''' <remarks>
        ''' Inactive Fonts
        ''' elements in this array have no extension
        ''' name convention  is Windows 7 is 'old face'
        ''' </remarks>
        Function FontIsHidden(pFaceName As String, pFullname As String) As Boolean
            Dim IsPartialMatched As Boolean = False

            ' Before Windows 7 no font is reported hidden, whatever the registry holds.
            If Not _IsWindows7OrBetter Then Return False
            If _HiddenFontList Is Nothing Then Return False

            'check for a full match;   e.g. Arial = 'Arial', or 'Raavi' = 'Raavi'
            If Array.IndexOf(_HiddenFontList, pFaceName) > -1 Then Return True
            ' Array.IndexOf uses case-sensitive ordinal equality, so "arial" does not match
            ' "Arial". Both names must not be Nothing, because the checks below call IndexOf and
            ' Replace on them.
            If Array.IndexOf(_HiddenFontList, pFullname) > -1 Then Return True

            '******************************************************************
            If Array.IndexOf(_HiddenFontList, "Arial") > -1 And _
                (pFaceName.IndexOf("Arial") > -1 Or pFullname.IndexOf("Arial") > -1) _
            Then
                IsPartialMatched = True
            End If
            '******************************************************************
            'Franklin Gothic family
            If Array.IndexOf(_HiddenFontList, "Franklin Gothic") > -1 And _
                (pFaceName.IndexOf("Book") = -1 And pFullname.IndexOf("Book") = -1) And _
                (pFaceName.IndexOf("Franklin Gothic") > -1 Or pFullname.IndexOf("Franklin Gothic") > -1) _
            Then
                IsPartialMatched = True
            End If

            '******************************************************************
            If Not IsPartialMatched Then
                ' The parameters are ByVal, so this stripping never changes the caller's strings.
                ' Example: "Segoe UI Light" becomes "Segoe UI " and, after Trim, matches a hidden
                ' "Segoe UI".
                pFaceName = pFaceName.Replace("Light", "")
                pFullname = pFullname.Replace("Light", "")
                pFaceName = pFaceName.Replace("Semilight", "")
                pFullname = pFullname.Replace("Semilight", "")

                pFaceName = pFaceName.Replace("Medium", "")
                pFullname = pFullname.Replace("Medium", "")

                pFaceName = pFaceName.Replace("Semibold", "")
                pFullname = pFullname.Replace("Semibold", "")
                pFaceName = pFaceName.Replace("Semibold", "")
                pFullname = pFullname.Replace("Semibold", "")

                pFaceName = pFaceName.Trim
                pFullname = pFullname.Trim

                If Array.IndexOf(_HiddenFontList, pFaceName) > -1 Then
                    IsPartialMatched = True
                End If

                If Array.IndexOf(_HiddenFontList, pFullname) > -1 Then
                    IsPartialMatched = True
                End If
            End If

            ' Exact matches have already returned, so True here comes only from the partial and
            ' stripped-name checks.
            Return IsPartialMatched

        End Function

        '******************************************************************
        '******************************************************************
        '******************************************************************

        ''' <summary>
        ''' get all 'inactive fonts' from the Windows Registry; for Windows 7 and up
        ''' </summary>
        Private Function GetInactiveFontList() As String()
            Dim arrInactiveFonts() As String = Nothing

            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

            Try
                Dim rk As Microsoft.Win32.RegistryKey = _
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\Font Management\")

                ' A missing key leaves rk Nothing, and the call throws into the Catch. A missing
                ' value returns Nothing, and a value that is not a string array fails the
                ' conversion. All three cases give a Nothing list.
                arrInactiveFonts = rk.GetValue("Inactive Fonts")

                rk.Close()
            Catch ex As Exception
                arrInactiveFonts = Nothing
            End Try
            Return arrInactiveFonts
        End Function
    End Class

End Namespace
