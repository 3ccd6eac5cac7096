Imports System
Imports System.IO
Imports System.Data
Imports System.Math
Imports System.Drawing
Imports System.Object
Imports System.Windows.Forms
Imports Microsoft.Win32

Module modUtility

    ''' <summary>
    ''' Any error is ignored, and the form keeps its current font.
    ''' </summary>
    Public Sub SetFormFont(ByVal pForm As Form)

        Try
            pForm.Font = SystemFonts.IconTitleFont
            pForm.Refresh()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' ModifyString lets MeasureText rewrite the string it is given, so the work is done on a copy
    ''' and pString is left as it was.
    ''' </summary>
    Public Function GetCompactString(pString As String, pWidth As Integer, pFont As Font,
                               pFormatFlags As TextFormatFlags) As String

        Dim lString As String = String.Copy(pString)
        Dim lSize1 As New System.Drawing.Size(pWidth, 0)

        Dim lSize2 As System.Drawing.Size = TextRenderer.MeasureText(lString, pFont, lSize1,
                                          pFormatFlags Or TextFormatFlags.ModifyString)

        Return lString

    End Function

    ''' <summary>
    ''' Returns "" unless the second character is the volume separator. For example,
    ''' "c:\fonts\a.ttf" gives "C:", and a UNC or relative path gives "".
    ''' </summary>
    Public Function GetDriveFromFile(ByVal pFileName As String) As String

        'returns only the drive letter and colon

        Dim lDrive As String = ""
        Dim sc As Char = System.IO.Path.VolumeSeparatorChar
        'since file names can be very long, does not return the dir portion of the path

        If pFileName Is Nothing Then Return ""
        If pFileName.Length = 0 Then Return ""

        If pFileName.Length > 1 Then

            If pFileName.Substring(1, 1) = sc Then
                lDrive = pFileName.Substring(0, 2).ToUpper
            End If
        End If

        Return lDrive

    End Function

    ''' <summary>
    ''' Items are neither quoted nor escaped, so a comma inside an item becomes an extra field.
    ''' {"a","b"} gives "a,b", and an empty list gives "".
    ''' </summary>
    Public Function StringListToCSV(pList As List(Of String)) As String

        Dim sCsv As String = ""

        For Each sLine As String In pList
            sCsv &= IIf(sCsv.Length > 0, ",", "") & sLine
        Next

        Return sCsv

    End Function

    Public Function IsDeviceReady(pDir As String) As Boolean

        'returns TRUE if the device is present and ready. Otherwise, false
        'which can happen on removable drives (cd, floppy, usb) if there is no disk 

        Dim lDir As IO.DirectoryInfo = Nothing

        Dim bRetVal As Boolean = False

        Try

            lDir = New IO.DirectoryInfo(pDir)

            ' Listing the subfolders forces the device to be read. Any exception, including access
            ' denied or a missing folder, makes the result False.
            Dim iCount As Integer = lDir.GetDirectories.Length

            bRetVal = True

        Catch ex As Exception
            bRetVal = False

        End Try

        Return bRetVal

    End Function

    Public Function GetWindowsFolder() As String

        Dim lsysdir As String = ""
        Dim lWinDir As String = ""

        lsysdir = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' Off Windows there is no system folder, and so no Windows folder.
        If lsysdir.Length = 0 Then Return ""
        ' The result is the lower-cased parent of the system folder, such as "c:\windows".
        lWinDir = Directory.GetParent(lsysdir).FullName.ToLower

        Return lWinDir

    End Function

    Public Function GetFontsFolder() As String

        Dim baseKey As RegistryKey = Registry.CurrentUser
        Dim hKey As RegistryKey
        Dim lFolder As String

        ' The key is read from the current user's hive. If the key is missing, hKey is Nothing and
        ' GetValue throws.
        hKey = baseKey.OpenSubKey("software\microsoft\windows\currentversion\explorer\shell folders")

        lFolder = hKey.GetValue("Fonts")
        hKey.Close()
        lFolder = modUtility.TrimTrailingSlash(lFolder)

        Return lFolder

    End Function

    ''' <summary>
    ''' Trims whitespace, then removes at most one trailing backslash. For example, "C:\Fonts\ "
    ''' gives "C:\Fonts". A Nothing path throws.
    ''' </summary>
    Public Function TrimTrailingSlash(pPath As String) As String

        Dim sRetVal As String = ""

        pPath = pPath.Trim

        'если последнего символа "\", то есть в наличии - удаляем его
        If pPath.Trim.Length > 0 AndAlso pPath.Substring(pPath.Length - 1, 1) = "\" Then

            sRetVal = pPath.Substring(0, pPath.Length - 1)
        Else
            sRetVal = pPath

        End If


        TrimTrailingSlash = sRetVal

    End Function

End Module
