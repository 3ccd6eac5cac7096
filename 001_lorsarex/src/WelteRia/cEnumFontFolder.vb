' Scans a list of font files (TrueType and OpenType files, and Type 1 fonts as PFM metric files
' with PFB partners) and builds a cFontFamily record for each valid one in a collection. Each
' record is checked against the registry and against the installed-font list to set its install
' status and icon. ReadFonts then adds each font privately to this process, asks GDI for its
' LOGFONT through EnumSingleFont and its callback, and removes it again. FileList, InstalledFonts
' and hWnd must be set before reading. EnumSingleFont and the callback share _CurrentFont and
' mbEnumerated, which must be set before each GDI enumeration.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.Collections

Namespace WelteRia
Public Class cEnumFontFolder
    ''' <summary>
    ''' Raised by ReadFonts once per file before parsing, with a 1-based position and the FileList
    ''' count as total, whether or not the file turns out valid.
    ''' </summary>
    Public Event FontReadStart(ByVal pFilename As String, ByVal pCount As Integer, ByVal pTotal As Integer)
    ''' <summary>
    ''' Raised only after a file parses as valid. ReadFonts raises it for both TrueType and Type 1,
    ''' while ReadSingleFont raises it only for Type 1 (.pfm).
    ''' </summary>
    Public Event FontRead(ByVal pFilename As String, ByVal pFontName As String, ByVal pCount As Integer, ByVal pTotal As Integer)
    ''' <summary>
    ''' Raised by ReadFonts after a record has been added and its temporary install and uninstall
    ''' are done, with the record's index in FontList.
    ''' </summary>
    Public Event FontReadEnd(ByVal pFF As cFontFamily, ByVal nItemIndex As Integer)
    Public Event FontEnumEnd(ByVal pEnumIndex As Integer, ByVal pFontCount As Integer)
    ''' <summary>
    ''' Records built by ReadFonts and ReadSingleFont, exposed through FontList. The indexes that
    ''' TempInstall and TempUninstall take refer to this collection.
    ''' </summary>
    Private mFonts As cFontFamilyCollection
    ''' <summary>
    ''' Paths to scan. Must be set before ReadFonts, which takes the progress bar maximum and the
    ''' event totals from its Count.
    ''' </summary>
    Private mFileList As ArrayList
    Private msPath As String
    ''' <summary>
    ''' Counts records added by ReadFonts and is reset by ClearFonts; ReadSingleFont leaves it
    ''' unchanged.
    ''' </summary>
    Private mnFontCount As Integer
    Private mnFontThrottle As Integer
    Private moForm As System.Windows.Forms.Form
    Private mnIncludePostscript As Boolean
    Private mbEnableFontSmoothing As Boolean
    ''' <summary>
    ''' Device context taken from the window in mnHwnd at the start of each EnumSingleFont call and
    ''' released at its end.
    ''' </summary>
    Private mnHdc As IntPtr
    Private mnHwnd As IntPtr
    ''' <summary>
    ''' Set False before each enumeration and True by the callback once it has copied a LOGFONT.
    ''' EnumSingleFont uses it to decide whether to retry with the face name.
    ''' </summary>
    Private mbEnumerated As Boolean
    ''' <summary>
    ''' Record the enumeration callback writes into. The callback has no other way to reach the
    ''' target, so EnumSingleFont sets this before calling GDI.
    ''' </summary>
    Private _CurrentFont As cFontFamily

    ''' <summary>
    ''' While ReadFonts runs, this form's CancelClicked is wired to CancelRead.
    ''' </summary>
    Private WithEvents _ProgressForm As frmRefreshFonts

    ''' <summary>
    ''' Checked at the top of each ReadFonts loop pass and reset when ReadFonts starts, so a cancel
    ''' made before ReadFonts is called has no effect.
    ''' </summary>
    Private bCancelRead As Boolean
    ''' <summary>
    ''' Must be set through InstalledFonts before reading. Both read methods compare its records'
    ''' file paths to mark bFileUsed.
    ''' </summary>
    Private moInstalledFonts As cEnumFonts
    Private msSystemFontFolder As String
    ''' <summary>
    ''' Passed to GetFontRegistryEntry on every registry lookup.
    ''' </summary>
    Private moATM As cATM


    ''' <summary>
    ''' Flag for AddFontResourceEx and RemoveFontResourceEx that makes an added font visible only to
    ''' this process and not persistent. Both calls must use it so that the removal matches the
    ''' addition.
    ''' </summary>
    Private Const FR_PRIVATE As Int32 = &H10


    Public Delegate Function CallBack(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByRef lpParam As FontType) As Integer
    'Win32 Declarations
    Public Delegate Function EnumFontFamiliesExCallbackDelegate(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpParam As Integer) As Integer

    Private Declare Function GetWindowDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
    Private Declare Function DeleteDC Lib "gdi32" (ByVal hdc As Integer) As Boolean
    ''' <summary>
    ''' ANSI entry point. It returns the value the last callback returned. LParam carries the font
    ''' type here, which the callback ignores.
    ''' </summary>
    Declare Function EnumFontFamiliesEx Lib "gdi32.dll" Alias "EnumFontFamiliesExA" (ByVal hDC As IntPtr, ByRef lpLogFont As LOGFONT, ByVal lpEnumFontFamProc As EnumFontFamiliesExCallbackDelegate, ByVal LParam As Integer, ByVal dw As Integer) As Integer

    ''' <summary>
    ''' ANSI entry points; the path is marshalled as an ANSI string. A result of zero means nothing
    ''' was added or removed, so both Temp methods test for a result above zero.
    ''' </summary>
    Private Declare Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExA" (ByVal lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer
    Private Declare Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExA" (ByVal lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer

    ''' <summary>
    ''' Defaults: font smoothing on, which CopyLogFont uses to choose lfQuality. The record
    ''' collection and the registry helper are created here, and FileList, InstalledFonts and hWnd
    ''' still need setting.
    ''' </summary>
    Sub New()
        mFonts = New cFontFamilyCollection
        msPath = ""
        mnFontThrottle = 99999
        mnIncludePostscript = True
        mbEnableFontSmoothing = True
        mbEnumerated = False
        bCancelRead = False
        moATM = New cATM
    End Sub

    'added 3-20-07
    Public Function TempUninstall(ByVal pIndex As Integer) As Boolean
        ' Removes a font that TempInstall added. The name string must be built exactly as
        ' TempInstall built it for the removal to match. Returns True only when the GDI call
        ' reports success.
        Dim vntReturn As Int32
        Dim nFontType As FontType = FontList.Item(pIndex).nFontType
        Dim sFontFile As String = FontList.Item(pIndex).sFontFile
        Dim sMetricFile As String = FontList.Item(pIndex).sMetricFile

        vntReturn = 0
        ' Types other than TrueType, OpenType, OpenType_Postscript and Type1 fall through with 0
        ' and return False.
        Select Case nFontType
            Case FontType.TrueType, FontType.OpenType
                vntReturn = RemoveFontResourceEx(sFontFile, FR_PRIVATE, 0)
            Case FontType.OpenType_Postscript, FontType.Type1
                ' Type 1 fonts are named as "metric|font". For example, "a.pfm" with "a.pfb" gives
                ' "a.pfm|a.pfb", the same string TempInstall passes when adding.
                Dim SpecialOpenTypeLoadFont As String = sMetricFile + "|" + sFontFile
                ' With no metric file, only the font file path is used, again mirroring
                ' TempInstall.
                If String.IsNullOrEmpty(sMetricFile) Then SpecialOpenTypeLoadFont = sFontFile
                vntReturn = RemoveFontResourceEx(SpecialOpenTypeLoadFont, FR_PRIVATE, 0)
        End Select

        TempUninstall = (CInt(vntReturn) > 0)
    End Function

    ''' <summary>
    ''' Adds the font privately and, on success, fills in its LOGFONT through EnumSingleFont if the
    ''' record has none yet, recording the outcome in bHasLogFont. The result is True only when both
    ''' the install and the enumeration succeed. A record that already has its LOGFONT leaves
    ''' nLogfont at 0, so the result is then False even when the install worked.
    ''' </summary>
    Public Function TempInstall(ByVal pIndex As Integer) As Boolean
        Dim vntReturn As Int32
        Dim sFontFile As String = FontList.Item(pIndex).sFontFile
        Dim sMetricFile As String = FontList.Item(pIndex).sMetricFile
        Dim sFullName As String = FontList.Item(pIndex).sFullName
        Dim nFontType As FontType = FontList.Item(pIndex).nFontType
        Dim nErrnum As Integer
        Dim bInstall_OK As Boolean
        Dim nLogfont As Integer

        vntReturn = 0
        nErrnum = 0
        bInstall_OK = False

        Select Case nFontType
            Case FontType.TrueType, FontType.OpenType
                sFullName = sFullName
                vntReturn = AddFontResourceEx(sFontFile, FR_PRIVATE, IntPtr.Zero)
                bInstall_OK = (CInt(vntReturn) > 0)
            Case FontType.OpenType_Postscript, FontType.Type1
                Dim SpecialOpenTypeLoadFont As String = sMetricFile + "|" + sFontFile
                If String.IsNullOrEmpty(sMetricFile) Then SpecialOpenTypeLoadFont = sFontFile
                ' Uses the same pipe-joined or plain name that TempUninstall builds for removal.
                vntReturn = AddFontResourceEx(SpecialOpenTypeLoadFont, FR_PRIVATE, 0)
                bInstall_OK = (CInt(vntReturn) > 0)

        End Select


        ' NEW CODE added 3-20-07  
        'first check to see if font has already been enumerated     
        If (bInstall_OK And Not (FontList.Item(pIndex).bHasLogFont)) Then
            ' EnumSingleFont writes the found LOGFONT directly into this record through
            ' _CurrentFont and returns the GDI enumeration result.
            nLogfont = EnumSingleFont(FontList.Item(pIndex))
            FontList.Item(pIndex).bHasLogFont = (nLogfont > 0)
        End If

        TempInstall = (bInstall_OK And (nLogfont > 0))


    End Function
    'added 3-20-07
    Public Sub CancelRead()

        ' Also the handler for the progress form's CancelClicked. The file being parsed when this
        ' is set still finishes, and the loop stops before the next one.
        bCancelRead = True

    End Sub

    ''' <summary>
    ''' ReadFonts calls this first, so each full scan starts empty. ReadSingleFont does not, and
    ''' appends to what is already there.
    ''' </summary>
    Public Sub ClearFonts()

        mFonts.Clear()
        mnFontCount = 0

    End Sub


    ''' <summary>
    ''' Parses one path and appends a record if it is valid. It returns the new index, or -1 for a
    ''' null, empty, unrecognised or invalid file. Unlike ReadFonts it neither installs nor
    ''' enumerates the font, and raises neither FontReadStart nor FontReadEnd.
    ''' </summary>
    Public Function ReadSingleFont(ByVal pPath As String) As Integer
        Dim nFontCount As Integer = 0
        Dim bFileOK As Boolean
        Dim cFF As cFontFamily
        Dim oFIS As FontInstallStatus

        Dim cTT As New cTrueTypeInfo ' VB.NET class
        Dim cT1 As New cTypeOneInfo ' VB.NET class
        Dim sExt As String = ""
        Dim sKey As String = ""
        Dim bMatch As Boolean = False
        Dim sPFM As String = ""
        Dim sPFB As String = ""
        Dim sFileName As String = pPath
        Dim sFullName As String = ""
        Dim sStatus As String = ""
        Dim nItemIndex As Integer
        Dim oFF As cFontFamily

        cFF = Nothing
        oFIS = Nothing
        nItemIndex = -1

        bFileOK = False
        ' Null and empty paths both return -1 before any record is created.
        If (Not (pPath Is Nothing)) Then
            If (pPath.Length = 0) Then
                Return nItemIndex
            End If
        Else
            Return nItemIndex

        End If

        cFF = New cFontFamily
        oFIS = New FontInstallStatus(FontInstallStatus.StatusValue.NotInstalled)
        ' Always 1 here. It is used only as the position in the FontRead event.
        nFontCount = nFontCount + 1

        sExt = Path.GetExtension(sFileName).ToLower
        ' A .pfb path is redirected to its metric file because Type 1 data is read from the PFM.
        ' For example, "x\Foo.pfb" becomes "x\Foo.pfm", and the ".pfm" branch runs.
        If (sExt = ".pfb") Then
            sFileName = Path.ChangeExtension(sFileName, "pfm")
            sExt = Path.GetExtension(sFileName).ToLower
        End If

        Select Case sExt
            Case ".ttf", ".otf"
                cTT.TrueTypeFile = pPath
                cTT.RefreshFontInfo()
                If cTT.ValidTrueTypeFile Then
                    sFullName = cTT.FullFamilyName
                    cFF.sFullName = sFullName
                    cFF.sFaceName = cTT.FontFamily

                    cFF.sFontFile = sFileName
                    cFF.nFontType = cTT.FileFormat
                    cFF.lFontFileSize = cTT.FileSizeBytes
                    cFF.sFontFileSize = cTT.FileSizeString

                    ' The detected format decides the icon and validity. None leaves bFileOK False
                    ' so the record is dropped, and both OpenType outline kinds get the same icon.
                    Select Case cTT.FileFormat
                        Case FontFileFormat.None
                            bFileOK = False
                        Case FontFileFormat.TrueType_CollectionTTC
                            cFF.nIcon = FontDocumentIcon.TVB_OPENTYPETT
                            bFileOK = True
                        Case FontFileFormat.TrueType
                            cFF.nIcon = FontDocumentIcon.TVB_TRUETYPE

                            bFileOK = True

                        Case FontFileFormat.OpenType
                            Select Case cTT.OutlineType
                                Case FontOutlineType.TrueTypeOutline
                                    cFF.nIcon = FontDocumentIcon.TVB_OPENTYPEO
                                Case FontOutlineType.PostscriptOutline
                                    cFF.nIcon = FontDocumentIcon.TVB_OPENTYPEO
                            End Select
                            bFileOK = True
                    End Select
                    cFF.nOutlineType = cTT.OutlineType

                    ' A result of "unknown" means the full name is not registered, which is what
                    ' bInstalled records.
                    sKey = GetFontRegistryEntry(cFF.sFullName, cFF.nFontType, moATM)


                    cFF.bInstalled = (sKey <> "unknown")
                    ' Registry-style entry name. For example, full name "Foo Bold" from a .ttf
                    ' gives "Foo Bold (TrueType)".
                    Select Case sExt
                        Case ".ttf"
                            cFF.sIniEntry = cFF.sFullName & " (TrueType)"
                        Case ".otf"
                            cFF.sIniEntry = cFF.sFullName & " (OpenType)"
                    End Select

                    cFF.sIniValue = sKey
                    cFF.bFontBold = cTT.IsBold
                    cFF.bFontItalic = cTT.IsItalic
                    cFF.nFontWeight = cTT.Weight

                End If


            Case ".pfm"
                sPFM = ""
                sPFB = ""
                sFullName = ""
                sStatus = ""
                ' The PFB partner is found by swapping the extension: "x\Foo.pfm" gives
                ' "x\Foo.pfb".
                sPFB = Path.ChangeExtension(sFileName, "pfb")
                cT1.PFMFile = sFileName

                ' Valid only when the metric file reads as valid and the helper reports a
                ' non-empty PFB path.
                bFileOK = (cT1.ValidFile And (cT1.PFBFile.Length > 0))
                If bFileOK Then
                    sFullName = cT1.WindowsName
                    sStatus = cT1.PostScriptName.Replace("-", "-")
                    RaiseEvent FontRead(sFileName, sFullName, nFontCount, mFileList.Count)

                    ' For Type 1 the full name holds the PostScript name and the face name holds
                    ' the Windows name. EnumSingleFont tries sFullName first and falls back to
                    ' sFaceName.
                    cFF.sFullName = sStatus
                    cFF.sFaceName = sFullName
                    cFF.sMetricFile = sFileName
                    cFF.sMetricFileSize = CStr(0)
                    cFF.sFontFile = sPFB    ' added 5/14/04
                    cFF.lMetricFileSize = cT1.MetricFileSizeBytes
                    cFF.sMetricFileSize = cT1.MetricFileSizeString
                    cFF.lFontFileSize = cT1.FontFileSizeBytes
                    cFF.sFontFileSize = cT1.FontFileSizeString
                    cFF.nFontType = FontType.Type1
                    cFF.nIcon = FontDocumentIcon.TVB_TYPE1

                    sKey = GetFontRegistryEntry(cFF.sFullName, cFF.nFontType, moATM)
                    cFF.bInstalled = (sKey <> "unknown")
                    ' Entry name is the PostScript name with hyphens turned to spaces, for example
                    ' "Foo-Bold" becomes "Foo Bold".
                    cFF.sIniEntry = sStatus.Replace("-", " ")
                    cFF.sIniValue = sKey
                    cFF.nFontWeight = cT1.Weight
                    cFF.bFontBold = cT1.Bold
                    cFF.bFontItalic = cT1.Italic
                    cFF.nOutlineType = FontOutlineType.Postscript
                    bFileOK = True
                Else
                    bFileOK = False
                End If
        End Select

        ' Case-insensitive path comparison against every installed record. The loop does not stop
        ' early, and bFileUsed is only ever set to True. Needs InstalledFonts set.
        If bFileOK Then
            ' check if this is an already installed font file check for resource leaks here
            For Each oFF In moInstalledFonts.FontList
                bMatch = (oFF.sFontFile.ToLower = cFF.sFontFile.ToLower)
                If bMatch Then
                    cFF.bFileUsed = True
                End If
            Next
        End If


        ' Keeps the type icon before the status step may replace it with the Windows icon.
        cFF.nOriginalIcon = cFF.nIcon

        If (bFileOK = True) Then
            ' The first true case wins. Registered by name and file in use gives Installed.
            ' Registered by name but a different file gives SameNameInstalled. Not registered
            ' gives NotInstalled and keeps the type icon.
            Select Case True

                Case (cFF.bInstalled And cFF.bFileUsed)
                    oFIS.NumericValue = FontInstallStatus.StatusValue.Installed
                    cFF.nIcon = FontDocumentIcon.TVB_WINDOWS
                Case (cFF.bInstalled And Not cFF.bFileUsed)
                    oFIS.NumericValue = FontInstallStatus.StatusValue.SameNameInstalled
                    cFF.nIcon = FontDocumentIcon.TVB_WINDOWS


                Case (Not (cFF.bInstalled))
                    oFIS.NumericValue = FontInstallStatus.StatusValue.NotInstalled
            End Select
            cFF.nInstallStatus = oFIS
        End If

        If (bFileOK = True) Then
            mFonts.Add(cFF)
            ' Index looked up after adding so the caller can address this record in FontList.
            nItemIndex = mFonts.IndexOf(cFF)
        End If

        ReadSingleFont = nItemIndex

    End Function

    ''' <summary>
    ''' Full scan of FileList. It clears earlier results, wires the progress form's cancel, and
    ''' parses each file. Each valid record is added, counted, and briefly installed and removed so
    ''' its LOGFONT is captured, and then FontReadEnd is raised. The loop itself never sets the
    ''' progress bar's value.
    ''' </summary>
    Public Sub ReadFonts()

        Dim nFontCount As Integer = 0
        Dim bFileOK As Boolean
        Dim cFF As cFontFamily
        Dim oFIS As FontInstallStatus

        Dim cTT As New cTrueTypeInfo ' VB.NET class
        Dim cT1 As New cTypeOneInfo ' VB.NET class
        Dim sExt As String = ""
        Dim sKey As String = ""
        Dim bMatch As Boolean = False
        Dim sPFM As String = ""
        Dim sPFB As String = ""
        Dim sFileName As String = ""
        Dim sFullName As String = ""
        Dim sStatus As String = ""
        Dim nItemIndex As Integer
        Dim oFF As cFontFamily

        cFF = Nothing
        oFIS = Nothing

        Me.ClearFonts()
        bCancelRead = False

        ' Bar range runs 1 to the file count, matching the 1-based nFontCount passed in the
        ' events.
        If Not IsNothing(_ProgressForm) Then
            AddHandler Me._ProgressForm.CancelClicked, AddressOf Me.CancelRead
            Me._ProgressForm.ProgressBar.Minimum = 1
            Me._ProgressForm.ProgressBar.Maximum = mFileList.Count
        End If

        'added '3-20-07
        For Each sFileName In mFileList
            ' Checked once per file, so a cancel stops the scan between files with the records
            ' read so far kept.
            If bCancelRead Then ' added 1/30/03
                Exit For
            End If

            bFileOK = False
            ' A fresh record and status for each file, so entries in the collection never share
            ' objects.
            cFF = New cFontFamily
            oFIS = New FontInstallStatus(FontInstallStatus.StatusValue.NotInstalled)

            nFontCount = nFontCount + 1
            ' Counts every file, valid or not, so the event position matches the file's place in
            ' FileList.
            RaiseEvent FontReadStart(sFileName, nFontCount, mFileList.Count)

            sExt = Path.GetExtension(sFileName).ToLower
            If sFileName.ToLower = "c:\dev\1fonts\fat.ttf" Then  ' scalexp can't read this file - smells like memory overwrite bug.
            End If

            ' Only .ttf, .otf and .pfm are parsed here. A .pfb in the list is skipped rather than
            ' redirected, so a PFM and PFB pair yields one record.
            Select Case sExt
                Case ".ttf", ".otf"
                    cTT.TrueTypeFile = sFileName
                    cTT.RefreshFontInfo()
                    If cTT.ValidTrueTypeFile Then
                        sFullName = cTT.FullFamilyName
                        cFF.sFullName = sFullName
                        cFF.sFaceName = cTT.FontFamily
                        RaiseEvent FontRead(sFileName, cFF.sFullName, nFontCount, mFileList.Count)
                        cFF.sFontFile = sFileName
                        cFF.nFontType = cTT.FileFormat
                        cFF.lFontFileSize = cTT.FileSizeBytes
                        cFF.sFontFileSize = cTT.FileSizeString

                        Select Case cTT.FileFormat
                            Case FontFileFormat.None
                                bFileOK = False
                            Case FontFileFormat.TrueType_CollectionTTC
                                cFF.nIcon = FontDocumentIcon.TVB_OPENTYPETT
                                bFileOK = True

                            Case FontFileFormat.TrueType
                                cFF.nIcon = FontDocumentIcon.TVB_TRUETYPE

                                bFileOK = True

                            Case FontFileFormat.OpenType
                                Select Case cTT.OutlineType
                                    Case FontOutlineType.TrueTypeOutline
                                        cFF.nIcon = FontDocumentIcon.TVB_OPENTYPEO
                                    Case FontOutlineType.PostscriptOutline
                                        cFF.nIcon = FontDocumentIcon.TVB_OPENTYPEO
                                End Select

                                bFileOK = True
                        End Select
                        cFF.nOutlineType = cTT.OutlineType

                        sKey = GetFontRegistryEntry(cFF.sFullName, cFF.nFontType, moATM)

                        cFF.bInstalled = (sKey <> "unknown")
                        Select Case sExt
                            Case ".ttf"
                                cFF.sIniEntry = cFF.sFullName & " (TrueType)"
                            Case ".otf"
                                cFF.sIniEntry = cFF.sFullName & " (OpenType)"
                        End Select

                        cFF.sIniValue = sKey
                        cFF.bFontBold = cTT.IsBold
                        cFF.bFontItalic = cTT.IsItalic
                        cFF.nFontWeight = cTT.Weight
                    End If

                Case ".pfm"
                    sPFM = ""
                    sPFB = ""
                    sFullName = ""
                    sStatus = ""
                    sPFB = Path.ChangeExtension(sFileName, "pfb")
                    cT1.PFMFile = sFileName

                    bFileOK = (cT1.ValidFile And (cT1.PFBFile.Length > 0))
                    If bFileOK Then
                        sFullName = cT1.WindowsName
                        sStatus = cT1.PostScriptName.Replace("-", "-")
                        RaiseEvent FontRead(sFileName, sFullName, nFontCount, mFileList.Count)

                        cFF.sFullName = sStatus
                        cFF.sFaceName = sFullName
                        cFF.sMetricFile = sFileName
                        cFF.sMetricFileSize = CStr(0)
                        cFF.sFontFile = sPFB
                        cFF.lMetricFileSize = cT1.MetricFileSizeBytes
                        cFF.sMetricFileSize = cT1.MetricFileSizeString
                        cFF.lFontFileSize = cT1.FontFileSizeBytes
                        cFF.sFontFileSize = cT1.FontFileSizeString

                        cFF.nFontType = FontType.Type1
                        cFF.nIcon = FontDocumentIcon.TVB_TYPE1

                        sKey = GetFontRegistryEntry(cFF.sFullName, cFF.nFontType, moATM)
                        cFF.bInstalled = (sKey <> "unknown")
                        cFF.sIniEntry = sStatus.Replace("-", " ")
                        cFF.sIniValue = sKey
                        cFF.nFontWeight = cT1.Weight
                        cFF.bFontBold = cT1.Bold
                        cFF.bFontItalic = cT1.Italic
                        cFF.nOutlineType = FontOutlineType.Postscript
                        bFileOK = True
                    Else
                        bFileOK = False
                    End If
            End Select

            If bFileOK Then
                ' check if this is an already installed font file check for resource leaks here
                For Each oFF In moInstalledFonts.FontList
                    bMatch = (oFF.sFontFile.ToLower = cFF.sFontFile.ToLower)
                    If bMatch Then
                        cFF.bFileUsed = True
                    End If
                Next
            End If

            cFF.nOriginalIcon = cFF.nIcon

            If (bFileOK = True) Then
                Select Case True

                    Case (cFF.bInstalled And cFF.bFileUsed)
                        oFIS.NumericValue = FontInstallStatus.StatusValue.Installed
                        cFF.nIcon = FontDocumentIcon.TVB_WINDOWS
                    Case (cFF.bInstalled And Not cFF.bFileUsed)
                        oFIS.NumericValue = FontInstallStatus.StatusValue.SameNameInstalled
                        cFF.nIcon = FontDocumentIcon.TVB_WINDOWS


                    Case (Not (cFF.bInstalled))
                        oFIS.NumericValue = FontInstallStatus.StatusValue.NotInstalled
                End Select
                cFF.nInstallStatus = oFIS
            End If

            If (bFileOK = True) Then

                ' Add's return value is the index that the Temp calls and the event use.
                nItemIndex = mFonts.Add(cFF)     'added 3/3/07
                mnFontCount = mnFontCount + 1
                ' The temporary private install makes the font visible to GDI so EnumSingleFont
                ' can fill its LOGFONT. Removing it at once leaves the process's font set as
                ' before. Both results are ignored, so a failed install leaves the record with
                ' bHasLogFont False.
                TempInstall(nItemIndex)          'added 3/3/07
                TempUninstall(nItemIndex)        'added 3/3/07
                RaiseEvent FontReadEnd(cFF, nItemIndex)
            End If

        Next

        ' Paired with the AddHandler above, so a later ReadFonts does not attach a second handler
        ' to the same form.
        If Not IsNothing(_ProgressForm) Then
            RemoveHandler _ProgressForm.CancelClicked, AddressOf CancelRead
        End If

        cTT = Nothing
        cT1 = Nothing

        If Not (cFF Is Nothing) Then
            cFF = Nothing
        End If

        If Not (oFIS Is Nothing) Then
            oFIS = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Gets a window DC, points the callback at the given record and enumerates by full name. If
    ''' GDI returns 0 or the callback never copied a LOGFONT, it retries with the face name. Returns
    ''' the result of the last EnumFontFamiliesEx call. Needs hWnd set.
    ''' </summary>
    Public Function EnumSingleFont(ByRef pFontFamily As cFontFamily) As Integer

        mnHdc = GetHdc()
        Dim callback As EnumFontFamiliesExCallbackDelegate
        Dim tLogFont As LOGFONT
        Dim nEnumCount As Integer
        Dim sFullName As String
        Dim sFaceName As String
        Dim nFontType As FontType

        sFullName = pFontFamily.sFullName
        sFaceName = pFontFamily.sFaceName
        nFontType = pFontFamily.nFontType
        nEnumCount = 0
        tLogFont = GetEmptyLogFont()
        ' 1st 2 lines added 3-20-07
        Me._CurrentFont = pFontFamily
        callback = AddressOf EnumFontUninstalled  'attach pfn to delagate
        mbEnumerated = False

        tLogFont.lfFaceName = sFullName
        ' Only the face name is set on the empty LOGFONT; the font type goes in LParam but the
        ' callback does not use it.
        nEnumCount = EnumFontFamiliesEx(mnHdc, tLogFont, callback, CInt(nFontType), 0)
        ' For example, a Type 1 record whose full name is the PostScript name "Foo-Bold" may find
        ' no match, so the Windows face name is tried next.
        If (nEnumCount = 0) Or Not Me.mbEnumerated Then
            tLogFont.lfFaceName = sFaceName
            nEnumCount = EnumFontFamiliesEx(mnHdc, tLogFont, callback, CInt(nFontType), 0)
        End If

        ' The delegate is needed only for the duration of the synchronous GDI calls above.
        callback = Nothing
        ' Released with the same window handle used in GetHdc, as a window DC requires.
        ReleaseDC(mnHwnd, mnHdc)

        EnumSingleFont = nEnumCount

    End Function

    ''' <summary>
    ''' Must be set before either read method, both of which iterate its FontList.
    ''' </summary>
    Public Property InstalledFonts() As cEnumFonts
        Get
            InstalledFonts = moInstalledFonts
        End Get
        Set(ByVal Value As cEnumFonts)
            moInstalledFonts = Value
        End Set
    End Property

    ReadOnly Property FontList() As cFontFamilyCollection
        Get
            Return mFonts
        End Get
    End Property

    ReadOnly Property FontCount() As Integer
        Get
            Return mnFontCount
        End Get
    End Property

    ''' <summary>
    ''' Must be set before ReadFonts.
    ''' </summary>
    Public Property FileList() As ArrayList
        Get
            FileList = mFileList
        End Get
        Set(ByVal Value As ArrayList)
            mFileList = Value
        End Set
    End Property

    ''' <summary>
    ''' Window whose DC EnumSingleFont uses. It must be set before TempInstall or ReadFonts.
    ''' </summary>
    Public Property hWnd() As IntPtr
        Get
            hWnd = mnHwnd
        End Get
        Set(ByVal Value As IntPtr)
            mnHwnd = Value
        End Set
    End Property

    Public Property IncludePostScript() As Boolean
        Get
            IncludePostScript = mnIncludePostscript
        End Get
        Set(ByVal Value As Boolean)
            mnIncludePostscript = Value
        End Set
    End Property
    ''' <summary>
    ''' Set before ReadFonts for it to hook cancel and set the bar range.
    ''' </summary>
    Public Property pProgressForm() As frmRefreshFonts

        Get
            Return Me._ProgressForm
        End Get
        Set(ByVal Value As frmRefreshFonts)
            _ProgressForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Cuts at the first null character, for example "AB" + vbNullChar + "xx" gives "AB". A string
    ''' with no null comes back unchanged. InStr is 1-based, hence Left with position minus one.
    ''' </summary>
    Private Function StripNull(ByVal pString As String) As String
        If (InStr(pString, vbNullChar) > 0) Then
            StripNull = Left(pString, InStr(pString, vbNullChar) - 1)
        Else
            StripNull = pString
        End If
    End Function

    ''' <summary>
    ''' DC for the whole window in mnHwnd. The caller must give it back with ReleaseDC.
    ''' </summary>
    Private Function GetHdc() As IntPtr
        Dim lhdc As IntPtr

        lhdc = GetWindowDC(mnHwnd)
        Return lhdc
    End Function

    ' for delegate 4-20-2006
    Private Function EnumFontUninstalled(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, ByVal lpFontType As Integer, ByVal lpLParam As Integer) As Integer

        ' Called by GDI for each match. Font types 0 and 1 return at once without copying. Any
        ' other match is copied into _CurrentFont and flags mbEnumerated. It always returns 1 so
        ' enumeration continues, and with several matches the last one copied is what stays.
        Dim sName As String
        Dim sFullName As String
        Dim bNotOK As Boolean
        Dim bNoOutline As Boolean

        sName = StripNull(lpNLF.elfLogFont.lfFaceName)
        sFullName = StripNull(lpNLF.elfFullName)

        If (lpFontType = 1) Or (lpFontType = 0) Then
            Return 1
        End If

        bNoOutline = ((lpNTM.ntmFlags And &H100000) = &H100000)
        bNotOK = (((lpNTM.ntmFlags And &H20000) = &H20000)) Or (((lpNTM.ntmFlags And &H40000) = &H40000))
        ' Overwrites the target each call, so the final match wins.
        CopyLogFont(lpNLF, _CurrentFont.tENUMLOGFONT)

        mbEnumerated = True

        Return 1
    End Function

    ''' <summary>
    ''' Copies each field from the enumerated font into the record's structure. d is ByRef so the
    ''' writes reach the record, and lfQuality is chosen from the smoothing setting.
    ''' </summary>
    Private Sub CopyLogFont(ByVal s As ENUMLOGFONT, ByRef d As ENUMLOGFONT)

        d.elfFullName = s.elfFullName
        d.elfStyle = s.elfStyle

        'added 5/14/04
        d.elfLogFont.lfHeight = s.elfLogFont.lfHeight
        d.elfLogFont.lfWidth = s.elfLogFont.lfWidth
        d.elfLogFont.lfEscapement = s.elfLogFont.lfEscapement
        d.elfLogFont.lfOrientation = s.elfLogFont.lfOrientation
        d.elfLogFont.lfWeight = s.elfLogFont.lfWeight
        d.elfLogFont.lfItalic = s.elfLogFont.lfItalic
        d.elfLogFont.lfUnderline = s.elfLogFont.lfUnderline
        d.elfLogFont.lfStrikeOut = s.elfLogFont.lfStrikeOut
        d.elfLogFont.lfCharSet = s.elfLogFont.lfCharSet
        d.elfLogFont.lfOutPrecision = s.elfLogFont.lfOutPrecision
        d.elfLogFont.lfClipPrecision = s.elfLogFont.lfClipPrecision
        ' This copied value is replaced just below: 4 when mbEnableFontSmoothing is set, which New
        ' sets, otherwise 2.
        d.elfLogFont.lfQuality = s.elfLogFont.lfQuality

        If mbEnableFontSmoothing Then
            d.elfLogFont.lfQuality = 4
        Else
            d.elfLogFont.lfQuality = 2
        End If

        d.elfLogFont.lfPitchAndFamily = s.elfLogFont.lfPitchAndFamily
        ' The face name is copied last, and together with the size and style fields it completes
        ' the LOGFONT used to create the font later.
        d.elfLogFont.lfFaceName = s.elfLogFont.lfFaceName

    End Sub

End Class
End Namespace
