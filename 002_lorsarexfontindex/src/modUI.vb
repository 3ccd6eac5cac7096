' Sizes combo box dropdowns and identifies the running Windows release. GetOsConstant calls
' GetOSVersionString and maps the returned name onto eOsPlatform, so both functions must agree on
' the exact strings. Any name without a matching case, including Unknown, Windows 2000, Windows
' Server 2008 R2, Windows Server 2012 or an empty string, becomes Windows10.
Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Windows.Forms


Public Module modUI

    ''' <summary>
    ''' Returns the width rather than setting DropDownWidth, so the caller applies it.
    ''' </summary>
    Public Function SetComboBoxDropdownWidth(ByVal cb As ComboBox) As Integer

        'calculate the width needed to show the widest item, plus room for the scroll bar

        Dim iMax As Integer = 0
        Dim iTextW As Integer = 0
        Dim sTest As String = ""

        ' The loop casts each item to cListItem, so a combo box holding any other item type throws
        ' InvalidCastException.
        For Each li As cListItem In cb.Items
            sTest = li.Text
            iTextW = TextRenderer.MeasureText(sTest, cb.Font).Width
            If (iTextW > iMax) Then iMax = iTextW
        Next

        ' Example: items measuring 120 and 180 pixels with a 17-pixel scroll bar give 197. An
        ' empty list gives just the scroll bar width.
        SetComboBoxDropdownWidth = (iMax + SystemInformation.VerticalScrollBarWidth)

    End Function

    Public Function GetOsConstant() As eOsPlatform

        Dim sString As String = "Windows 7"
        Dim eOS As eOsPlatform = eOsPlatform.Windows10
        sString = modUI.GetOSVersionString()

        Select Case sString

            Case "Windows XP", "Windows 2003"
                eOS = eOsPlatform.XP

            Case "Windows Vista", "Windows 2008", "Windows Server 2008"
                eOS = eOsPlatform.Vista

            Case "Windows 7"
                eOS = eOsPlatform.Windows7

            Case "Windows 8", "Windows 8.1"
                eOS = eOsPlatform.Windows8

            Case "Windows 10"
                eOS = eOsPlatform.Windows10
            ' Unrecognised names default to the newest platform rather than Undefined.
            Case Else
                eOS = eOsPlatform.Windows10
        End Select

        Return eOS

    End Function

    ''' <summary>
    ''' Builds the name from the Environment.OSVersion platform and major and minor numbers, using
    ''' the OSFullName text only where releases share a version number. Returns an empty string for
    ''' a platform not listed, or for a minor number with no case under major 5 or 6.
    ''' </summary>
    Public Function GetOSVersionString() As String

        'the following code gets the operating system version

        Dim VerNumStr As String = ""
        Dim sTestVersion As String = ""

        ' Vista and Server 2008 share 6.0, and Windows 7 and Server 2008 R2 share 6.1, so the
        ' product name text is what separates them.
        sTestVersion = My.Computer.Info.OSFullName

        'Use the PlatformID enumeration. (Source: http://www.visual-basic-tutorial.com/pages/operating-system-version.htm)
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                VerNumStr = "Win 3.1"
            Case PlatformID.Win32Windows
                'the minor version determines whether we are working with win95/98/me
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        VerNumStr = "Windows 95"
                    Case 10
                        VerNumStr = "Windows 98"
                    Case 90
                        VerNumStr = "Windows ME"
                    Case Else
                        VerNumStr = "Unknown"
                End Select
            Case PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        '      if the major version is 3 it windows NT 3.51
                        VerNumStr = "Windows NT 3.51"
                    Case 4
                        '      if the major version is 4 it windows NT 4
                        VerNumStr = "Windows NT 4.0"
                    Case 5
                        '      if the major version is 5, thats when things get a bit trickier
                        '      with Windows 2000, WinXP and Server 2003 all being version 5

                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                VerNumStr = "Windows 2000"
                            Case 1
                                VerNumStr = "Windows XP"
                            Case 2
                                VerNumStr = "Windows 2003"
                        End Select
                    Case 6
                        '       We can tell by minor version whether we are Vista or Windows7
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                If sTestVersion.IndexOf("Vista") > -1 Then
                                    VerNumStr = "Windows Vista"
                                Else
                                    VerNumStr = "Windows Server 2008"
                                End If

                            Case 1
                                If sTestVersion.IndexOf("2008") > -1 Then
                                    VerNumStr = "Windows Server 2008 R2"
                                Else
                                    VerNumStr = "Windows 7"
                                End If

                            Case 2

                                ' Cases are tested in order and the first true one wins. Windows
                                ' 8.1 must be checked before Windows 8 because the shorter text is
                                ' contained in the longer one. Processes without a manifest
                                ' declaring newer support see Windows 8.1 and 10 reported as 6.2,
                                ' hence the name test.
                                Select Case True
                                    Case sTestVersion.IndexOf("2012") > -1
                                        VerNumStr = "Windows Server 2012"

                                    Case sTestVersion.IndexOf("Windows 10") > -1
                                        VerNumStr = "Windows 10"

                                    Case sTestVersion.IndexOf("Windows 8.1") > -1
                                        VerNumStr = "Windows 8.1"

                                    Case sTestVersion.IndexOf("Windows 8") > -1
                                        VerNumStr = "Windows 8"

                                    Case Else
                                        ' Any other 6.2 system returns its full OS name.
                                        VerNumStr = sTestVersion

                                End Select
                        End Select
                    ' Major versions above 6, such as 10, land here.
                    Case Else
                        '       Unknown
                        VerNumStr = "Unknown"
                End Select
            Case PlatformID.WinCE
                VerNumStr = "Windows CE"
        End Select

        Return VerNumStr

    End Function

End Module
