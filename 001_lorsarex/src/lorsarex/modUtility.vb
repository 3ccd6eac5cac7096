' Gathers helpers used across the program: starting processes, documents and web addresses;
' building GDI+ fonts for font-family records; measuring ascent and descent; composing RTF and
' clipboard HTML; encoding URLs; placing forms; and asking a web service for a newer release. Font
' work centres on the shared private font collection oPFC. GetGdiPlusFont picks a construction
' path from a cFontFamily's install flags, finds the family in oPFC through FindPfcIndex, and
' stores the index back in the record so later calls skip the search. The launch helpers report
' failures through cTaskDialog rather than throwing, and CheckForUpdates compares the service's
' version with those held in oGlobal.
Option Explicit On

Imports System.Drawing.Text
Imports System.IO
Imports System.Math
Imports System.Reflection
Imports System.Text
Imports Microsoft.Win32
Imports lorsarex.TaskDialog

Namespace lorsarex
Module modUtility

    Public Function IsRuntime() As Boolean
        Return Not Diagnostics.Debugger.IsAttached
    End Function
    Public Function IsDevEnvironment() As Boolean
        Return Diagnostics.Debugger.IsAttached
    End Function
    Public Function IsValidFileName(ByVal pFileName As String) As Boolean
        IsValidFileName = True
        ' IndexOfAny returns -1 only when no character of the name is in the platform's invalid
        ' set, so a separator or any other forbidden character makes this False.
        IsValidFileName = (pFileName.IndexOfAny(Path.GetInvalidFileNameChars) = -1)
    End Function
    Public Function IsValidPathName(ByVal pPath As String) As Boolean
        IsValidPathName = True
        IsValidPathName = (pPath.IndexOfAny(Path.GetInvalidPathChars) = -1)
    End Function
    Public Function StringArrayToString(ByVal pArray() As String, ByVal pDelim As String) As String
        StringArrayToString = ""
        ' Appends each element followed by the delimiter, so {"a","b"} with "," builds "a,b,"
        ' before the trim below returns "a,b".
        For i As Integer = LBound(pArray) To UBound(pArray)
            StringArrayToString &= pArray(i) & pDelim
        Next
        'remove the last pDelim if any
        If StringArrayToString.Length > 0 Then
            ' Right(…, 1) takes a single character, so the trailing delimiter is removed only when
            ' pDelim is one character long.
            If Right(StringArrayToString, 1) = pDelim Then StringArrayToString = Left(StringArrayToString, StringArrayToString.Length - 1)
        End If
    End Function
    ''' <summary>
    ''' Starts the file, folder or program at pPath through the shell with the given window style. A
    ''' failure is shown in a message box rather than thrown, and the Process is disposed on both
    ''' paths.
    ''' </summary>
    Public Sub RunApplication(ByVal pPath As String, ByVal pWindowStyle As ProcessWindowStyle)
        Dim oProcess As New Process
        Dim sMsg As String = ""
        Dim sTitle As String = ""

        oProcess.StartInfo.FileName = pPath
        oProcess.StartInfo.WindowStyle = pWindowStyle
        ' Mono's shell start finds xdg-open for a folder or document but never runs it: hand it over.
        If Environment.OSVersion.Platform = PlatformID.Unix AndAlso (IO.Directory.Exists(pPath) OrElse IO.File.Exists(pPath)) Then oProcess.StartInfo.FileName = "xdg-open" : oProcess.StartInfo.Arguments = """" & pPath & """"

        Try
            oProcess.Start()
        Catch ex As Exception
            sTitle = "Printer's Apprentice could not run the following task."
            sMsg = pPath & vbNewLine & vbNewLine & ex.Message
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
        End Try

        oProcess.Dispose()
        oProcess = Nothing
    End Sub
    Public Sub ShowInWindowsExplorer(ByVal pFileName As String, ByVal pWindowStyle As ProcessWindowStyle)
        Dim oProcInfo As New ProcessStartInfo

        Dim sMsg As String = ""
        Dim sTitle As String = ""

        oProcInfo.FileName = "explorer.exe"
        ' The /select switch opens an explorer window on the file's folder with the file
        ' highlighted. The quotes keep a path that contains spaces as one argument.
        oProcInfo.Arguments = "/select,""" & pFileName & """"
        oProcInfo.WindowStyle = pWindowStyle
        Try
            Process.Start(oProcInfo)
        Catch ex As Exception
            sTitle = "Printer's Apprentice could not run the following task."
            sMsg = pFileName & vbNewLine & vbNewLine & ex.Message
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
        End Try

        oProcInfo = Nothing
    End Sub
    Public Sub LaunchURL(ByVal pURL As String)
        Dim sMsg As String = ""
        Dim sTitle As String = ""

        ' An empty address returns at once without any message.
        If pURL.Length = 0 Then
            Exit Sub
        End If

        Try
            ' Mono's shell start finds xdg-open for an address but never runs it: hand it over.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & pURL & """") Else Process.Start(pURL)

        Catch ex As Exception
            ' Every start failure is reported as a connection problem, whatever the exception
            ' says.
            sTitle = "Printer's Apprentice could not connect to the Internet."
            sMsg = pURL & vbNewLine & vbNewLine & "Please check your Internet connection and firewall software."
            cTaskDialog.ForceEmulationMode = True
            cTaskDialog.UseToolWindowOnXP = False
            cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg, "", "", "", eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the Fonts entry of the per-user shell folders key and closes the key afterwards.
    ''' GetValue returns an Object, which is converted to String on return, and a missing value
    ''' gives Nothing.
    ''' </summary>
    Public Function GetFontsFolder() As String
        Dim oRegKey As RegistryKey
        Dim oFontsKey As RegistryKey
        oRegKey = Registry.CurrentUser
        oFontsKey = oRegKey.OpenSubKey("software\microsoft\windows\currentversion\explorer\shell folders")
        GetFontsFolder = oFontsKey.GetValue("Fonts")
        oFontsKey.Close()
    End Function
    ''' <summary>
    ''' Keeps only the text before the first null character, so "Arial" followed by nulls becomes
    ''' "Arial". Text without a null is returned unchanged.
    ''' </summary>
    Public Function StripNull(ByVal pString As String) As String
        If InStr(pString, vbNullChar) > 0 Then
            StripNull = Microsoft.VisualBasic.Left$(pString, InStr(pString, vbNullChar) - 1)
        Else
            StripNull = pString
        End If
    End Function
    Public Function FileSizeString(ByVal pFileSize As Long) As String
        FileSizeString = ""
        If pFileSize > 0 Then
            ' Gives the size in kibibytes, rounded by CInt, which rounds halves to even. So 1536
            ' bytes gives 1.5 and "2k", and 512 gives 0.5 and "0k". Zero or negative sizes return
            ' the empty string.
            FileSizeString = CInt(pFileSize / 1024).ToString & "k"
        End If
    End Function
    Public Function GetEmbeddedBitmap(ByVal pResource As String) As Bitmap
        'Reference the embedded resource
        Return New Bitmap(Assembly.GetExecutingAssembly.GetManifestResourceStream(pResource))
    End Function
    ''' <summary>
    ''' Builds a GDI+ Font at the given point size along one of three paths: by name for a font
    ''' installed before the program started, from oPFC by a cached index, or from oPFC after a name
    ''' search. A path that fails or yields another family leaves oFont Nothing, and the last step
    ''' then falls back to Arial. pFont is ByRef because its nPfcIndex may be updated.
    ''' </summary>
    Public Function GetGdiPlusFont(ByRef pFont As lorsarex.cFontFamily, ByVal pPointSize As Integer) As Font
        Dim sFaceName As String
        Dim sFontName As String
        Dim oFont As Font = Nothing
        Dim oFontFamily As FontFamily = Nothing
        Dim bSuccess As Boolean = False
        Dim oFontStyle As FontStyle
        Dim sActualFace As String = ""
        Dim nTargetPointSize As Integer
        Dim nPfcIndex As Integer
        Dim bIsItalic As Boolean

        nTargetPointSize = pPointSize
        nPfcIndex = -1
        ' Italic is taken from either the record's flag or the italic byte of its LOGFONT, so a
        ' face that is italic by design gets the Italic style even when bFontItalic is False.
        bIsItalic = (pFont.tENUMLOGFONT.elfLogFont.lfItalic <> 0)
        sFaceName = pFont.sFaceName
        sFontName = pFont.pFullName

        With pFont
            ' The four cases cover every combination of italic (from either source) and bold, so
            ' oFontStyle is always set; italic and bold together give Bold Or Italic.
            Select Case True
                Case .bFontItalic = False _
                     And bIsItalic = False _
                     And .bFontBold = False
                    oFontStyle = FontStyle.Regular
                Case (.bFontItalic = True _
                     Or bIsItalic = True) _
                     And .bFontBold = False
                    oFontStyle = FontStyle.Italic
                Case .bFontItalic = False _
                     And bIsItalic = False _
                     And .bFontBold = True
                    oFontStyle = FontStyle.Bold
                Case (.bFontItalic = True _
                     Or bIsItalic = True) _
                     And .bFontBold = True
                    oFontStyle = FontStyle.Bold Or FontStyle.Italic
            End Select
            If .bInstalled And Not .bRecentlyInstalled Then
                'this font was installed before PA8 was started
                'use the GDI+ framework to instantiate it
                Try
                    sActualFace = pFont.pFullName
                    oFont = New Font(sActualFace, nTargetPointSize, oFontStyle, GraphicsUnit.Point)
                    ' GDI+ quietly substitutes another family when a name is not found, so the
                    ' resulting family name is compared. The full name is tried first, then the
                    ' face name, and a second mismatch leaves oFont Nothing for the Arial
                    ' fallback.
                    If oFont.Name <> sActualFace Then
                        oFont.Dispose()
                        sActualFace = .sFaceName
                        oFont = New Font(sActualFace, nTargetPointSize, oFontStyle, GraphicsUnit.Point)
                        If oFont.Name <> sActualFace Then
                            oFont.Dispose()
                            oFont = Nothing
                        End If
                    End If
                Catch ex As Exception
                    oFont = Nothing
                    Console.Write("bummer: " & sActualFace & vbNewLine)
                End Try
            ElseIf .nPfcIndex <> -1 Then
                'we know this one inside and out
                Try
                    If sFaceName.ToLower = "carta" Then
                        ' This one face is built with gdiCharSet 2 passed to the Font constructor;
                        ' every other family uses the constructor's default character set.
                        oFont = New Font(oPFC.Families(.nPfcIndex), nTargetPointSize, oFontStyle, GraphicsUnit.Point, 2)
                    Else
                        oFont = New Font(oPFC.Families(.nPfcIndex), nTargetPointSize, oFontStyle, GraphicsUnit.Point)
                    End If
                Catch ex As Exception
                    oFont = Nothing
                End Try
            Else
                Debug.Print("GetGdiPlusFont - Finding " & sFontName & ", " & pPointSize)
                ' The search result is written back to pFont.nPfcIndex, so the next call for the
                ' same record takes the cached-index branch above.
                nPfcIndex = FindPfcIndex(pFont)

                If nPfcIndex > -1 Then
                    'update for future reference
                    pFont.nPfcIndex = nPfcIndex
                    'get the font family from the PA8 private collection
                    oFontFamily = oPFC.Families(nPfcIndex)
                    'try to instantiate the GDI+ Font
                    Try
                        oFont = New Font(oFontFamily, nTargetPointSize, oFontStyle, GraphicsUnit.Point)
                    Catch ex As Exception
                        oFont = Nothing
                    End Try
                End If
            End If
            If oFont Is Nothing Then
                oFont = New Font("Arial", nTargetPointSize, oFontStyle, GraphicsUnit.Point)
            End If
        End With
        Return oFont
    End Function

    ''' <summary>
    ''' Scans oPFC in order for the first family whose name equals the record's face name exactly,
    ''' case included. Exit For leaves i on the match, and no match returns -1.
    ''' </summary>
    Public Function FindPfcIndex(ByVal pFont As lorsarex.cFontFamily) As Integer
        Dim i As Integer
        Dim ff As FontFamily = Nothing
        Dim nPfcIndex As Integer
        Dim bFound As Boolean = False

        i = -1
        nPfcIndex = -1

        If Not bFound Then
            'look for the font by name (to get it's index into the PFC)
            For i = 0 To oPFC.Families.Length - 1
                If oPFC.Families(i).Name = pFont.sFaceName Then
                    bFound = True
                    Exit For
                End If
            Next
        End If

        If bFound Then
            nPfcIndex = i
        Else
            nPfcIndex = -1
        End If

        Return nPfcIndex
    End Function
    ''' <summary>Mono's libgdiplus gives no metrics for a family of a private font collection; the
    ''' same face by name, which AddFontResourceEx made known, does.</summary>
    Private Function MetricsFont(ByVal pFont As System.Drawing.Font) As System.Drawing.Font
        Try
            pFont.FontFamily.GetEmHeight(pFont.Style)
            Return pFont
        Catch ex As ArgumentException
            Return New Font(pFont.Name, pFont.Size, pFont.Style, pFont.Unit)
        End Try
    End Function
    ''' <summary>
    ''' Scales the family's cell ascent, in design units, by the font's line height in pixels on g.
    ''' With ascent 1600, line spacing 2000 and a 20-pixel height, the result is 20 * 1600 / 2000 =
    ''' 16. A zero line spacing returns 0 instead of dividing by zero.
    ''' </summary>
    Public Function GetAscentHeight(ByVal pFont As System.Drawing.Font, ByVal g As Graphics) As Integer
        Dim nAscent As Integer
        Dim nLineSpace As Integer
        Dim sngHeight As Single
        Dim sngAscent As Single

        pFont = MetricsFont(pFont)
        nAscent = pFont.FontFamily.GetCellAscent(pFont.Style)
        nLineSpace = pFont.FontFamily.GetLineSpacing(pFont.Style)
        sngHeight = pFont.GetHeight(g)
        If nLineSpace > 0 Then
            sngAscent = sngHeight * nAscent / nLineSpace
        Else
            sngAscent = 0
        End If
        Return CInt(sngAscent)
    End Function
    ''' <summary>
    ''' Uses the same proportion as GetAscentHeight with the cell descent, so ascent and descent of
    ''' one font share the same height and spacing. With descent 400, spacing 2000 and height 20, it
    ''' returns 4.
    ''' </summary>
    Public Function GetDescentHeight(ByVal pFont As System.Drawing.Font, ByVal g As Graphics) As Integer
        Dim nDescent As Integer
        Dim nLineSpace As Integer
        Dim sngHeight As Single
        Dim sngDescent As Single

        pFont = MetricsFont(pFont)
        nDescent = pFont.FontFamily.GetCellDescent(pFont.Style)
        nLineSpace = pFont.FontFamily.GetLineSpacing(pFont.Style)
        sngHeight = pFont.GetHeight(g)
        If nLineSpace > 0 Then
            sngDescent = sngHeight * nDescent / nLineSpace
        Else
            sngDescent = 0
        End If
        Return CInt(sngDescent)
    End Function

    Public Sub CenterFormToParent(ByVal pParent As Form, ByVal pChild As Form)
        pChild.StartPosition = FormStartPosition.Manual
        ' The / operator yields a Double, which the assignment rounds to an Integer. For an
        ' 800-wide parent at Left 100 and a 300-wide child, Left becomes 100 + 400 - 150 = 350.
        pChild.Left = pParent.Left + (pParent.Width / 2) - (pChild.Width / 2)
        pChild.Top = pParent.Top + (pParent.Height / 2) - (pChild.Height / 2)
    End Sub
    Public Function IsDevEnv() As Boolean
        Dim sAppName As String

        IsDevEnv = False

        sAppName = Application.ExecutablePath.ToLower

        ' The path is lower-cased first, and IndexOf must be above 0, so a match counts only past
        ' the first character.
        IsDevEnv = (sAppName.IndexOf("devenv.exe") > 0)

    End Function
    Public Sub ListInstalledFonts()
        Dim oIFC As New InstalledFontCollection
        Dim rffList() As FontFamily = oIFC.Families
        Dim nCount As Integer = rffList.Length
        Dim rff As FontFamily
        Dim sFamilyName As String

        For Each rff In rffList
            sFamilyName = rff.Name
            Debug.WriteLine(sFamilyName)
        Next
    End Sub
    Public Function AddFontToPFC(ByRef oPFC As System.Drawing.Text.PrivateFontCollection, ByVal pFileName As String) As Integer
        Dim nAddIndex As Integer
        AddFontToPFC = -1
        nAddIndex = 0

        Try
            ' A file that cannot be added raises an exception that is caught here, so the caller
            ' is not interrupted.
            oPFC.AddFontFile(pFileName)
        Catch ex As Exception
            AddFontToPFC = -1
        End Try

    End Function

    ''' <summary>
    ''' Letters and digits pass unchanged, and a space becomes "+" or "%20" depending on the flag.
    ''' Every other character becomes % followed by its Asc code in hex, padded to two digits, so "a
    ''' b/" gives "a%20b%2F" or "a+b%2F".
    ''' </summary>
    Public Function URLEncode(StringToEncode As String, Optional UsePlusRatherThanHexForSpace As Boolean = False) As String
        Dim TempAns As String = ""
        Dim CurChr As Integer

        CurChr = 1
        ' Visits each 1-based position once; an empty string ends the loop at once and returns the
        ' empty string.
        Do Until CurChr - 1 = Len(StringToEncode)
            Select Case Asc(Mid(StringToEncode, CurChr, 1))
                Case 48 To 57, 65 To 90, 97 To 122
                    TempAns = TempAns & Mid(StringToEncode, CurChr, 1)
                Case 32
                    If UsePlusRatherThanHexForSpace = True Then
                        TempAns = TempAns & "+"
                    Else
                        TempAns = TempAns & "%" & Hex(32)
                    End If
                Case Else
                    TempAns = TempAns & "%" &
                              Hex(Asc(Mid(StringToEncode, CurChr, 1))).PadLeft(2, "0"c)
            End Select

            CurChr = CurChr + 1
        Loop

        URLEncode = TempAns
    End Function

    ''' <summary>
    ''' Keeps only the file name of pFileName and joins it to pNewPath, so "C:\a\b.ttf" with "D:\x"
    ''' gives "D:\x\b.ttf". An empty name returns the empty string.
    ''' </summary>
    Public Function ChangePathForFileName(ByVal pFileName As String,
                                          ByVal pNewPath As String) As String
        Dim sFileName As String
        ChangePathForFileName = ""
        sFileName = ""

        If pFileName.Length > 0 Then
            sFileName = Path.GetFileName(pFileName)
            ChangePathForFileName = Path.Combine(pNewPath, sFileName)
        End If
    End Function

    ''' <summary>
    ''' Fills a fixed one-character RTF template: the single font-table entry gets the record's
    ''' character set and the font name. The body sets that font at \fs48, which RTF counts in
    ''' half-points, so the character shows at 24 points. A character set of 0 gives \fcharset0.
    ''' </summary>
    Public Function MakeRtfFragment(ByVal pFontName As String, pCharacter As String, ByVal pFF As lorsarex.cFontFamily) As String
        Dim sRet As String = ""
        Dim sTemplate As String = ""

        sTemplate = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fprq2\@fcharset @fontname;}}" & vbNewLine
        sTemplate &= "\uc1\pard\f0\fs48 @char}"

        sRet = sTemplate
        sRet = sRet.Replace("@fontname", pFontName)
        sRet = sRet.Replace("@char", pCharacter)
        sRet = sRet.Replace("@fcharset", "fcharset" & CInt(pFF.nCharacterSet))
        Return sRet
    End Function

    ''' <summary>
    ''' Wraps an HTML fragment in the clipboard HTML header, whose StartHTML, EndHTML, StartFragment
    ''' and EndFragment fields hold offsets from the start of the data. The header is measured first
    ''' with 8-digit zero placeholders, which are as long as the padded real numbers, so the offsets
    ''' can be computed before they are written.
    ''' </summary>
    Public Function MakeClipboardHtmlFragment(ByVal pHTML As String) As String
        Dim newLine As String = System.Environment.NewLine

        Dim dummyPrefix As String = _
            "Version:1.0" & vbCrLf & _
            "StartHTML:" & New [String]("0"c, 8) & vbCrLf & _
            "EndHTML:" & New [String]("0"c, 8) & vbCrLf & _
            "StartFragment:" & New [String]("0"c, 8) & vbCrLf & _
            "EndFragment:" & New [String]("0"c, 8) & vbCrLf
        Dim startFragmentPrefix As String = " "
        Dim endFragmentPostfix As String = "<!-- EndFragment -->"

        ' The placeholder header is 13 + 20 + 18 + 24 + 22 = 97 characters, so the HTML starts at
        ' 97 and, after the two single spaces, the fragment at 99. A 10-character fragment ends at
        ' 109, and the 20-character end marker brings EndHTML to 129.
        Dim htmlStartIndex As Integer = dummyPrefix.Length
        Dim fragmentStartIndex As Integer = htmlStartIndex + startFragmentPrefix.Length + " ".Length
        Dim fragmentEndIndex As Integer = fragmentStartIndex + pHTML.Length
        Dim htmlEndIndex As Integer = fragmentEndIndex + endFragmentPostfix.Length

        Dim sb = New StringBuilder _
            ( _
            "Version:1.0" & vbCrLf & _
            "StartHTML:" & htmlStartIndex.ToString().PadLeft(8, "0"c) & newLine & _
            "EndHTML:" & htmlEndIndex.ToString().PadLeft(8, "0"c) & newLine & _
            "StartFragment:" & fragmentStartIndex.ToString().PadLeft(8, "0"c) & newLine & _
            "EndFragment:" & fragmentEndIndex.ToString().PadLeft(8, "0"c) & newLine & _
            startFragmentPrefix & _
            " " & _
            pHTML & _
            endFragmentPostfix _
            )

        Return sb.ToString()

    End Function
    ''' <summary>
    ''' Renders the whole control at its current size into a new bitmap, which the caller then owns.
    ''' </summary>
    Public Function GetControlBitmap(ByVal pControl As Control) As Bitmap
        Dim nWidth As Integer
        Dim nHeight As Integer
        nWidth = pControl.Width
        nHeight = pControl.Height
        Dim ret As Bitmap = New Bitmap(nWidth, nHeight)
        pControl.DrawToBitmap(ret, New Rectangle(0, 0, nWidth, nHeight))

        Return ret

    End Function

    ''' <summary>
    ''' Asks whether to check, calls the version service for the latest release, and then either
    ''' opens frmNewVersion when that release is newer or reports that the installed one is current.
    ''' DoEvents lets the form repaint before the blocking call, and the wait cursor is reset on
    ''' both the failure and the success path.
    ''' </summary>
    Public Sub CheckForUpdates(ByVal pParentForm As Form)
        Dim oNewVer As svcBRALEREL.cVersion = Nothing
        Dim bNewVersion As Boolean = False
        Dim oForm As frmNewVersion = Nothing
        Dim sTitle As String = ""
        Dim sMsg As String = ""

        Application.DoEvents()
        sTitle = "Check for updates"
        Dim bAnswer As Boolean
        sMsg = "Do you want to check for Printer's Apprentice software updates?"
        TaskDialog.cTaskDialog.UseToolWindowOnXP = False
        bAnswer = TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg,
                                              "", "", "",
                                              eTaskDialogButtons.YesNo, eSysIcons.Question, eSysIcons.Information) = DialogResult.No
        If bAnswer Then
            Exit Sub
        End If
        pParentForm.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try
            Dim oWs As New svcBRALEREL.services
            oNewVer = oWs.GetLatestVersion("PA8", True)
        Catch ex As Exception
            pParentForm.Cursor = Cursors.Default
            sTitle = "Could not connect!"
            sMsg = "Printer's Apprentice could not connect to the Internet to check for a new version. Please check your networking and firewall settings."
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg,
                                                "", "", "",
                                                eTaskDialogButtons.OK, eSysIcons.Error, eSysIcons.Information)
            Exit Sub
        End Try

        pParentForm.Cursor = Cursors.Default

        If Not IsNothing(oNewVer) Then
            ' Versions are compared major first, then minor, then revision. With 8.2.5 installed,
            ' 8.3.0 counts as newer, while an equal 8.2.5 or an older 8.1.9 leaves bNewVersion
            ' False and shows the up-to-date message. A Nothing result shows neither.
            If oNewVer.Major = oGlobal.appVersionMajor And
                 oNewVer.Minor = oGlobal.appVersionMinor And
                 oNewVer.Revision = oGlobal.appVersionRevision Then
            ElseIf oNewVer.Major > oGlobal.appVersionMajor Or
                    (oNewVer.Major = oGlobal.appVersionMajor And oNewVer.Minor > oGlobal.appVersionMinor) Or
                    (oNewVer.Major = oGlobal.appVersionMajor And oNewVer.Minor = oGlobal.appVersionMinor And
                     oNewVer.Revision > oGlobal.appVersionRevision) Then
                bNewVersion = True
            End If
        End If

        If bNewVersion Then
            oForm = New frmNewVersion(pParentForm, oNewVer)
            oForm.ShowDialog()
            oForm = Nothing
        ElseIf Not IsNothing(oNewVer) Then
            sTitle = "You have the latest version."
            sMsg = "The latest version is {0} and you are using version {1}."
            sMsg = String.Format(sMsg, oNewVer.VersionString, oGlobal.appVersionString)
            TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, sTitle, sMsg,
                                                "", "", "",
                                                eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 for a blank or nonexistent name and for any error while reading the length, so 0
    ''' can mean empty, missing or unreadable.
    ''' </summary>
    Public Function FileSize(ByVal pFilename As String) As Long
        Dim iLen As Long = 0
        pFilename = pFilename.Trim

        If pFilename.Length = 0 Then Return iLen
        If Not File.Exists(pFilename) Then Return iLen

        Try
            iLen = FileLen(pFilename)
        Catch ex As Exception
            iLen = 0
        End Try

        Return iLen
    End Function

    ''' <summary>
    ''' Centres the form on the working area of the screen it is on.
    ''' </summary>
    Public Sub CenterForm(ByVal pForm As Form)
        Dim rc As Rectangle = Screen.FromControl(pForm).WorkingArea
        pForm.StartPosition = FormStartPosition.Manual
        ' Integer division keeps the position whole, and the working area leaves out the taskbar.
        ' A 400-pixel form on a 1000-wide area starting at 0 gets Left 300.
        pForm.Left = rc.Left + (rc.Width - pForm.Width) \ 2
        pForm.Top = rc.Top + (rc.Height - pForm.Height) \ 2
    End Sub

    ''' <summary>
    ''' Opens the Fonts page of Windows Settings.
    ''' </summary>
    Public Sub LaunchWindowsSettingsFonts()
        LaunchURL("ms-settings:fonts")
    End Sub

    ''' <summary>
    ''' Opens the Fonts folder, which the shell shows as the Fonts control panel.
    ''' </summary>
    Public Sub LaunchWindowsControlPanelFonts()
        ' Opens the folder found through SHGetFolderPath with RunApplication, so a failure shows
        ' the same message box as any other launch.
        RunApplication(GetSystemFontFolder(), ProcessWindowStyle.Normal)
    End Sub

End Module
End Namespace
