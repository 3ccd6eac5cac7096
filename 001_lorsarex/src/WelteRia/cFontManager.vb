' Installs and uninstalls Windows fonts by copying files, loading or unloading them through GDI,
' and writing or deleting the matching value under the machine's Fonts or Type 1 Fonts registry
' key. A caller sets the properties, assigns a logger, then calls Install or Uninstall. Those two
' dispatch on the font type to a TrueType/OpenType routine or a Type 1 routine. The font file must
' be set first, because its setter clears the metric file, entry name and type. Each routine runs
' its steps in a fixed order and continues only while its FontManagerResult still holds Success,
' so the first failing step sets the code that is returned. After a successful install, the
' registry entry name and value that were written are stored back on the instance for the caller
' to read.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Namespace WelteRia
    ''' <summary>
    ''' Describes one font operation at a time: the properties name the font and its target, and
    ''' after an install the written registry entry can be read back through sIniEntry and
    ''' sIniValue.
    ''' </summary>
    Public Class cFontManager
        ''' <summary>
        ''' These are the ANSI entry points. AddFontResource loads a font file into the session font
        ''' table and returns how many fonts it added, so zero means failure. A Type 1 font is
        ''' passed as its metric path, a pipe and its font path.
        ''' </summary>
        Private Declare Function AddFontResource Lib "gdi32" Alias "AddFontResourceA" (ByVal lpszFileName As String) As Integer
        ''' <summary>
        ''' Unloads a font given in the same form it was loaded with; a nonzero return is treated as
        ''' success by the uninstall routines.
        ''' </summary>
        Private Declare Function RemoveFontResource Lib "gdi32" Alias "RemoveFontResourceA" (ByVal lpFileName As String) As Integer
        Public Declare Function SendMessage Lib "User32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        ''' <summary>
        ''' Used by BroadcastFontChange so that a broadcast cannot block indefinitely on a window
        ''' that does not answer.
        ''' </summary>
        Public Declare Function SendMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As IntPtr) As IntPtr
        Private Const SMTO_ABORTIFHUNG As Integer = &H2
        ''' <summary>
        ''' Passed as the target window so the message reaches every top-level window instead of a
        ''' single one.
        ''' </summary>
        Private Const HWND_BROADCAST As Integer = &HFFFF
        Private Const WM_FONTCHANGE As Integer = 29

        ' Members to hold property values
        Private _FontFile As String = ""
        ''' <summary>
        ''' Second file of a Type 1 font, copied, loaded and removed alongside _FontFile; the
        ''' TrueType routines ignore it, and setting sFontFile clears it.
        ''' </summary>
        Private _MetricFile As String = ""
        Private _FontName As String = ""
        ''' <summary>
        ''' Filled once by the constructor from the registry and used as the copy target when
        ''' TargetOption is nSystemFolder.
        ''' </summary>
        Private _FontsFolder As String = ""
        ''' <summary>
        ''' Default install target: files are copied into the system fonts folder and the registry
        ''' keeps bare file names.
        ''' </summary>
        Private _TargetOption As FontInstallTargetOption = FontInstallTargetOption.nSystemFolder
        ''' <summary>
        ''' Default uninstall option; the uninstall routines unload the font and remove the registry
        ''' value, but this option matches none of their file-handling cases.
        ''' </summary>
        Private _UninstallTargetOption As FontUninstallTargetOption = FontUninstallTargetOption.nDeleteFonts
        ''' <summary>
        ''' Has no default and stays Nothing until set. Path.Combine throws on Nothing, so it must
        ''' be set before any Uninstall and before an Install with nCustomFolder.
        ''' </summary>
        Private _TargetFolder As String
        ''' <summary>
        ''' Registry value name. InstallType1 writes the caller's value as is, while InstallTrueType
        ''' builds the name from _FontName and stores it here after success.
        ''' </summary>
        Private _IniEntry As String = ""
        ''' <summary>
        ''' Filled only after a successful install and exposed read-only through sIniValue.
        ''' </summary>
        Private _IniValue As String = ""
        ''' <summary>
        ''' Selects the registry key and the install or uninstall routine; Unknown is handled the
        ''' same way as TrueType everywhere it is tested.
        ''' </summary>
        Private _Fonttype As FontType = FontType.Unknown
        Private _BroadcastChanges As Boolean = False
        Private _Logger As cLogger = Nothing
        ''' <summary>
        ''' Chosen by platform in the constructor and read only when RemoveFontRegistryEntry deletes
        ''' a Type 1 value.
        ''' </summary>
        Private _Type1FontRegKey As String
        Private _UninstallFontViaAPI As Boolean = True

        Public Sub New()
            _FontsFolder = GetSystemFontsFolder()
            ' Only the Win32Windows and Win32NT platforms set the Type 1 key path; on any other
            ' platform it stays Nothing.
            Select Case Environment.OSVersion.Platform
                Case PlatformID.Win32Windows
                    _Type1FontRegKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"
                Case PlatformID.Win32NT
                    _Type1FontRegKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
            End Select
        End Sub

        ''' -------------------------------------------------------------------------------
        ''' Name:	 sFontsFolder()
        ''' 
        ''' Input:	 (read-only) Fonts Folder
        ''' 
        ''' Description:  Gets the system fonts folder
        ''' 
        ''' Internal:  
        ''' 
        ''' Returns:  
        ''' -------------------------------------------------------------------------------
        Public ReadOnly Property sFontsFolder() As String
            Get

                ' Returns the folder read once at construction; later changes in the registry are
                ' not picked up by an existing instance.
                Return _FontsFolder
            End Get
        End Property

        ''' -------------------------------------------------------------------------------
        ''' Name:	 GetSystemFontsFolder()
        ''' 
        ''' Input:	 
        ''' 
        ''' Description:  Gets the system fonts folder
        ''' 
        ''' Internal:  Win32 registry API
        ''' 
        ''' Returns:  String, path to the system fonts folder
        ''' -------------------------------------------------------------------------------
        Private Function GetSystemFontsFolder() As String
            Dim regHKCU As RegistryKey
            Dim regShellFolders As RegistryKey
            Dim sFontsFolder As String = ""

            ' The per-user Shell Folders key holds the fonts folder in its "Fonts" value. If the
            ' key is absent, OpenSubKey returns Nothing and the following GetValue call throws, so
            ' construction depends on that key existing.
            regHKCU = Registry.CurrentUser
            'go for the folder where the fonts are
            regShellFolders _
              = regHKCU.OpenSubKey _
              ("software\microsoft\windows\currentversion\explorer\shell folders")

            sFontsFolder = CStr(regShellFolders.GetValue("Fonts"))
            regShellFolders.Close()

            Return sFontsFolder
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 IsFontInstalled()
        ''' 
        ''' Input:	 (C) Font file, to be checked against
        ''' 
        ''' Description:  Is the supplied font file already installed into the system?
        ''' 
        ''' Internal:  Win32 registry API
        ''' 
        ''' Returns:  True - font is already installed
        '''          False - font is not installed
        ''' -------------------------------------------------------------------------------
        Private Function IsFontInstalled(ByVal pFontFile As String) As Boolean
            Dim bReturn As Boolean = False
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim aryFonts As System.Array
            Dim sFontFileNameOnly As String = Nothing
            Dim sKeyValue As String
            Dim sFontKeyName As String

            ' A missing or empty file name is reported as not installed rather than raising.
            If pFontFile Is Nothing Then Return False
            If pFontFile.Length = 0 Then Return False
            If IsNothing(_Fonttype) Then Return False

            ' Only the lowercased file name is compared, so a font counts as installed when any
            ' entry names a file of that name, whatever folder it came from. For example,
            ' "D:\Src\Arial.TTF" is looked up as "arial.ttf".
            sFontFileNameOnly = System.IO.Path.GetFileName(pFontFile).ToLower

            'use appropriate registry key depending on font type
            Select Case _Fonttype
                ' The Type 1 branch opens the Windows NT key path written here, not
                ' _Type1FontRegKey. Every other type, Unknown included, is looked up in the Fonts
                ' key.
                Case FontType.Type1
                    regKey = Registry.LocalMachine.OpenSubKey(
                        "software\microsoft\windows nt\currentversion\type 1 installer\type 1 fonts")
                Case Else
                    regKey = Registry.LocalMachine.OpenSubKey(
                        "software\microsoft\windows nt\currentversion\fonts")
            End Select

            'check if key exists
            If IsNothing(regKey) Then Return False

            'retrieve value names from registry key
            aryFonts = regKey.GetValueNames()
            ' A key with no values gives an empty array rather than Nothing; the For Each loop
            ' below then finds nothing, and the result is False.
            If IsNothing(aryFonts) Then
                regKey.Close()
                Return False
            End If

            ' Any exception while reading values lands in the Catch and reports not installed.
            ' This includes a Type 1 value that cannot be cast to a string array.
            Try
                'loop through the value names
                For Each sFontKeyName In aryFonts
                    'get key values
                    Select Case _Fonttype
                        Case FontType.Type1
                            'type 1 value names is an array of strings
                            Dim asValueNames() As String = CType(regKey.GetValue(sFontKeyName), String())
                            If Not IsNothing(asValueNames) Then
                                ' Example: a Type 1 value {"T", "abc.pfm", "abc.pfb"} and a font
                                ' file "D:\x\ABC.PFB" give "abc.pfb". It is found at index 2, so
                                ' the font counts as installed.
                                If Me.FindStringInArray(sFontFileNameOnly, asValueNames) > -1 Then
                                    bReturn = True
                                    Exit For
                                End If
                            End If
                        Case Else
                            sKeyValue = regKey.GetValue(sFontKeyName).ToString.ToLower
                            ' The registry value holds a bare file name or a full path, and the
                            ' whole file name must match. For example, "ial.ttf" does not match
                            ' "arial.ttf".
                            If sKeyValue = sFontFileNameOnly OrElse sKeyValue.EndsWith("\" & sFontFileNameOnly) Then
                                bReturn = True
                                Exit For
                            End If
                    End Select
                Next
                If Not IsNothing(regKey) Then regKey.Close()
            Catch ex As Exception
                bReturn = False
                regKey.Close()
            End Try

            Return bReturn
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 FindStringInArray
        ''' 
        ''' Input:	 string to be found, array to be searched
        ''' 
        ''' Description:  
        ''' 
        ''' Internal:  
        ''' 
        ''' Returns:  -1, not found
        '''          otherwise, index of the array that has the matching string
        ''' -------------------------------------------------------------------------------
        Private Function FindStringInArray(ByVal pStringToFind As String, ByVal pArray() As String) As Integer
            Dim iReturn As Integer = -1
            Dim sArrayElement As String = ""
            Dim i As Integer
            ' Performs a case-insensitive linear search and returns the first matching index. An
            ' empty array has UBound -1, so the loop body never runs and -1 is returned.
            For i = LBound(pArray) To UBound(pArray)
                sArrayElement = pArray(i)
                If sArrayElement.ToLower = pStringToFind.ToLower Then
                    iReturn = i
                    Exit For
                End If
            Next
            FindStringInArray = iReturn
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 AddFontRegistryEntry()
        ''' 
        ''' Input:	 C - registry value name
        '''          C - registry value
        ''' 
        ''' Description:  Add font name into the appropriate registry key
        ''' 
        ''' Internal:  Win32 registry API
        ''' 
        ''' Returns:  True - success
        '''          False - error
        ''' -------------------------------------------------------------------------------
        Private Function AddFontRegistryEntry(ByVal pKeyName As String, ByVal pKeyValue As Object) As Boolean
            Dim bReturn As Boolean = False
            Dim regKey As Microsoft.Win32.RegistryKey
            ' Opens the key for writing and sets the value, replacing any existing value of the
            ' same name. Writing under HKEY_LOCAL_MACHINE needs write access. If the key cannot be
            ' opened, OpenSubKey returns Nothing, SetValue throws, and the Catch turns that into
            ' False.
            Try
                Select Case _Fonttype
                    Case FontType.Type1
                        regKey = Registry.LocalMachine.OpenSubKey(
                            "software\microsoft\windows nt\currentversion\type 1 installer\type 1 fonts", True)
                        ' A Type 1 value is a string array, so it is stored as a multi-string; the
                        ' TrueType branch below stores a single path or file name.
                        regKey.SetValue(pKeyName, pKeyValue, RegistryValueKind.MultiString)
                    Case Else
                        regKey = Registry.LocalMachine.OpenSubKey(
                            "software\microsoft\windows nt\currentversion\fonts", True)
                        regKey.SetValue(pKeyName, pKeyValue, RegistryValueKind.String)
                End Select
                regKey.Close()
                bReturn = True
            Catch ex As Exception
                bReturn = False
            End Try
            Return bReturn
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 RemoveFontRegistryEntry()
        ''' 
        ''' Input:	 (C) pFontFile, filename of font to be removed (filename only)
        '''          (ByVal) pFontType, font type FontManager.FontType
        ''' 
        ''' Description:  Remove registry entry
        ''' 
        ''' Internal:  Win32 registry API
        ''' 
        ''' Returns:  True - success
        '''          False - error
        ''' -------------------------------------------------------------------------------
        Private Function RemoveFontRegistryEntry(ByVal pFontfile As String, ByVal pFontType As FontType) As Boolean
            Dim bReturn As Boolean = False
            ' GetFileName is applied even when the caller already passed a bare name, so either
            ' form works. Lowercasing matches the lowercased registry text built in the loop.
            Dim sFilenameOnly As String = System.IO.Path.GetFileName(pFontfile).ToLower
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim regValue As System.Array
            Dim aryRegistryValueNames As System.Array
            Dim sRegistryKeyValue As String
            Dim sFontKeyName As String
            Dim sFontkeyNameToDelete As String = ""
            regKey = Nothing

            ' Unknown is treated as TrueType here. Any type not listed leaves regKey Nothing, and
            ' the function returns False before touching the registry.
            Select Case pFontType
                Case FontType.TrueType, FontType.OpenType, FontType.Unknown 'assume TrueType
                    regKey = Registry.LocalMachine.OpenSubKey(
                        "software\microsoft\windows nt\currentversion\fonts", True)
                Case FontType.Type1
                    regKey = Registry.LocalMachine.OpenSubKey(
                        _Type1FontRegKey, True)
            End Select

            'check if key exists
            If IsNothing(regKey) Then Return False

            'retrieve value names from registry key
            aryRegistryValueNames = regKey.GetValueNames()

            'loop through the value names
            For Each sFontKeyName In aryRegistryValueNames
                'get key values

                sRegistryKeyValue = ""
                Select Case pFontType
                    Case FontType.TrueType, FontType.OpenType, FontType.Unknown 'assume TrueType
                        ' TrueType values are single strings holding either a bare file name or a
                        ' full path; lowercasing makes the match case-insensitive.
                        sRegistryKeyValue = regKey.GetValue(sFontKeyName).ToString.ToLower
                    Case FontType.Type1
                        regValue = CType(regKey.GetValue(sFontKeyName), System.Array)
                        ' The Type 1 value is joined with commas before the search. The value
                        ' {"T", "abc.pfm", "abc.pfb"} gives "t,abc.pfm,abc.pfb", which contains
                        ' "abc.pfb" as a whole element. Like the TrueType case, the whole file name must match.
                        sRegistryKeyValue = StringArrayToString(CType(regValue, String()), ",")
                        sRegistryKeyValue = sRegistryKeyValue.ToLower
                End Select

                'in the Type 1 registry key, the value is: fullfilespec|filenameonly|size
                If ("," & sRegistryKeyValue & ",").IndexOf("," & sFilenameOnly & ",") > -1 _
                OrElse ("," & sRegistryKeyValue & ",").IndexOf("\" & sFilenameOnly & ",") > -1 Then
                    sFontkeyNameToDelete = sFontKeyName
                    Exit For
                End If
            Next

            ' Only the first matching value is deleted. When nothing matched, the key is closed
            ' and False is returned, which the uninstall routines report as a registry error.
            If sFontkeyNameToDelete.Length > 0 Then
                regKey.DeleteValue(sFontkeyNameToDelete)
                bReturn = True
            End If
            regKey.Close()

            Return bReturn
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 BuildType1RegistryValue()
        ''' 
        ''' Input:	 (C) PFM file (full file spec)
        '''          (C) PFB file (full file spec)
        ''' 
        ''' Description:  Build the Type 1 registry value from filenames
        ''' 
        ''' Internal:  
        ''' 
        ''' Returns:  Array of strings to be used as value for the Type 1 registry key 
        '''          "type 1 installer\type 1 fonts"
        ''' -------------------------------------------------------------------------------
        Public Function BuildType1RegistryValue(ByVal pPFM As String, ByVal pPFB As String) As String()
            Dim sPFM As String = ""
            Dim sPFB As String = ""

            ' An empty path on either side returns a one-element array holding an empty string
            ' instead of the usual three entries.
            If pPFM.Length = 0 Or pPFB.Length = 0 Then
                Dim ahhh(0) As String
                ahhh(0) = ""
                Return ahhh
            Else
                sPFM = pPFM
                sPFB = pPFB
            End If

            ' Only the system-folder target stores bare file names. Custom-folder and leave-as-is
            ' installs keep the full paths, so the registry points at those folders.
            If _TargetOption = FontInstallTargetOption.nSystemFolder Then
                sPFM = System.IO.Path.GetFileName(pPFM)
                sPFB = System.IO.Path.GetFileName(pPFB)
            End If

            Dim aTok(2) As String
            Dim sReturn() As String
            ' The layout is the fixed "T", then the metric file, then the font file, both
            ' lowercased. For example, with nSystemFolder, "C:\Windows\Fonts\Abc.PFM" and
            ' "C:\Windows\Fonts\Abc.PFB" give {"T", "abc.pfm", "abc.pfb"}.
            aTok(0) = "T"
            aTok(1) = sPFM.ToLower
            aTok(2) = sPFB.ToLower
            sReturn = aTok
            Return sReturn
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 BroadcastFontChange()
        ''' 
        ''' Input:	 
        ''' 
        ''' Description:  Tell the system that a font has changed
        ''' 
        ''' Internal:  Win32 API
        ''' 
        ''' Returns:  nothing
        ''' -------------------------------------------------------------------------------
        Public Sub BroadcastFontChange()
            Dim SendMessageTimeoutResult As IntPtr
            ' Sends WM_FONTCHANGE to all top-level windows. SMTO_ABORTIFHUNG and a 100 millisecond
            ' timeout keep a hung window from stalling the call. Neither the return value nor the
            ' reply is checked, so a failed broadcast does not change any result.
            Dim rv As Integer = CInt(SendMessageTimeout(New IntPtr(HWND_BROADCAST), WM_FONTCHANGE, IntPtr.Zero, IntPtr.Zero, SMTO_ABORTIFHUNG, 100, SendMessageTimeoutResult))
        End Sub


#Region "Public Properties"
        Public Property bUninstalFontViaAPI() As Boolean
            Get
                Return _UninstallFontViaAPI
            End Get
            Set(ByVal Value As Boolean)
                _UninstallFontViaAPI = Value
            End Set
        End Property

        ''' <summary>
        ''' When True, a successful install ends with a broadcast, and so does a successful
        ''' uninstall that unloaded the font. Copy-only and move-only uninstalls never broadcast.
        ''' </summary>
        Public Property bBroadcastFontChanges() As Boolean
            Get
                Return _BroadcastChanges
            End Get
            Set(ByVal Value As Boolean)
                _BroadcastChanges = Value
            End Set
        End Property

        ''' <summary>
        ''' Install, Uninstall and all four routines call WriteLine on this object without a null
        ''' check, so it must be assigned before either call.
        ''' </summary>
        Public Property oLogger() As cLogger
            Get
                Return _Logger
            End Get
            Set(ByVal Value As cLogger)
                _Logger = Value
            End Set
        End Property

        Public Property sFontFile() As String
            Get
                Return _FontFile
            End Get
            Set(ByVal Value As String)
                _FontFile = Value

                ' Setting a new font file clears the settings of the previous font so that none of
                ' them carry over. Assign sMetricFile, sIniEntry and nFontType after sFontFile, or
                ' they are wiped.
                _MetricFile = ""
                _IniEntry = ""
                _IniValue = ""
                _Fonttype = FontType.Unknown
            End Set
        End Property

        Public Property sMetricFile() As String
            Get
                Return _MetricFile
            End Get
            Set(ByVal Value As String)
                _MetricFile = Value
            End Set
        End Property

        ''' <summary>
        ''' Appears in log lines and, for TrueType and OpenType, forms the base of the registry
        ''' value name.
        ''' </summary>
        Public Property sFontName() As String
            Get
                Return _FontName
            End Get
            Set(ByVal Value As String)
                _FontName = Value
            End Set
        End Property

        ''' <summary>
        ''' Decides where Install copies files: the system fonts folder, TargetFolder, or nowhere
        ''' (nLeaveAsIs, which registers the files where they are).
        ''' </summary>
        Public Property TargetOption() As FontInstallTargetOption
            Get
                Return _TargetOption
            End Get
            Set(ByVal Value As FontInstallTargetOption)
                _TargetOption = Value
            End Set
        End Property

        ''' <summary>
        ''' Decides whether an uninstall unloads the font and removes its registry value, and
        ''' whether the files are deleted, copied or moved to TargetFolder.
        ''' </summary>
        Public Property UninstallTargetOption() As FontUninstallTargetOption
            Get
                Return _UninstallTargetOption
            End Get
            Set(ByVal Value As FontUninstallTargetOption)
                _UninstallTargetOption = Value
            End Set
        End Property

        Public Property TargetFolder() As String
            Get
                Return _TargetFolder
            End Get
            Set(ByVal Value As String)
                _TargetFolder = Value
            End Set
        End Property

        ''' <summary>
        ''' For a Type 1 install, this is the registry value name the caller must supply; after a
        ''' successful install of either kind it holds the name that was written.
        ''' </summary>
        Public Property sIniEntry() As String
            Get
                Return _IniEntry
            End Get
            Set(ByVal Value As String)
                _IniEntry = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only to callers. After a TrueType install it holds the written path or file name.
        ''' After a Type 1 install it holds the three entries joined by a null character.
        ''' </summary>
        Public ReadOnly Property sIniValue() As String
            Get
                Return _IniValue
            End Get
        End Property

        Public Property nFontType() As FontType
            Get
                Return _Fonttype
            End Get
            Set(ByVal Value As FontType)
                _Fonttype = Value
            End Set
        End Property

#End Region
        ''' -------------------------------------------------------------------------------
        ''' Name:	 Install
        ''' 
        ''' Input:	 font file
        ''' 
        ''' Description:  Install font
        ''' 
        ''' Internal:  
        ''' 
        ''' Returns:  
        ''' -------------------------------------------------------------------------------
        Public Function Install() As FontManagerResult
            Dim oReturn As FontManagerResult = Nothing

            ' Type1 goes to InstallType1; every other type, Unknown included, goes to
            ' InstallTrueType.
            Select Case _Fonttype
                Case FontType.Type1
                    _Logger.WriteLine("Installing Type 1 font: " & _FontName & "|" & _FontFile & "|" & _MetricFile)
                    oReturn = Me.InstallType1()
                Case Else
                    _Logger.WriteLine("Installing TrueType/OpenType font: " & _FontName & "|" & _FontFile)
                    oReturn = Me.InstallTrueType()
            End Select

            Return oReturn
        End Function

        ''' -------------------------------------------------------------------------------
        ''' Name:	 Uninstall
        ''' 
        ''' Input:	 (C) font file
        ''' 
        ''' Description:  Unnstall font
        ''' 
        ''' Internal:  
        ''' 
        ''' Returns:  
        ''' -------------------------------------------------------------------------------
        Public Function Uninstall() As FontManagerResult
            Dim oReturn As FontManagerResult = Nothing
            Dim sVerb As String

            ' The verb only shapes the log line; the uninstall routines pick their behaviour from
            ' the same option themselves.
            Select Case _UninstallTargetOption
                Case FontUninstallTargetOption.nCopyOnly
                    sVerb = "Copying"
                Case FontUninstallTargetOption.nMoveFonts
                    sVerb = "Moving"
                Case Else
                    sVerb = "Uninstalling"
            End Select

            Select Case _Fonttype
                Case FontType.Type1
                    _Logger.WriteLine(sVerb & " Type 1 font: " & _FontName & "|" & _FontFile & "|" & _MetricFile)
                    oReturn = Me.UninstallType1()
                Case Else
                    _Logger.WriteLine(sVerb & " TrueType/OpenType font: " & _FontName & "|" & _FontFile)
                    oReturn = Me.UninstallTrueType()
            End Select

            Return oReturn
        End Function

        Private Function InstallType1() As FontManagerResult
            Dim oReturn As New FontManagerResult
            Dim lFontResource As Long
            Dim sFontInstalledPath As String = ""
            Dim bFontIsInstalled As Boolean = False
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim sRegKeyValue() As String
            Dim sIniEntry As String = ""
            Dim sIniValue As String = ""
            Dim sResult As String = ""

            _Logger.WriteLine("Installing: " & _FontFile)
            'reject if font is already installed
            bFontIsInstalled = IsFontInstalled(_FontFile)
            If bFontIsInstalled Then
                oReturn.ResultCode = fmResultCode.FontAlreadyInstalled
                _Logger.WriteLine("Font is already installed")
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                Select Case _TargetOption
                    ' Both targets reuse the source file names. Example: _FontsFolder
                    ' "C:\Windows\Fonts", font "D:\Src\Abc.pfb" and metric "D:\Src\Abc.pfm" give
                    ' "C:\Windows\Fonts\Abc.pfb" and "C:\Windows\Fonts\Abc.pfm".
                    Case FontInstallTargetOption.nCustomFolder, FontInstallTargetOption.nSystemFolder
                        sFontInstalledPath = System.IO.Path.GetFileName(_FontFile)
                        sIniValue = System.IO.Path.GetFileName(_MetricFile)
                        If _TargetOption = FontInstallTargetOption.nSystemFolder Then
                            sFontInstalledPath = System.IO.Path.Combine(_FontsFolder, sFontInstalledPath)
                            sIniValue = System.IO.Path.Combine(_FontsFolder, sIniValue)
                        Else
                            sFontInstalledPath = System.IO.Path.Combine(_TargetFolder, sFontInstalledPath)
                            sIniValue = System.IO.Path.Combine(_TargetFolder, sIniValue)
                        End If
                        _Logger.WriteLine("FileToInstall=" & sFontInstalledPath & "|" & sIniValue)
                        ' A missing font file sets CopyError, but the metric file copy below is
                        ' still attempted. If both steps fail, the message from the second failure
                        ' is the one returned.
                        If System.IO.File.Exists(_FontFile) Then
                            _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFontInstalledPath & ")")
                            Try
                                ' Installing from the target folder itself would copy a file onto
                                ' itself, so a case-insensitive equal path skips the copy.
                                ' Otherwise File.Copy overwrites any existing target.
                                If _FontFile.ToLower <> sFontInstalledPath.ToLower Then
                                    System.IO.File.Copy(_FontFile, sFontInstalledPath, True)
                                    _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFontInstalledPath & ") success")
                                Else
                                    _Logger.WriteLine("File.Copy() skipped - source and target are the same")
                                End If

                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.CopyError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFontInstalledPath & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        Else
                            oReturn.ResultCode = fmResultCode.CopyError
                            oReturn.ResultMessage = "Source file '" & _FontFile & "' does not exist."
                            _Logger.WriteLine("Source file '" & _FontFile & "' does not exist.")
                        End If
                        ' The metric file goes through the same existence check, same-path test
                        ' and overwrite copy as the font file.
                        If System.IO.File.Exists(_MetricFile) Then
                            _Logger.WriteLine("File.Copy(" & _MetricFile & "," & sIniValue & ")")
                            Try
                                If _MetricFile.ToLower <> sIniValue.ToLower Then
                                    System.IO.File.Copy(_MetricFile, sIniValue, True)
                                    _Logger.WriteLine("File.Copy(" & _MetricFile & "," & sIniValue & ") success")
                                Else
                                    _Logger.WriteLine("File.Copy() skipped - source and target are the same")
                                End If
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.CopyError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.Copy(" & _MetricFile & "," & sIniValue & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        Else
                            oReturn.ResultCode = fmResultCode.CopyError
                            oReturn.ResultMessage = "Source file '" & _MetricFile & "' does not exist."
                            _Logger.WriteLine("Source file '" & _MetricFile & "' does not exist.")
                        End If
                    ' Leave-as-is registers the files at their current paths without copying them.
                    Case FontInstallTargetOption.nLeaveAsIs
                        sFontInstalledPath = _FontFile
                        sIniValue = _MetricFile
                End Select
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                ' GDI receives the Type 1 pair as metric path, a pipe and font path, for example
                ' "C:\Windows\Fonts\Abc.pfm|C:\Windows\Fonts\Abc.pfb". UninstallType1 builds the
                ' same pipe-joined form when it unloads or reloads.
                sResult = sIniValue & "|" & sFontInstalledPath
                lFontResource = AddFontResource(sResult)
                If lFontResource > 0 Then
                    _Logger.WriteLine("AddFontResource(" & sResult & ") success")
                Else
                    oReturn.ResultCode = fmResultCode.ApiAddFontResourceError
                    _Logger.WriteLine("AddFontResource(" & sResult & ") failure")
                End If
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                ' The registry value is built from the paths that were just loaded. The name comes
                ' from _IniEntry, which the caller must have set after sFontFile.
                sRegKeyValue = Me.BuildType1RegistryValue(sIniValue, sFontInstalledPath)
                sIniEntry = _IniEntry
                If Me.AddFontRegistryEntry(sIniEntry, sRegKeyValue) Then
                    oReturn.ResultCode = fmResultCode.Success
                    _IniEntry = sIniEntry
                    ' Joining with a null character mirrors how a multi-string value is laid out,
                    ' and the result is exposed through sIniValue.
                    _IniValue = StringArrayToString(sRegKeyValue, vbNullChar)
                    _Logger.WriteLine("AddFontRegistryEntry(" & sIniEntry & "," & sRegKeyValue(0) & " " & sRegKeyValue(1) & " " & sRegKeyValue(2) & ") success")
                Else

                    oReturn.ResultCode = fmResultCode.ApiRegistryError
                    _Logger.WriteLine("AddFontRegistryEntry(" & sIniEntry & "," & sRegKeyValue(0) & " " & sRegKeyValue(1) & " " & sRegKeyValue(2) & ") failur")
                End If
            End If

            ' Broadcasting happens only after the file, GDI and registry steps have all succeeded
            ' and only when bBroadcastFontChanges is set.
            If oReturn.ResultCode = fmResultCode.Success And _BroadcastChanges Then
                BroadcastFontChange()
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                _Logger.WriteLine("Type 1 font installed successfully")
            Else
                _Logger.WriteLine("Type 1 font NOT installed")
            End If

            Return oReturn
        End Function

        Private Function InstallTrueType() As FontManagerResult
            Dim oReturn As New FontManagerResult
            Dim lFontResource As Long
            Dim sFontInstalledPath As String = ""
            Dim bFontIsInstalled As Boolean = False
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim sIniEntry As String = ""
            Dim sIniValue As String = ""

            _Logger.WriteLine("Installing: " & _FontFile)
            'reject if font is already installed
            bFontIsInstalled = IsFontInstalled(_FontFile)
            If bFontIsInstalled Then
                oReturn.ResultCode = fmResultCode.FontAlreadyInstalled
                _Logger.WriteLine("Font is already installed")
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                Select Case _TargetOption
                    Case FontInstallTargetOption.nCustomFolder, FontInstallTargetOption.nSystemFolder
                        ' Only the file name is kept, then joined with the chosen folder. For
                        ' example, "D:\Src\Abc.ttf" with nSystemFolder becomes
                        ' "C:\Windows\Fonts\Abc.ttf" when the fonts folder is "C:\Windows\Fonts".
                        sFontInstalledPath = System.IO.Path.GetFileName(_FontFile)
                        If _TargetOption = FontInstallTargetOption.nSystemFolder Then
                            sFontInstalledPath = System.IO.Path.Combine(_FontsFolder, sFontInstalledPath)
                            _Logger.WriteLine("Target Path=" & _FontsFolder)
                        Else
                            sFontInstalledPath = System.IO.Path.Combine(_TargetFolder, sFontInstalledPath)
                            _Logger.WriteLine("Target Path=" & _TargetFolder)
                        End If
                        _Logger.WriteLine("FileToInstall=" & sFontInstalledPath)
                        If System.IO.File.Exists(_FontFile) Then
                            _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFontInstalledPath & ")")
                            Try
                                ' A case-insensitive match between source and target skips the
                                ' copy. Otherwise File.Copy overwrites an existing file of the
                                ' same name in the target folder.
                                If _FontFile.ToLower <> sFontInstalledPath.ToLower Then
                                    System.IO.File.Copy(_FontFile, sFontInstalledPath, True)
                                    _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFontInstalledPath & ") success")
                                Else
                                    _Logger.WriteLine("File.Copy() skipped - source and target are the same")
                                End If
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.CopyError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFontInstalledPath & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        Else
                            oReturn.ResultCode = fmResultCode.CopyError
                            oReturn.ResultMessage = "Source file '" & _FontFile & "' does not exist."
                            _Logger.WriteLine("Source file '" & _FontFile & "' does not exist.")
                        End If
                    Case FontInstallTargetOption.nLeaveAsIs
                        sFontInstalledPath = _FontFile
                End Select
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                ' The font is loaded from where it now lives. A zero return stops the routine
                ' before any registry value is written.
                lFontResource = AddFontResource(sFontInstalledPath)
                If lFontResource > 0 Then
                    _Logger.WriteLine("AddFontResource(" & sFontInstalledPath & ") success")
                Else
                    oReturn.ResultCode = fmResultCode.ApiAddFontResourceError
                    _Logger.WriteLine("AddFontResource(" & sFontInstalledPath & ") failure")
                End If
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                ' The registry value depends on the target. The system folder stores the bare file
                ' name, as the Fonts key usually holds. A custom folder stores the full copied
                ' path, and leave-as-is stores the original path.
                Select Case _TargetOption
                    Case FontInstallTargetOption.nSystemFolder
                        sIniValue = System.IO.Path.GetFileName(_FontFile)
                    Case FontInstallTargetOption.nCustomFolder
                        sIniValue = sFontInstalledPath
                    Case FontInstallTargetOption.nLeaveAsIs
                        sIniValue = _FontFile
                End Select
                ' The entry name is, for example, "Abc (TrueType)" for .ttf and .ttc and "Abc
                ' (OpenType)" for .otf. Other extensions use the font name alone.
                Select Case System.IO.Path.GetExtension(_FontFile).ToLower
                    Case ".ttf", ".ttc"
                        sIniEntry = _FontName & " (TrueType)"
                    Case ".otf"
                        sIniEntry = _FontName & " (OpenType)"
                    Case Else
                        'reserved for future development
                        sIniEntry = _FontName
                End Select
                ' The entry name and value are stored on the instance only when the registry write
                ' succeeded; on failure they keep their earlier contents.
                If Me.AddFontRegistryEntry(sIniEntry, sIniValue) Then
                    oReturn.ResultCode = fmResultCode.Success
                    _IniEntry = sIniEntry
                    _IniValue = sIniValue
                    _Logger.WriteLine("AddFontRegistryEntry(" & sIniEntry & "," & sIniValue & ") success")
                Else
                    oReturn.ResultCode = fmResultCode.ApiRegistryError
                    _Logger.WriteLine("AddFontRegistryEntry(" & sIniEntry & "," & sIniValue & ") failure")
                End If
            End If

            ' As in the Type 1 routine, the broadcast is optional and runs only after every step
            ' succeeded.
            If oReturn.ResultCode = fmResultCode.Success And _BroadcastChanges Then
                BroadcastFontChange()
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                _Logger.WriteLine("TrueType/OpenType font installed successfully")
            Else
                _Logger.WriteLine("TrueType/OpenType font NOT installed")
            End If

            Return oReturn
        End Function

        Public Function UninstallTrueType() As FontManagerResult
            Dim oReturn As New FontManagerResult
            Dim bApiAddResult As Boolean = False
            Dim bApiRemoveResult As Boolean = False
            Dim bRegistryRemoveResult As Boolean = False
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim sFontInstalledPath As String = ""
            Dim sFontInstalledPath2 As String = ""
            Dim lApiAddResult As Long = Nothing
            Dim lApiRemoveResult As Long = Nothing
            Dim bRemoveFontResource As Boolean = True
            Dim bBroadcastChanges As Boolean = _BroadcastChanges
            Dim sVerb As String = ""
            Dim sVerb2 As String = ""
            Dim bMoveFonts As Boolean = False 'target option is to move font file

            'default behaviours
            Select Case _UninstallTargetOption
                Case FontUninstallTargetOption.nCopyOnly
                    bRemoveFontResource = False
                    sVerb = "copy"
                    sVerb2 = "copied"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nMoveFonts
                    bRemoveFontResource = False
                    sVerb = "move"
                    sVerb2 = "moved"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nDeleteFonts
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "copied"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nUninstallMove
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "moved"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nUninstallDelete
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "deleted"
                    bMoveFonts = True
                Case Else
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "copied"
                    bMoveFonts = True
            End Select

            sFontInstalledPath = _FontFile
            ' The copy or move target keeps the source file name inside TargetFolder. It is
            ' computed for every option, so TargetFolder must be set even for a delete.
            sFontInstalledPath2 = System.IO.Path.Combine(_TargetFolder, System.IO.Path.GetFileName(sFontInstalledPath))

            If _UninstallTargetOption = FontUninstallTargetOption.nCopyOnly Then
                _Logger.WriteLine("Copying: " & sFontInstalledPath)
            Else
                _Logger.WriteLine("Uninstalling: " & sFontInstalledPath)
            End If

            'remove API
            If bRemoveFontResource Then
                ' If unloading fails, the routine returns at once, leaving the file and the
                ' registry value as they were.
                lApiRemoveResult = RemoveFontResource(sFontInstalledPath)
                bApiRemoveResult = lApiRemoveResult > 0 Or lApiAddResult > 0
                If Not bApiRemoveResult Then
                    oReturn.ResultCode = fmResultCode.ApiRemoveFontResourceError
                    _Logger.WriteLine("RemoveFontResource() failure")
                    Return oReturn
                Else
                    _Logger.WriteLine("RemoveFontResource() success")
                End If
            Else
                ' This is the copy-only or move-only path. Nothing was unloaded, so there is
                ' nothing to broadcast.
                oReturn.ResultCode = fmResultCode.Success
                'no need to broadcast
                bBroadcastChanges = False
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                ' A missing source file ends the file stage with DeleteError, which also blocks
                ' the registry removal below.
                If System.IO.File.Exists(sFontInstalledPath) Then

                    If bMoveFonts Then
                        ' Clearing read-only first matters because File.Delete and File.Move fail
                        ' on a read-only source. A failure here sets DeleteError and skips the
                        ' file operation.
                        If (System.IO.File.GetAttributes(sFontInstalledPath) _
                        And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            Try
                                System.IO.File.SetAttributes(sFontInstalledPath, System.IO.FileAttributes.Normal)
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath & ") on source success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath & ") on source failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        End If
                    End If

                    ' A read-only file already in the target folder would make an overwriting copy
                    ' fail, so its attribute is cleared too, whatever the option.
                    If System.IO.File.Exists(sFontInstalledPath2) Then
                        If (System.IO.File.GetAttributes(sFontInstalledPath2) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            Try
                                System.IO.File.SetAttributes(sFontInstalledPath2, System.IO.FileAttributes.Normal)
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath2 & ") on target success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath2 & ") on target failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        End If
                    End If

                    If oReturn.ResultCode = fmResultCode.Success Then
                        Select Case _UninstallTargetOption
                            ' nDeleteFonts matches none of these cases, so with it the file stays
                            ' in place while the font is still unloaded and its registry value
                            ' removed.
                            Case FontUninstallTargetOption.nUninstallDelete
                                Try
                                    'remove files
                                    System.IO.File.Delete(sFontInstalledPath)
                                    _Logger.WriteLine("File.Delete() success")
                                Catch ex As Exception
                                    oReturn.ResultCode = fmResultCode.DeleteError
                                    oReturn.ResultMessage = ex.Message
                                    _Logger.WriteLine("File.Delete() failure")
                                    _Logger.WriteLine(ex.Message)
                                End Try
                            Case FontUninstallTargetOption.nUninstallCopy, FontUninstallTargetOption.nCopyOnly
                                Try
                                    'make sure that source and target are not the same
                                    If sFontInstalledPath.ToLower <> sFontInstalledPath2.ToLower Then
                                        System.IO.File.Copy(sFontInstalledPath, sFontInstalledPath2, True)
                                        _Logger.WriteLine("File.Copy() success")
                                    Else
                                        _Logger.WriteLine("File.Copy() skipped - source and target are the same")
                                    End If
                                Catch ex As Exception
                                    oReturn.ResultCode = fmResultCode.CopyError
                                    oReturn.ResultMessage = ex.Message
                                    _Logger.WriteLine("File.Copy() failure")
                                    _Logger.WriteLine(ex.Message)
                                End Try
                            Case FontUninstallTargetOption.nUninstallMove, FontUninstallTargetOption.nMoveFonts
                                If sFontInstalledPath.ToLower <> sFontInstalledPath2.ToLower Then
                                    ' The two-argument File.Move refuses an existing destination,
                                    ' so a target file of the same name is deleted first. A failed
                                    ' delete sets CopyError, but the move is still tried.
                                    If System.IO.File.Exists(sFontInstalledPath2) Then
                                        _Logger.WriteLine("Moving file - target file exists, deleting " & sFontInstalledPath2)
                                        Try
                                            System.IO.File.Delete(sFontInstalledPath2)
                                        Catch ex As Exception
                                            oReturn.ResultCode = fmResultCode.CopyError
                                            oReturn.ResultMessage = ex.Message
                                            _Logger.WriteLine("Moving file - can't delete existing target file " & sFontInstalledPath2)
                                            _Logger.WriteLine(ex.Message)
                                        End Try
                                    End If
                                    _Logger.WriteLine("Moving file - sFileToUninstall=" & sFontInstalledPath)
                                    _Logger.WriteLine("Moving file - sTargetFile=" & sFontInstalledPath2)
                                    _Logger.WriteLine("File.Exists(sTargetFile)=" & CStr(System.IO.File.Exists(sFontInstalledPath2)))
                                    Try
                                        System.IO.File.Move(sFontInstalledPath, sFontInstalledPath2)
                                        _Logger.WriteLine("File.Move() success")
                                    Catch ex As Exception
                                        oReturn.ResultCode = fmResultCode.CopyError
                                        oReturn.ResultMessage = ex.Message
                                        _Logger.WriteLine("File.Move() failed")
                                        _Logger.WriteLine(ex.Message)
                                    End Try
                                    _Logger.WriteLine("File.Exists(sFileToUninstall)=" & CStr(System.IO.File.Exists(sFontInstalledPath)))
                                    _Logger.WriteLine("File.Exists(sTargetFile)=" & CStr(System.IO.File.Exists(sFontInstalledPath2)))
                                Else
                                    _Logger.WriteLine("File.Move() skipped - source and target are the same")
                                End If
                                If sFontInstalledPath.ToLower <> sFontInstalledPath2.ToLower Then
                                    If oReturn.ResultCode = fmResultCode.Success Then
                                        _Logger.WriteLine("File.Move() success")
                                    End If
                                End If
                            Case FontUninstallTargetOption.nLeaveAsIs
                                'not a valid option for uninstallation
                        End Select
                    End If
                Else
                    oReturn.ResultCode = fmResultCode.DeleteError
                    _Logger.WriteLine("Source file to " & sVerb & " does not exist.")
                End If
            End If

            ' For move-only, a CopyError is turned back into Success when the target now exists
            ' and the source is gone, since the file did end up moved. nUninstallMove does not get
            ' this override.
            If _UninstallTargetOption = FontUninstallTargetOption.nMoveFonts Then
                _Logger.WriteLine("Move follow up section")
                _Logger.WriteLine("oReturn.ResultCode=" & CStr(oReturn.ResultCode))
                _Logger.WriteLine("File.Exists(sFileToUninstall)=" & CStr(System.IO.File.Exists(sFontInstalledPath)))
                _Logger.WriteLine("File.Exists(sTargetFile)=" & CStr(System.IO.File.Exists(sFontInstalledPath2)))
                If oReturn.ResultCode = fmResultCode.CopyError Then
                    If System.IO.File.Exists(sFontInstalledPath2) And Not System.IO.File.Exists(sFontInstalledPath) Then
                        _Logger.WriteLine("File.Move() failure override...")
                        oReturn.ResultCode = fmResultCode.Success
                    End If
                End If
                _Logger.WriteLine("End Move follow up section")
            End If

            ' The registry value is removed only when the file stage succeeded. Removal looks up
            ' the file name in the key chosen by _Fonttype, and a missing value becomes
            ' ApiRegistryError.
            If bRemoveFontResource Then
                If oReturn.ResultCode = fmResultCode.Success Then
                    bRegistryRemoveResult = Me.RemoveFontRegistryEntry(System.IO.Path.GetFileName(_FontFile), _Fonttype)
                    If bRegistryRemoveResult = False Then
                        oReturn.ResultCode = fmResultCode.ApiRegistryError
                        _Logger.WriteLine("RemoveFontRegistryEntry error")
                    Else
                        oReturn.ResultCode = fmResultCode.Success
                        _Logger.WriteLine("RemoveFontRegistryEntry success")
                    End If
                Else
                    ' After a failed file stage, the font is loaded again so it stays usable,
                    ' since it was unloaded at the start. The result of this call is not checked,
                    ' and the earlier error code is kept.
                    lApiRemoveResult = AddFontResource(sFontInstalledPath)
                    _Logger.WriteLine("Reinstalling " & sFontInstalledPath)
                End If
            End If

            ' A broadcast needs success and a font that was actually unloaded; copy-only and
            ' move-only turned it off above.
            If oReturn.ResultCode = fmResultCode.Success And bBroadcastChanges Then
                BroadcastFontChange()
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                _Logger.WriteLine("TrueType/OpenType font " & sVerb2 & " successfully")
            Else
                _Logger.WriteLine("TrueType/OpenType font NOT " & sVerb2)
            End If

            Return oReturn
        End Function

        Public Function UninstallType1() As FontManagerResult
            Dim oReturn As New FontManagerResult
            Dim bApiAddResult As Boolean = False
            Dim bApiRemoveResult As Boolean = False
            Dim bRegistryRemoveResult As Boolean = False
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim sFontInstalledPath As String = ""
            Dim sFontInstalledPath2 As String = ""
            Dim sFontInstalledPath2_PFB As String = ""
            Dim lApiAddResult As Long = Nothing
            Dim lApiRemoveResult As Long = Nothing
            Dim sResult As String
            Dim bRemoveFontResource As Boolean = True
            Dim bBroadcastChanges As Boolean = _BroadcastChanges
            Dim sVerb As String = ""
            Dim sVerb2 As String = ""
            Dim bMoveFonts As Boolean = False 'target option is to move font file

            'default behaviours
            Select Case _UninstallTargetOption
                Case FontUninstallTargetOption.nCopyOnly
                    bRemoveFontResource = False
                    sVerb = "copy"
                    sVerb2 = "copied"
                    ' Unlike the TrueType routine, copy-only here leaves read-only attributes on
                    ' both source files as they are, since copying only reads them.
                    bMoveFonts = False
                Case FontUninstallTargetOption.nMoveFonts
                    bRemoveFontResource = False
                    sVerb = "move"
                    sVerb2 = "moved"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nDeleteFonts
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "copied"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nUninstallMove
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "moved"
                    bMoveFonts = True
                Case FontUninstallTargetOption.nUninstallDelete
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "deleted"
                    bMoveFonts = True
                Case Else
                    bRemoveFontResource = True
                    sVerb = "uninstall"
                    sVerb2 = "copied"
                    bMoveFonts = True
            End Select

            sFontInstalledPath = _FontFile
            ' Both files keep their names inside TargetFolder, which must be set for every option.
            ' The path built from _MetricFile is the metric file's target.
            sFontInstalledPath2 = System.IO.Path.Combine(_TargetFolder, System.IO.Path.GetFileName(_FontFile))
            sFontInstalledPath2_PFB = System.IO.Path.Combine(_TargetFolder, System.IO.Path.GetFileName(_MetricFile))


            If _UninstallTargetOption = FontUninstallTargetOption.nCopyOnly Then
                _Logger.WriteLine("Copying: " & _FontFile & "|" & _MetricFile)
            Else
                _Logger.WriteLine("Uninstalling: " & _FontFile & "|" & _MetricFile)
            End If

            If bRemoveFontResource Then
                ' Unloading uses the same metric, pipe, font path string as InstallType1, built
                ' from the current paths. Failure returns at once and leaves the files and
                ' registry untouched.
                lApiRemoveResult = RemoveFontResource(_MetricFile & "|" & _FontFile)
                bApiRemoveResult = lApiRemoveResult > 0 Or lApiAddResult > 0
                If Not bApiRemoveResult Then
                    oReturn.ResultCode = fmResultCode.ApiRemoveFontResourceError
                    _Logger.WriteLine("RemoveFontResource() failure")
                    Return oReturn
                Else
                    _Logger.WriteLine("RemoveFontResource() success")
                End If
            Else
                oReturn.ResultCode = fmResultCode.Success
                'no need to broadcast
                bBroadcastChanges = False
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                ' Both files must exist; if either is missing, the routine reports DeleteError and
                ' goes on to reload the font.
                If System.IO.File.Exists(_MetricFile) And System.IO.File.Exists(_FontFile) Then
                    'attributes read-only?
                    If bMoveFonts Then
                        If (System.IO.File.GetAttributes(_MetricFile) _
                        And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            Try
                                System.IO.File.SetAttributes(_MetricFile, System.IO.FileAttributes.Normal)
                                _Logger.WriteLine("File.SetAttributes(" & _MetricFile & ") success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.SetAttributes(" & _MetricFile & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        End If
                    End If

                    If bMoveFonts Then
                        If (System.IO.File.GetAttributes(_FontFile) _
                        And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            Try
                                System.IO.File.SetAttributes(_FontFile, System.IO.FileAttributes.Normal)
                                _Logger.WriteLine("File.SetAttributes(" & _FontFile & ") success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.SetAttributes(" & _FontFile & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        End If
                    End If

                    ' Targets in TargetFolder have read-only cleared whatever the option, because
                    ' the overwriting copies below would fail on them.
                    If System.IO.File.Exists(sFontInstalledPath2_PFB) Then
                        If (System.IO.File.GetAttributes(sFontInstalledPath2_PFB) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            Try
                                System.IO.File.SetAttributes(sFontInstalledPath2_PFB, System.IO.FileAttributes.Normal)
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath2_PFB & ") success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath2_PFB & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        End If
                    End If
                    If System.IO.File.Exists(sFontInstalledPath2) Then
                        If (System.IO.File.GetAttributes(sFontInstalledPath2) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            Try
                                System.IO.File.SetAttributes(sFontInstalledPath2, System.IO.FileAttributes.Normal)
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath2 & ") success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.SetAttributes(" & sFontInstalledPath2 & ") failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        End If
                    End If

                    Select Case _UninstallTargetOption
                        ' The metric file is deleted first; if that throws, the font file is not
                        ' attempted. As in the TrueType routine, nDeleteFonts matches no case and
                        ' leaves both files in place.
                        Case FontUninstallTargetOption.nUninstallDelete
                            Try
                                'remove files
                                System.IO.File.Delete(_MetricFile)
                                System.IO.File.Delete(_FontFile)
                                _Logger.WriteLine("File.Delete() success")
                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.DeleteError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.Delete() failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        Case FontUninstallTargetOption.nUninstallCopy, FontUninstallTargetOption.nCopyOnly
                            Try
                                ' Only the metric file's source and target paths are compared.
                                ' When they differ, both files are copied with overwrite; when
                                ' they match, both copies are skipped.
                                If _MetricFile.ToLower <> sFontInstalledPath2_PFB.ToLower Then
                                    System.IO.File.Copy(_MetricFile, sFontInstalledPath2_PFB, True)
                                    System.IO.File.Copy(_FontFile, sFontInstalledPath2, True)
                                    _Logger.WriteLine("File.Copy() success")
                                Else
                                    _Logger.WriteLine("File.Copy() skipped - source and target are the same")
                                End If

                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.CopyError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.Copy() failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        Case FontUninstallTargetOption.nUninstallMove, FontUninstallTargetOption.nMoveFonts
                            Try
                                If _MetricFile.ToLower <> sFontInstalledPath2_PFB.ToLower Then
                                    ' The move is done as two overwriting copies followed by two
                                    ' deletes, so existing target files are replaced. An exception
                                    ' partway leaves whatever was already copied or deleted, and
                                    ' the result is CopyError.
                                    System.IO.File.Copy(_MetricFile, sFontInstalledPath2_PFB, True)
                                    System.IO.File.Copy(_FontFile, sFontInstalledPath2, True)
                                    System.IO.File.Delete(_MetricFile)
                                    System.IO.File.Delete(_FontFile)
                                    _Logger.WriteLine("File.Move() success")
                                Else
                                    _Logger.WriteLine("File.Move() skipped - source and target are the same")
                                End If

                            Catch ex As Exception
                                oReturn.ResultCode = fmResultCode.CopyError
                                oReturn.ResultMessage = ex.Message
                                _Logger.WriteLine("File.Move() failure")
                                _Logger.WriteLine(ex.Message)
                            End Try
                        Case FontUninstallTargetOption.nLeaveAsIs
                            'not a valid option for uninstallation
                    End Select
                Else
                    oReturn.ResultCode = fmResultCode.DeleteError
                    _Logger.WriteLine("Source files to uninstall do not exist.")
                End If
            End If

            ' As in the TrueType routine, success leads to removing the registry value, found by
            ' the font file name inside the Type 1 multi-string.
            If bRemoveFontResource Then
                If oReturn.ResultCode = fmResultCode.Success Then
                    bRegistryRemoveResult = Me.RemoveFontRegistryEntry(System.IO.Path.GetFileName(_FontFile), _Fonttype)
                    If bRegistryRemoveResult = False Then
                        oReturn.ResultCode = fmResultCode.ApiRegistryError
                        _Logger.WriteLine("RemoveFontRegistryEntry error")
                    Else
                        oReturn.ResultCode = fmResultCode.Success
                        _Logger.WriteLine("RemoveFontRegistryEntry success")
                    End If
                Else
                    ' On failure the pair is loaded again in the same pipe-joined form, undoing
                    ' the earlier unload; the return value is not checked.
                    sResult = _MetricFile & "|" & _FontFile
                    lApiRemoveResult = AddFontResource(sResult)
                    _Logger.WriteLine("Reinstalling " & sResult)
                End If
            End If

            ' The broadcast runs only when the font was unloaded, every step succeeded and
            ' broadcasting is enabled.
            If oReturn.ResultCode = fmResultCode.Success And bBroadcastChanges Then
                BroadcastFontChange()
            End If

            If oReturn.ResultCode = fmResultCode.Success Then
                _Logger.WriteLine("Type 1 font " & sVerb2 & " successfully")
            Else
                _Logger.WriteLine("Type 1 font NOT " & sVerb2)
            End If

            Return oReturn
        End Function
    End Class

End Namespace
