' Installs, uninstalls, copies or moves one font at a time on Windows, handling Type 1 fonts (a
' PFM metric file paired with a PFB outline file) separately from TrueType/OpenType files. The
' caller fills the properties, then calls Install or Uninstall. pFontFile must be set first,
' because its setter clears the metric file, the registry entry name and value, and the font type.
' pLogger must also be set before those calls. Install and Uninstall dispatch on pFontType to a
' Type 1 or a TrueType routine, and each routine is a chain of stages: file copy or removal, the
' GDI AddFontResource or RemoveFontResource call, then a registry value under the Fonts or Type 1
' Fonts key. Each stage runs only while the result code is still Success, and a fully successful
' run can end with a WM_FONTCHANGE broadcast when pBroadcastFontChanges is set.
Option Explicit On
Imports Microsoft.Win32
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace lorsarex
Public Class cFontManager
  ''' <summary>
  ''' Full path of the font file to act on. For Type 1 it is the PFB, paired with _MetricFile (the
  ''' PFM). Both are compared with their computed targets as lowercased full paths, so a file is
  ''' never copied onto itself.
  ''' </summary>
  Private _FontFile As String = ""
  Private _MetricFile As String = ""
  ''' <summary>
  ''' Used to build the TrueType/OpenType registry value name, so "Foo" becomes "Foo (TrueType)",
  ''' and in log lines. Type 1 registry names come from _IniEntry instead.
  ''' </summary>
  Private _FontName As String = ""
  ''' <summary>
  ''' Filled once by the constructor from oGlobal. Installs with nSystemFolder copy into this
  ''' folder; the user font folder is only exposed through pUserFontFolder.
  ''' </summary>
  Private _FontsFolder As String = ""
  Private _UserFontFolder As String = ""
  ''' <summary>
  ''' Picks the install destination: the system fonts folder (the default), _TargetFolder, or the
  ''' file's own location. It also decides whether the registry data holds a bare file name or a
  ''' full path.
  ''' </summary>
  Private _TargetOption As FontInstallTargetOption = FontInstallTargetOption.nSystemFolder
  ''' <summary>
  ''' Decides two things for every uninstall: whether the font is removed from the system, and
  ''' whether its files are deleted, copied or moved to _TargetFolder, or left alone.
  ''' </summary>
  Private _UninstallTargetOption As FontUninstallTargetOption = FontUninstallTargetOption.nDeleteFonts
  ''' <summary>
  ''' Has no default, so it is Nothing until pTargetFolder is set. Both uninstall routines pass it
  ''' to Path.Combine unconditionally, and Path.Combine rejects Nothing, so it must be set even for
  ''' a plain delete.
  ''' </summary>
  Private _TargetFolder As String
  ''' <summary>
  ''' For Type 1 installs, _IniEntry is read as the registry value name to write. After any
  ''' successful install, both fields hold the name and data actually written. The pFontFile setter
  ''' clears both.
  ''' </summary>
  Private _IniEntry As String = ""
  Private _IniValue As String = ""
  ''' <summary>
  ''' Selects Type 1 handling or TrueType handling everywhere. Unknown is the default and the value
  ''' pFontFile's setter resets it to, and it follows the TrueType path.
  ''' </summary>
  Private _Fonttype As eFontType = eFontType.Unknown
  Private _BroadcastChanges As Boolean = False
  Private _Logger As cLogger = Nothing
  ''' <summary>
  ''' Read only when removing a TrueType, OpenType or Unknown entry. Registry writes and
  ''' IsFontInstalled always use HKEY_LOCAL_MACHINE.
  ''' </summary>
  Private _RegistrySection As eRegistrySection = eRegistrySection.LocalMachine
  ''' <summary>
  ''' Set by the constructor only on the Win32Windows and Win32NT platforms; on any other platform
  ''' it stays Nothing.
  ''' </summary>
  Private _Type1FontRegKey As String
  Private _UninstallFontViaAPI As Boolean = True

  'API Declarations
  Private Declare Function AddFontResource Lib "gdi32" Alias "AddFontResourceA" (ByVal lpszFileName As String) As Integer
  Private Declare Function RemoveFontResource Lib "gdi32" Alias "RemoveFontResourceA" (ByVal lpFileName As String) As Integer
  Declare Function SendMessage Lib "User32.dll" Alias "SendMessageA" (hWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
  ''' <summary>
  ''' Used with SMTO_ABORTIFHUNG, so the broadcast passes over windows that are not responding
  ''' instead of waiting on them.
  ''' </summary>
  Declare Function SendMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As IntPtr) As IntPtr
  Const SMTO_ABORTIFHUNG As Integer = &H2
  Const HWND_BROADCAST As Integer = &HFFFF
  Const WM_FONTCHANGE As Integer = &H1D

  ''' <summary>
  ''' Does no other setup; the logger, font paths and every option come from the properties
  ''' afterwards.
  ''' </summary>
  Public Sub New()
    _FontsFolder = oGlobal.SystemFontFolder
    _UserFontFolder = oGlobal.UserFontFolder
    ' Type 1 fonts registry location in registry varies depending on
    ' operating system:
    ' Windows 98, Me
    ' HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts
    ' Windows 2000, XP
    ' HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts
    Select Case Environment.OSVersion.Platform
      Case PlatformID.Win32Windows
        _Type1FontRegKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"
      Case PlatformID.Win32NT
        _Type1FontRegKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
    End Select

  End Sub

  ''' <summary>Installs the specified Type 1 or TrueType/OpenType font, updating the Windows registry.</summary>
  Public Function Install() As FontManagerResult
    Dim oReturn As FontManagerResult = Nothing
    ' Only Type 1 gets its own path. TrueType, OpenType and Unknown all go to InstallTrueType,
    ' which takes the registry suffix from the file extension. Both branches write to _Logger, so
    ' pLogger must already be assigned.
    Select Case _Fonttype
      Case eFontType.Type1
        _Logger.WriteLine("Installing Type 1 font: " & _FontName & "|" & _FontFile & "|" & _MetricFile, False)
        oReturn = InstallType1()
      Case Else
        _Logger.WriteLine("Installing TrueType/OpenType font: " & _FontName & "|" & _FontFile, False)
        oReturn = InstallTrueType()
    End Select
    Return oReturn
  End Function

  Public Function Uninstall() As FontManagerResult
    Dim oReturn As FontManagerResult = Nothing
    Dim sOperation As String
    ' sOperation only changes the log wording. nCopyFonts and nMoveFonts are logged as
    ' "Uninstalling" because they also remove the font from the system.
    Select Case _UninstallTargetOption
      Case FontUninstallTargetOption.nCopyOnly
        sOperation = "Copying"
      Case FontUninstallTargetOption.nMoveOnly
        sOperation = "Moving"
      Case Else
        sOperation = "Uninstalling"
    End Select
    Select Case _Fonttype
      Case eFontType.Type1
        _Logger.WriteLine(sOperation & " Type 1 font: " & _FontName & "|" & _FontFile & "|" & _MetricFile, False)
        oReturn = UninstallType1()
      Case Else
        _Logger.WriteLine(sOperation & " TrueType/OpenType font: " & _FontName & "|" & _FontFile, False)
        oReturn = UninstallTrueType()
    End Select
    Return oReturn
  End Function

  ''' <summary>
  ''' Copies the PFB/PFM pair unless it is left in place, loads it with AddFontResource, then writes
  ''' the Type 1 registry value named by _IniEntry. Every stage after the first checks ResultCode =
  ''' Success, so an already-installed font returns FontAlreadyInstalled without copying or
  ''' registering anything.
  ''' </summary>
  Private Function InstallType1() As FontManagerResult
    Dim oReturn As New FontManagerResult
    Dim sIniSection As String = ""
    Dim sIniKey As String(), bFontAlreadyInstalled As Boolean = False
    Dim sTypeOneFile As String = ""
    Dim sMetricFile As String = ""
    Dim sFullPathFontName As String = ""

    _Logger.WriteLine("Installing: " & _FontFile, False)

    ' IsFontInstalled looks only for the PFB's bare file name among the Type 1 registry values.
    bFontAlreadyInstalled = IsFontInstalled(_FontFile)
    If bFontAlreadyInstalled Then
      oReturn.ResultCode = fmResultCode.FontAlreadyInstalled
      _Logger.WriteLine("Font is already installed", False)
    End If

    Dim lAddFontResourceResult As Long
    If oReturn.ResultCode = fmResultCode.Success Then
      Select Case _TargetOption
        Case FontInstallTargetOption.nOtherFolder, FontInstallTargetOption.nSystemFolder
          ' Only the file names are kept and re-rooted. For example, src\Foo.pfb with
          ' nSystemFolder becomes Foo.pfb inside _FontsFolder.
          sTypeOneFile = Path.GetFileName(_FontFile)
          sMetricFile = Path.GetFileName(_MetricFile)
          If _TargetOption = FontInstallTargetOption.nSystemFolder Then
            sTypeOneFile = Path.Combine(_FontsFolder, sTypeOneFile)
            sMetricFile = Path.Combine(_FontsFolder, sMetricFile)
          Else
            sTypeOneFile = Path.Combine(_TargetFolder, sTypeOneFile)
            sMetricFile = Path.Combine(_TargetFolder, sMetricFile)
          End If

          _Logger.WriteLine("FileToInstall=" & sTypeOneFile & "|" & sMetricFile, False)

          If File.Exists(_FontFile) Then
            _Logger.WriteLine("File.Copy(" & _FontFile & "," & sTypeOneFile & ")", False)
            Try
              ' Without this case-insensitive path check, File.Copy would be asked to overwrite
              ' the source with itself when the file already sits in the target folder.
              If _FontFile.ToLower <> sTypeOneFile.ToLower Then
                File.Copy(_FontFile, sTypeOneFile, True)
                _Logger.WriteLine("File.Copy(" & _FontFile & "," & sTypeOneFile & ") success", False)
              Else
                _Logger.WriteLine("File.Copy() skipped - source and target are the same", False)
              End If
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.CopyError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.Copy(" & _FontFile & "," & sTypeOneFile & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          Else
            oReturn.ResultCode = fmResultCode.CopyError
            oReturn.ResultMessage = "Source file '" & _FontFile & "' does not exist."
            _Logger.WriteLine("Source file '" & _FontFile & "' does not exist.", False)
          End If

          ' The metric copy is attempted even when the PFB copy failed. If both fail,
          ' ResultMessage holds the metric file's error, because it is written last.
          If File.Exists(_MetricFile) Then
            _Logger.WriteLine("File.Copy(" & _MetricFile & "," & sMetricFile & ")", False)
            Try
              If _MetricFile.ToLower <> sMetricFile.ToLower Then
                File.Copy(_MetricFile, sMetricFile, True)
                _Logger.WriteLine("File.Copy(" & _MetricFile & "," & sMetricFile & ") success", False)
              Else
                _Logger.WriteLine("File.Copy() skipped - source and target are the same", False)
              End If
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.CopyError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.Copy(" & _MetricFile & "," & sMetricFile & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          Else
            oReturn.ResultCode = fmResultCode.CopyError
            oReturn.ResultMessage = "Source file '" & _MetricFile & "' does not exist."
            _Logger.WriteLine("Source file '" & _MetricFile & "' does not exist.", False)
          End If
        ' Leave-in-place keeps the source paths, so nothing is copied. BuildType1RegistryValue
        ' strips paths only for nSystemFolder, so here the registry data keeps full paths.
        Case FontInstallTargetOption.nLeaveInPlace
          sTypeOneFile = _FontFile
          sMetricFile = _MetricFile
      End Select

    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      ' The PFM comes first, then the PFB, e.g. "fonts\foo.pfm|fonts\foo.pfb". AddFontResource
      ' returns the number of fonts added, so only a positive count counts as success.
      sFullPathFontName = sMetricFile & "|" & sTypeOneFile
      lAddFontResourceResult = AddFontResource(sFullPathFontName)
      If lAddFontResourceResult > 0 Then
        _Logger.WriteLine("AddFontResource(" & sFullPathFontName & ") success", False)
      Else
        oReturn.ResultCode = fmResultCode.ApiAddFontResourceError
        _Logger.WriteLine("AddFontResource(" & sFullPathFontName & ") failure", False)
      End If
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      ' The data is the three-element multi-string {"T", pfm, pfb}, all lowercased. The value name
      ' is whatever the caller put in pIniEntry, so pIniEntry must be set after pFontFile, whose
      ' setter clears it, and before Install.
      sIniKey = BuildType1RegistryValue(sMetricFile, sTypeOneFile)
      sIniSection = _IniEntry
      If AddFontRegistryEntry(sIniSection, sIniKey) Then
        oReturn.ResultCode = fmResultCode.Success
        _IniEntry = sIniSection
        ' pIniValue then exposes the three elements, with vbNullChar passed as the separator.
        _IniValue = StringArrayToString(sIniKey, vbNullChar)
        _Logger.WriteLine("AddFontRegistryEntry(" & sIniSection & "," & sIniKey(0) & " " & sIniKey(1) & " " & sIniKey(2) & ") success.", False)
      Else
        oReturn.ResultCode = fmResultCode.ApiRegistryError
        _Logger.WriteLine("AddFontRegistryEntry(" & sIniSection & "," & sIniKey(0) & " " & sIniKey(1) & " " & sIniKey(2) & ") failure.", False)
      End If
    End If

    ' The broadcast happens only after the registry write succeeded, so windows are notified only
    ' when every stage passed.
    If oReturn.ResultCode = fmResultCode.Success And _BroadcastChanges Then
      BroadcastFontChange()
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      _Logger.WriteLine("Type 1 font installed successfully", False)
    Else
      _Logger.WriteLine("Type 1 font NOT installed", False)
    End If

    Return oReturn

  End Function

  ''' <summary>
  ''' Same stage chain as InstallType1, but for a single file: copy, AddFontResource, then a string
  ''' value under HKEY_LOCAL_MACHINE ...\Fonts. Here any non-zero AddFontResource result is success,
  ''' whereas the Type 1 path requires a positive one.
  ''' </summary>
  Private Function InstallTrueType() As FontManagerResult
    Dim oReturn As New FontManagerResult
    Dim sRegKey As String = ""
    Dim sRegKeyValue As String = ""
    Dim bFontAlreadyInstalled As Boolean = False
    Dim sFileToInstall As String = ""
    Dim lAddFontResourceResult As Long

    _Logger.WriteLine("Installing: " & _FontFile, False)

    bFontAlreadyInstalled = IsFontInstalled(_FontFile)
    If bFontAlreadyInstalled Then
      oReturn.ResultCode = fmResultCode.FontAlreadyInstalled
      _Logger.WriteLine("Font is already installed", False)
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      Select Case _TargetOption
        Case FontInstallTargetOption.nOtherFolder, FontInstallTargetOption.nSystemFolder
          ' Re-roots the file name in the chosen folder. For example, src\foo.ttf with
          ' nOtherFolder becomes foo.ttf inside _TargetFolder.
          sFileToInstall = Path.GetFileName(_FontFile)
          If _TargetOption = FontInstallTargetOption.nSystemFolder Then
            sFileToInstall = Path.Combine(_FontsFolder, sFileToInstall)
            _Logger.WriteLine("Target Path=" & _FontsFolder, False)
          Else
            sFileToInstall = Path.Combine(_TargetFolder, sFileToInstall)
            _Logger.WriteLine("Target Path=" & _TargetFolder, False)
          End If

          _Logger.WriteLine("FileToInstall=" & sFileToInstall, False)

          If File.Exists(_FontFile) Then
            _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFileToInstall & ")", False)
            Try
              If _FontFile.ToLower <> sFileToInstall.ToLower Then
                File.Copy(_FontFile, sFileToInstall, True)
                _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFileToInstall & ") success", False)
              Else
                _Logger.WriteLine("File.Copy() skipped - source and target are the same", False)
              End If
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.CopyError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.Copy(" & _FontFile & "," & sFileToInstall & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          Else
            oReturn.ResultCode = fmResultCode.CopyError
            oReturn.ResultMessage = "Source file '" & _FontFile & "' does not exist."
            _Logger.WriteLine("Source file '" & _FontFile & "' does not exist.", False)
          End If
        Case FontInstallTargetOption.nLeaveInPlace
          sFileToInstall = _FontFile
      End Select

    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      ' With nLeaveInPlace the font is loaded from its original path, so that file has to stay
      ' where it is.
      lAddFontResourceResult = AddFontResource(sFileToInstall)
      If lAddFontResourceResult <> 0 Then
        _Logger.WriteLine("AddFontResource(" & sFileToInstall & ") success", False)
      Else
        oReturn.ResultCode = fmResultCode.ApiAddFontResourceError
        _Logger.WriteLine("AddFontResource(" & sFileToInstall & ") failure", False)
      End If
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      ' The form of the data depends on the target. nSystemFolder stores only the file name,
      ' nOtherFolder stores the full copied path, and nLeaveInPlace stores the original full path.
      Select Case _TargetOption
        Case FontInstallTargetOption.nSystemFolder
          sRegKeyValue = Path.GetFileName(_FontFile)
        Case FontInstallTargetOption.nOtherFolder
          sRegKeyValue = sFileToInstall
        Case FontInstallTargetOption.nLeaveInPlace
          sRegKeyValue = _FontFile
      End Select

      ' The suffix comes from the extension, so _FontName "Foo" with foo.otf gives "Foo
      ' (OpenType)". Any other extension leaves sRegKey empty, and the registry stage then fails
      ' with ApiRegistryError after AddFontResource has already loaded the font.
      Select Case Path.GetExtension(_FontFile).ToLower
        Case ".ttf", ".ttc"
          sRegKey = _FontName & " (TrueType)"
        Case ".otf"
          sRegKey = _FontName & " (OpenType)"
        Case Else

      End Select

      ' AndAlso keeps AddFontRegistryEntry from being called with an empty value name.
      If sRegKey.Length > 0 AndAlso AddFontRegistryEntry(sRegKey, sRegKeyValue) Then
        oReturn.ResultCode = fmResultCode.Success
        _IniEntry = sRegKey
        _IniValue = sRegKeyValue
        _Logger.WriteLine("AddFontRegistryEntry(" & sRegKey & "," & sRegKeyValue & ") success", False)
      Else
        oReturn.ResultCode = fmResultCode.ApiRegistryError
        _Logger.WriteLine("AddFontRegistryEntry(" & sRegKey & "," & sRegKeyValue & ") failure", False)
      End If
    End If

    If oReturn.ResultCode = fmResultCode.Success And _BroadcastChanges Then
      BroadcastFontChange()
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      _Logger.WriteLine("TrueType/OpenType font installed successfully", False)
    Else
      _Logger.WriteLine("TrueType/OpenType font NOT installed", False)
    End If

    Return oReturn

  End Function

  ''' <summary>
  ''' Order of work: RemoveFontResource, then the file operation, then removal of the registry
  ''' value. A RemoveFontResource failure returns at once with nothing else changed. If the file
  ''' stage fails after the resource was removed, AddFontResource reloads it and the registry is
  ''' left untouched.
  ''' </summary>
  Public Function UninstallTrueType() As FontManagerResult
    Dim oReturn As New FontManagerResult
    Dim sSourceFile As String = ""
    Dim sTargetFile As String = ""
    Dim bRemoveFontResourceSuccess As Boolean = False
    Dim bRemoveFontRegistryEntrySuccess As Boolean = False
    Dim bReinstallSuccess As Boolean = False
    Dim lRemoveFontResourceResult As Long = 0
    Dim lAddFontResourceResult As Long = 0
    Dim bRemoveFontFromSystem As Boolean = True
    Dim sOperationText As String = ""
    Dim sOperationCompletedText As String = ""
    Dim bDeleteTarget As Boolean = False
    Dim bDeleteSource As Boolean = False
    Dim bBroadcastChanges As Boolean = _BroadcastChanges

    ' The two Only options keep the font installed and just copy or move the file. nCopyFonts,
    ' nMoveFonts and nDeleteFonts also uninstall it. bDeleteTarget is True when the source file
    ' will be removed, and it gates clearing the source's read-only flag. Case Else, which
    ' includes nLeaveInPlace, uninstalls but performs no file operation further down.
    Select Case _UninstallTargetOption
      Case FontUninstallTargetOption.nCopyOnly
        bRemoveFontFromSystem = False
        sOperationText = "copy"
        sOperationCompletedText = "copied"
        bDeleteTarget = False
      Case FontUninstallTargetOption.nMoveOnly
        bRemoveFontFromSystem = False
        sOperationText = "move"
        sOperationCompletedText = "moved"
        bDeleteTarget = True
      Case FontUninstallTargetOption.nCopyFonts
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "copied"
        bDeleteTarget = False
      Case FontUninstallTargetOption.nMoveFonts
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "moved"
        bDeleteTarget = True
      Case FontUninstallTargetOption.nDeleteFonts
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "deleted"
        bDeleteTarget = True
      Case Else
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "copied"
        bDeleteTarget = True
    End Select

    ' Path to font file
    sSourceFile = _FontFile
    ' For example, fonts\foo.ttf with _TargetFolder backup gives backup\foo.ttf. This target is
    ' computed even for nDeleteFonts.
    sTargetFile = Path.Combine(_TargetFolder, Path.GetFileName(sSourceFile))

    Select Case _UninstallTargetOption
      Case FontUninstallTargetOption.nCopyOnly
        _Logger.WriteLine("Copying: " & sSourceFile, False)
      Case Else
        _Logger.WriteLine("Uninstalling: " & sSourceFile, False)
    End Select

    ' Remove font resource
    If bRemoveFontFromSystem Then
      ' Uses the full source path. A zero return means failure, which CBool turns into False.
      lRemoveFontResourceResult = RemoveFontResource(sSourceFile)
      bRemoveFontResourceSuccess = CBool(lRemoveFontResourceResult)
      If Not bRemoveFontResourceSuccess Then
        oReturn.ResultCode = fmResultCode.ApiRemoveFontResourceError
        _Logger.WriteLine("RemoveFontResource() failure", False)
        Return oReturn
      Else
        _Logger.WriteLine("RemoveFontResource() success", False)
      End If
    Else
      oReturn.ResultCode = fmResultCode.Success
      ' This clears a local copy of the broadcast flag. A copy-only or move-only call does not
      ' broadcast, and later calls on this instance still follow pBroadcastFontChanges.
      bBroadcastChanges = False
    End If

    ' Remove font file
    If oReturn.ResultCode = fmResultCode.Success Then

      ' A missing source file fails with DeleteError whichever operation was asked for. The
      ' resource removed above is then reloaded in the registry step.
      If File.Exists(sSourceFile) Then

        ' Remove read-only flag if present
        If bDeleteTarget Then
          ' The source's read-only flag is cleared only when the source will be deleted or moved;
          ' a copy leaves its attributes alone.
          If (File.GetAttributes(sSourceFile) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Try
              File.SetAttributes(sSourceFile, FileAttributes.Normal)
              _Logger.WriteLine("File.SetAttributes(" & sSourceFile & ") on source success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.SetAttributes(" & sSourceFile & ") on source failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          End If
        End If

        ' A read-only target would make the overwriting File.Copy, or the File.Delete before a
        ' move, fail. So its flag is cleared whenever the target exists, for every option.
        If File.Exists(sTargetFile) Then
          If (File.GetAttributes(sTargetFile) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Try
              File.SetAttributes(sTargetFile, FileAttributes.Normal)
              _Logger.WriteLine("File.SetAttributes(" & sTargetFile & ") on target success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.SetAttributes(" & sTargetFile & ") on target failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          End If
        End If

        ' A failure to clear either attribute skips the file operation entirely.
        If oReturn.ResultCode = fmResultCode.Success Then

          Select Case _UninstallTargetOption
            Case FontUninstallTargetOption.nDeleteFonts
              Try
                _Logger.WriteLine("Deleting " & sSourceFile, False)
                File.Delete(sSourceFile)
                _Logger.WriteLine("File.Delete() success", False)
              Catch ex As Exception
                oReturn.ResultCode = fmResultCode.DeleteError
                oReturn.ResultMessage = ex.Message
                _Logger.WriteLine("File.Delete() failure", False)
                _Logger.WriteLine(ex.Message, False)
              End Try
            ' Copy overwrites an existing target, and the source stays where it is.
            Case FontUninstallTargetOption.nCopyOnly, FontUninstallTargetOption.nCopyFonts
              Try
                If sSourceFile.ToLower <> sTargetFile.ToLower Then
                  File.Copy(sSourceFile, sTargetFile, True)
                  _Logger.WriteLine("File.Copy() success", False)
                Else
                  _Logger.WriteLine("File.Copy() skipped - source and target are the same", False)
                End If
              Catch ex As Exception
                oReturn.ResultCode = fmResultCode.CopyError
                oReturn.ResultMessage = ex.Message
                _Logger.WriteLine("File.Copy() failure", False)
                _Logger.WriteLine(ex.Message, False)
              End Try
            Case FontUninstallTargetOption.nMoveFonts, FontUninstallTargetOption.nMoveOnly
              If sSourceFile.ToLower <> sTargetFile.ToLower Then
                ' File.Move does not overwrite an existing file, so the target is deleted first.
                ' If that delete fails, the move is still tried, fails because the target is still
                ' there, and the result stays CopyError.
                If File.Exists(sTargetFile) Then
                  _Logger.WriteLine("Moving file - target file exists, deleting " & sTargetFile, False)
                  Try
                    File.Delete(sTargetFile)
                  Catch ex As Exception
                    oReturn.ResultCode = fmResultCode.CopyError
                    oReturn.ResultMessage = ex.Message
                    _Logger.WriteLine("Moving file - can't delete existing target file " & sTargetFile, False)
                    _Logger.WriteLine(ex.Message, False)
                  End Try
                End If
                _Logger.WriteLine("Moving file - sFileToUninstall=" & sSourceFile, False)
                _Logger.WriteLine("Moving file - sTargetFile=" & sTargetFile, False)
                _Logger.WriteLine("File.Exists(sTargetFile)=" & CStr(File.Exists(sTargetFile)), False)
                Try
                  File.Move(sSourceFile, sTargetFile)
                  _Logger.WriteLine("File.Move() success", False)
                Catch ex As Exception
                  oReturn.ResultCode = fmResultCode.CopyError
                  oReturn.ResultMessage = ex.Message
                  _Logger.WriteLine("File.Move() failed", False)
                  _Logger.WriteLine(ex.Message, False)
                End Try
                _Logger.WriteLine("File.Exists(sFileToUninstall)=" & CStr(File.Exists(sSourceFile)), False)
                _Logger.WriteLine("File.Exists(sTargetFile)=" & CStr(File.Exists(sTargetFile)), False)
              Else
                _Logger.WriteLine("File.Move() skipped - source and target are the same", False)
              End If
              If sSourceFile.ToLower <> sTargetFile.ToLower Then
                If oReturn.ResultCode = fmResultCode.Success Then
                  _Logger.WriteLine("File.Move() success", False)
                End If
              End If
            Case FontUninstallTargetOption.nLeaveInPlace

          End Select

        End If

      Else
        oReturn.ResultCode = fmResultCode.DeleteError
        _Logger.WriteLine("Source file to " & sOperationText & " does not exist.", False)
      End If

    End If

    'Move follow up
    If _UninstallTargetOption = FontUninstallTargetOption.nMoveFonts Then
      _Logger.WriteLine("Move follow up section", False)
      _Logger.WriteLine("oReturn.ResultCode=" & CStr(oReturn.ResultCode), False)
      _Logger.WriteLine("File.Exists(sFileToUninstall)=" & CStr(File.Exists(sSourceFile)), False)
      _Logger.WriteLine("File.Exists(sTargetFile)=" & CStr(File.Exists(sTargetFile)), False)
      ' Applies only to nMoveFonts. A CopyError is forgiven when the file now exists at the target
      ' and no longer at the source, since that end state is what a move produces. The uninstall
      ' then continues to the registry step as a success.
      If oReturn.ResultCode = fmResultCode.CopyError Then
        If File.Exists(sTargetFile) And Not File.Exists(sSourceFile) Then
          _Logger.WriteLine("File.Move() failure override...", False)
          oReturn.ResultCode = fmResultCode.Success
        End If
      End If
      _Logger.WriteLine("End Move follow up section", False)
    End If 'End Move

    ' Remove registry entry
    If bRemoveFontFromSystem Then

      If oReturn.ResultCode = fmResultCode.Success Then
        ' Only the file name is passed. The first registry value whose data names that file,
        ' compared without case, is deleted.
        bRemoveFontRegistryEntrySuccess = RemoveFontRegistryEntry(Path.GetFileName(_FontFile), _Fonttype)
        If Not bRemoveFontRegistryEntrySuccess Then
          oReturn.ResultCode = fmResultCode.ApiRegistryError
          _Logger.WriteLine("RemoveFontRegistryEntry error", False)
        Else
          oReturn.ResultCode = fmResultCode.Success
          _Logger.WriteLine("RemoveFontRegistryEntry success", False)
        End If
      Else
        ' Failure branch: reloads the resource removed at the start, so the font stays loaded. The
        ' return value is not checked, and the failure code is kept.
        lAddFontResourceResult = AddFontResource(sSourceFile)
        _Logger.WriteLine("Reinstalling " & sSourceFile, False)
      End If

    End If

    If oReturn.ResultCode <> fmResultCode.Success Then
      ' Only adds a log line when the file carries a TrustedInstaller access rule; the result code
      ' is unchanged.
      If IsFontProtected(sSourceFile) Then
        _Logger.WriteLine(sSourceFile & " is protected by the Windows TrustedInstaller account.", False)
      End If
    End If

    ' Broadcast change
    If oReturn.ResultCode = fmResultCode.Success And bBroadcastChanges Then
      BroadcastFontChange()
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      _Logger.WriteLine("TrueType/OpenType font " & sOperationCompletedText & " successfully", False)
    Else
      _Logger.WriteLine("TrueType/OpenType font NOT " & sOperationCompletedText, False)
    End If

    Return oReturn

  End Function

  ''' <summary>
  ''' Type 1 counterpart of UninstallTrueType, acting on the PFM/PFB pair with the same option
  ''' table. It has no move follow-up and no TrustedInstaller check. Its move is a copy of both
  ''' files followed by deleting both.
  ''' </summary>
  Public Function UninstallType1() As FontManagerResult
    Dim oReturn As New FontManagerResult
    Dim sFileToUninstall As String = ""
    Dim sMetricFileTarget As String = ""
    Dim sFontFileTarget As String = ""
    Dim bRemoveFontResourceSuccess As Boolean = False
    Dim bRemoveFontRegistryEntrySuccess As Boolean = False
    Dim bReinstallSuccess As Boolean = False
    Dim lRemoveFontResourceResult As Long = 0
    Dim lAddFontResourceResult As Long = 0
    Dim bRemoveFontFromSystem As Boolean = True
    Dim sOperationText As String = ""
    Dim sOperationCompletedText As String = ""
    Dim bDeleteTarget As Boolean = False
    Dim bBroadcastChanges As Boolean = _BroadcastChanges

    Select Case _UninstallTargetOption
      Case FontUninstallTargetOption.nCopyOnly
        bRemoveFontFromSystem = False
        sOperationText = "copy"
        sOperationCompletedText = "copied"
        bDeleteTarget = False
      Case FontUninstallTargetOption.nMoveOnly
        bRemoveFontFromSystem = False
        sOperationText = "move"
        sOperationCompletedText = "moved"
        bDeleteTarget = True
      Case FontUninstallTargetOption.nCopyFonts
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "copied"
        bDeleteTarget = False
      Case FontUninstallTargetOption.nMoveFonts
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "moved"
        bDeleteTarget = True
      Case FontUninstallTargetOption.nDeleteFonts
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "deleted"
        bDeleteTarget = True
      Case Else
        bRemoveFontFromSystem = True
        sOperationText = "uninstall"
        sOperationCompletedText = "copied"
        bDeleteTarget = True
    End Select

    ' Path to font files (metric (PFM) & font (PFB))
    sFileToUninstall = _FontFile
    ' Each target keeps its file's name under _TargetFolder, e.g. foo.pfm and foo.pfb in the
    ' backup folder.
    sFontFileTarget = Path.Combine(_TargetFolder, Path.GetFileName(_FontFile))
    sMetricFileTarget = Path.Combine(_TargetFolder, Path.GetFileName(_MetricFile))
    Dim sReinstallFile As String

    Select Case _UninstallTargetOption
      Case FontUninstallTargetOption.nCopyOnly
        _Logger.WriteLine("Copying: " & _FontFile & "|" & _MetricFile, False)
      Case Else
        _Logger.WriteLine("Uninstalling: " & _FontFile & "|" & _MetricFile, False)
    End Select

    ' Remove font resource
    If bRemoveFontFromSystem Then
      ' Uses the same "pfm|pfb" form as InstallType1, built from the stored full paths.
      lRemoveFontResourceResult = RemoveFontResource(_MetricFile & "|" & _FontFile)
      bRemoveFontResourceSuccess = CBool(lRemoveFontResourceResult)
      If Not bRemoveFontResourceSuccess Then
        oReturn.ResultCode = fmResultCode.ApiRemoveFontResourceError
        _Logger.WriteLine("RemoveFontResource() failure", False)
        Return oReturn
      Else
        _Logger.WriteLine("RemoveFontResource() success", False)
      End If
    Else
      oReturn.ResultCode = fmResultCode.Success
      bBroadcastChanges = False
    End If


    ' Remove font files
    If oReturn.ResultCode = fmResultCode.Success Then

      ' Both files must exist. If either is missing, the result is DeleteError and the pair
      ' removed above is reloaded later.
      If File.Exists(_MetricFile) And File.Exists(_FontFile) Then

        ' Remove read-only flag if present
        If bDeleteTarget Then
          If (File.GetAttributes(_MetricFile) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Try
              File.SetAttributes(_MetricFile, FileAttributes.Normal)
              _Logger.WriteLine("File.SetAttributes(" & _MetricFile & ") success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.SetAttributes(" & _MetricFile & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          End If
        End If

        If bDeleteTarget Then
          If (File.GetAttributes(_FontFile) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Try
              File.SetAttributes(_FontFile, FileAttributes.Normal)
              _Logger.WriteLine("File.SetAttributes(" & _FontFile & ") success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.SetAttributes(" & _FontFile & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          End If
        End If


        ' Targets are made writable whenever they exist, so the overwriting copies can replace
        ' them.
        If File.Exists(sMetricFileTarget) Then
          If (File.GetAttributes(sMetricFileTarget) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Try
              File.SetAttributes(sMetricFileTarget, FileAttributes.Normal)
              _Logger.WriteLine("File.SetAttributes(" & sMetricFileTarget & ") success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.SetAttributes(" & sMetricFileTarget & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          End If
        End If


        If File.Exists(sFontFileTarget) Then
          If (File.GetAttributes(sFontFileTarget) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Try
              File.SetAttributes(sFontFileTarget, FileAttributes.Normal)
              _Logger.WriteLine("File.SetAttributes(" & sFontFileTarget & ") success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.SetAttributes(" & sFontFileTarget & ") failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          End If
        End If

        ' Unlike the TrueType path, this Select is not guarded by the result code. The file
        ' operation still runs after an attribute failure, and a DeleteError set above stays
        ' unless an exception here replaces it.
        Select Case _UninstallTargetOption
          Case FontUninstallTargetOption.nDeleteFonts
            Try
              ' The metric file is deleted first. If that delete throws, the PFB is left
              ' untouched.
              File.Delete(_MetricFile)
              File.Delete(_FontFile)
              _Logger.WriteLine("File.Delete() success", False)
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.DeleteError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.Delete() failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          Case FontUninstallTargetOption.nCopyOnly, FontUninstallTargetOption.nCopyFonts
            Try
              ' Only the metric paths are compared to detect identical source and target. Both
              ' files are then copied, overwriting any existing targets.
              If _MetricFile.ToLower <> sMetricFileTarget.ToLower Then
                File.Copy(_MetricFile, sMetricFileTarget, True)
                File.Copy(_FontFile, sFontFileTarget, True)
                _Logger.WriteLine("File.Copy() success", False)
              Else
                _Logger.WriteLine("File.Copy() skipped - source and target are the same", False)
              End If
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.CopyError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.Copy() failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          Case FontUninstallTargetOption.nMoveFonts, FontUninstallTargetOption.nMoveOnly
            Try
              If _MetricFile.ToLower <> sMetricFileTarget.ToLower Then
                ' Copy-then-delete is used instead of File.Move, so existing targets are
                ' overwritten. If a delete throws after both copies, the files exist in both
                ' places and the result is CopyError.
                File.Copy(_MetricFile, sMetricFileTarget, True)
                File.Copy(_FontFile, sFontFileTarget, True)
                File.Delete(_MetricFile)
                File.Delete(_FontFile)
                _Logger.WriteLine("File.Move() success", False)
              Else
                _Logger.WriteLine("File.Move() skipped - source and target are the same", False)
              End If
            Catch ex As Exception
              oReturn.ResultCode = fmResultCode.CopyError
              oReturn.ResultMessage = ex.Message
              _Logger.WriteLine("File.Move() failure", False)
              _Logger.WriteLine(ex.Message, False)
            End Try
          Case FontUninstallTargetOption.nLeaveInPlace
        End Select

      Else
        oReturn.ResultCode = fmResultCode.DeleteError
        _Logger.WriteLine("Source files to uninstall do not exist.", False)
      End If

    End If

    ' Remove registry entry
    If bRemoveFontFromSystem Then
      If oReturn.ResultCode = fmResultCode.Success Then
        ' The lookup uses the PFB file name, which DataNamesFile finds among the comma-joined
        ' multi-string elements.
        bRemoveFontRegistryEntrySuccess = RemoveFontRegistryEntry(Path.GetFileName(_FontFile), _Fonttype)
        If Not bRemoveFontRegistryEntrySuccess Then
          oReturn.ResultCode = fmResultCode.ApiRegistryError
          _Logger.WriteLine("RemoveFontRegistryEntry error", False)
        Else
          oReturn.ResultCode = fmResultCode.Success
          _Logger.WriteLine("RemoveFontRegistryEntry success", False)
        End If
      Else
        ' Reloads the pair removed earlier when a later stage failed. As in the TrueType path, the
        ' return value is ignored.
        sReinstallFile = _MetricFile & "|" & _FontFile
        lAddFontResourceResult = AddFontResource(sReinstallFile)
        _Logger.WriteLine("Reinstalling " & sReinstallFile, False)
      End If
    End If

    ' Broadcast change
    If oReturn.ResultCode = fmResultCode.Success And bBroadcastChanges Then
      BroadcastFontChange()
    End If

    If oReturn.ResultCode = fmResultCode.Success Then
      _Logger.WriteLine("Type 1 font " & sOperationCompletedText & " successfully", False)
    Else
      _Logger.WriteLine("Type 1 font NOT " & sOperationCompletedText, False)
    End If

    Return oReturn

  End Function

  ''' <summary>
  ''' Sends WM_FONTCHANGE to every top-level window, with SMTO_ABORTIFHUNG and a 100 ms timeout per
  ''' window. Neither the return value nor lpdwResults is inspected, so the broadcast never changes
  ''' an install or uninstall result.
  ''' </summary>
  Public Sub BroadcastFontChange()
    Dim lSendMessage As Integer
    Dim lpdwResults As IntPtr
    Dim lHwndBroadcast As New IntPtr(HWND_BROADCAST)
    lSendMessage = SendMessageTimeout(lHwndBroadcast, WM_FONTCHANGE, IntPtr.Zero, IntPtr.Zero, SMTO_ABORTIFHUNG, 100, lpdwResults)

  End Sub

#Region "Properties"
  Property pUninstallFontViaAPI() As Boolean
    Get
      Return _UninstallFontViaAPI
    End Get
    Set(ByVal Value As Boolean)
      _UninstallFontViaAPI = Value
    End Set
  End Property
  ''' <summary>
  ''' Off by default. Install routines read it when they finish; uninstall routines copy it into a
  ''' local at the start.
  ''' </summary>
  Property pBroadcastFontChanges() As Boolean
    Get
      Return _BroadcastChanges
    End Get
    Set(ByVal Value As Boolean)
      _BroadcastChanges = Value
    End Set
  End Property
  ''' <summary>
  ''' Must be set before Install, Uninstall or either public uninstall routine, since they call
  ''' WriteLine without a Nothing check.
  ''' </summary>
  Property pLogger() As cLogger
    Get
      Return _Logger
    End Get
    Set(ByVal Value As cLogger)
      _Logger = Value
    End Set
  End Property
  ''' <summary>
  ''' Assigning a font file resets the metric file, the registry entry name and value, and the font
  ''' type to Unknown. So assign this property first and the other font properties after it.
  ''' </summary>
  Property pFontFile() As String
    Get
      Return _FontFile
    End Get
    Set(ByVal Value As String)
      _FontFile = Value
      _MetricFile = ""
      _IniEntry = ""
      _IniValue = ""
      _Fonttype = eFontType.Unknown
    End Set
  End Property
  ''' <summary>
  ''' For Type 1 this is the PFM path. It is cleared whenever pFontFile is assigned.
  ''' </summary>
  Property pMetricFile() As String
    Get
      Return _MetricFile
    End Get
    Set(ByVal Value As String)
      _MetricFile = Value
    End Set
  End Property
  Property pFontName() As String
    Get
      Return _FontName
    End Get
    Set(ByVal Value As String)
      _FontName = Value
    End Set
  End Property
  Property pTargetOption() As FontInstallTargetOption
    Get
      Return _TargetOption
    End Get
    Set(ByVal Value As FontInstallTargetOption)
      _TargetOption = Value
    End Set
  End Property
  Property pUninstallTargetOption() As FontUninstallTargetOption
    Get
      Return _UninstallTargetOption
    End Get
    Set(ByVal Value As FontUninstallTargetOption)
      _UninstallTargetOption = Value
    End Set
  End Property
  Property pTargetFolder() As String
    Get
      Return _TargetFolder
    End Get
    Set(ByVal Value As String)
      _TargetFolder = Value
    End Set
  End Property
  ''' <summary>
  ''' For Type 1 installs the caller must set this to the registry value name to write. After a
  ''' successful install of either type, it holds the name actually written.
  ''' </summary>
  Property pIniEntry() As String
    Get
      Return _IniEntry
    End Get
    Set(ByVal Value As String)
      _IniEntry = Value
    End Set
  End Property
  ''' <summary>
  ''' Filled only by a successful install: the TrueType registry data, or the Type 1 elements joined
  ''' by vbNullChar.
  ''' </summary>
  ReadOnly Property pIniValue() As String
    Get
      Return _IniValue
    End Get
  End Property
  Property pFontType() As eFontType
    Get
      Return _Fonttype
    End Get
    Set(ByVal Value As eFontType)
      _Fonttype = Value
    End Set
  End Property
  ReadOnly Property pFontsFolder() As String
    Get
      Return _FontsFolder
    End Get
  End Property
  ReadOnly Property pUserFontFolder() As String
    Get
      Return _UserFontFolder
    End Get
  End Property
  ''' <summary>
  ''' Affects only RemoveFontRegistryEntry for TrueType, OpenType and Unknown fonts. A value other
  ''' than CurrentUser or LocalMachine leaves the key unopened, so removal returns False.
  ''' </summary>
  Property pRegistrySection() As eRegistrySection
    Get
      Return _RegistrySection
    End Get
    Set(ByVal Value As eRegistrySection)
      _RegistrySection = Value
    End Set
  End Property
#End Region

#Region "Private Procedures"
  ''' <summary>
  ''' Looks for the font's lowercased file name in the Type 1 key for Type 1 fonts, and in
  ''' HKEY_LOCAL_MACHINE ...\Fonts otherwise. A Nothing or empty path returns False. An exception
  ''' inside the scan is logged and also gives False.
  ''' </summary>
  Private Function IsFontInstalled(ByVal pFontFile As String) As Boolean
    Dim bIsFontInstalled As Boolean = False
    Dim sFontFilename As String = Nothing
    Dim oRegKey As RegistryKey = Nothing
    Dim sKeyValue As String()
    Dim oValues As Array

    If pFontFile Is Nothing Then
      Return False
    ElseIf pFontFile.Length = 0 Then
      Return False
    ElseIf IsNothing(_Fonttype) Then
      Return False
    End If

    ' Only the file name takes part in matching, so an entry naming the same file in any folder
    ' counts as installed.
    sFontFilename = Path.GetFileName(pFontFile).ToLower

    Select Case _Fonttype
      Case eFontType.Type1
        ' Opened read-only. A missing Type 1 key is created, which needs write access to
        ' HKEY_LOCAL_MACHINE. This call sits outside the Try, so a failure here propagates to the
        ' installer.
        oRegKey = Registry.LocalMachine.OpenSubKey(_Type1FontRegKey)
        If oRegKey Is Nothing Then
          oRegKey = Registry.LocalMachine.CreateSubKey(_Type1FontRegKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
        End If
      Case Else
        oRegKey = Registry.LocalMachine.OpenSubKey("software\microsoft\windows nt\currentversion\fonts")
    End Select

    If IsNothing(oRegKey) Then
      Return False
    End If

    oValues = oRegKey.GetValueNames()
    If IsNothing(oValues) Then
      oRegKey.Close()
      Return False
    End If

    Try
      For Each sKey As String In oValues

        Select Case _Fonttype
          Case eFontType.Type1
            ' Each Type 1 value is cast to a string array. A match needs an element equal to the
            ' bare file name, so an entry stored with full paths by an nOtherFolder or
            ' nLeaveInPlace install is not found. A value of another kind makes the cast throw,
            ' which ends the scan with False.
            sKeyValue = CType(oRegKey.GetValue(sKey), String())
            If Not IsNothing(sKeyValue) Then
              If (FindStringInArray(sFontFilename, sKeyValue) > -1) Then
                bIsFontInstalled = True
                Exit For
              End If
            End If
          Case Else
            Dim nIndex As Integer
            ' For TrueType, the file name at the end of the value data must equal the font's file
            ' name, so a full-path entry matches too. Any exception in the loop makes the result False.
            Dim sTemp As String = oRegKey.GetValue(sKey).ToString.ToLower
            nIndex = sTemp.IndexOf(sFontFilename)
            If nIndex > -1 AndAlso Path.GetFileName(sTemp) = sFontFilename Then
              bIsFontInstalled = True
              Exit For
            End If
        End Select

      Next

      If Not IsNothing(oRegKey) Then
        oRegKey.Close()
      End If
    Catch ex As Exception
      bIsFontInstalled = False
      _Logger.WriteLine(ex.Message, False)
      oRegKey.Close()
    End Try

    Return bIsFontInstalled

  End Function
  ''' <summary>
  ''' Linear, case-insensitive search that returns the first matching index, or -1. For an empty
  ''' array UBound is -1, so the loop never runs and -1 is returned.
  ''' </summary>
  Private Function FindStringInArray(ByVal pStringToFind As String, ByVal pArray() As String) As Integer
    Dim lIndex As Integer = -1
    Dim sArrayStr As String = ""
    Dim lLbound As Integer = LBound(pArray)
    Dim lUbound As Integer = UBound(pArray)

    For i As Integer = lLbound To lUbound
      sArrayStr = pArray(i)
      If sArrayStr.ToLower = pStringToFind.ToLower Then
        lIndex = i
        Exit For
      End If
    Next

    Return lIndex
  End Function

  ''' <summary>
  ''' Checks whether the data names pFileName, either as the file part of the whole string or as any
  ''' trimmed comma-separated part. The comparison is case-sensitive, so callers lowercase both
  ''' sides. For example, "t,foo.pfm,foo.pfb" has no path separator, so its file part is the whole
  ''' string and fails, but the split finds "foo.pfb". "c:\fonts\foo.ttf" matches "foo.ttf" on the
  ''' first test.
  ''' </summary>
  Private Function DataNamesFile(ByVal pData As String, ByVal pFileName As String) As Boolean
    If Path.GetFileName(pData) = pFileName Then
      Return True
    End If
    For Each sPart As String In pData.Split(","c)
      If Path.GetFileName(sPart.Trim) = pFileName Then
        Return True
      End If
    Next
    Return False
  End Function

  ''' <summary>
  ''' Writes one value under HKEY_LOCAL_MACHINE: a multi-string in the Type 1 key, created if
  ''' absent, for Type 1 fonts, and otherwise a plain string under ...\Fonts. SetValue replaces any
  ''' existing value with the same name. Any exception, such as missing write access, returns False.
  ''' </summary>
  Private Function AddFontRegistryEntry(ByVal pKeyName As String, ByVal pKeyValue As Object) As Boolean
    'Add font to HKEY_LOCAL_MACHINE Fonts section list.
    Dim bResult As Boolean = False
    Try
      Dim oRegKey As Microsoft.Win32.RegistryKey

      Select Case _Fonttype
        Case eFontType.Type1
          oRegKey = Registry.LocalMachine.OpenSubKey(_Type1FontRegKey, True)
          If oRegKey Is Nothing Then
            oRegKey = Registry.LocalMachine.CreateSubKey(_Type1FontRegKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
          End If
          oRegKey.SetValue(pKeyName, pKeyValue, RegistryValueKind.MultiString)
        Case Else
          oRegKey = Registry.LocalMachine.OpenSubKey("software\microsoft\windows nt\currentversion\fonts", True)
          oRegKey.SetValue(pKeyName, pKeyValue, RegistryValueKind.String)
      End Select

      oRegKey.Close()
      bResult = True
    Catch ex As Exception
      bResult = False
    End Try

    Return bResult
  End Function

  ''' <summary>
  ''' Deletes the first value whose data names the file, with the path dropped and case ignored.
  ''' TrueType, OpenType and Unknown use the Fonts key in the hive chosen by _RegistrySection; Type
  ''' 1 always uses the HKEY_LOCAL_MACHINE Type 1 key. Any other type, an unopened key or no match
  ''' returns False. There is no Try, so a registry exception propagates to the uninstall routine.
  ''' </summary>
  Private Function RemoveFontRegistryEntry(ByVal pFontfile As String, ByVal pFontType As eFontType) As Boolean
    'Return value based on if font removed from registry
    Dim bResult As Boolean = False
    Dim sFontFile As String = Path.GetFileName(pFontfile).ToLower
    Dim oRegKey As RegistryKey = Nothing
    Dim oValues As Array
    Dim sValue As String
    Dim aValue As Array
    Dim sFontEntryName As String = ""

    Select Case pFontType
      Case eFontType.TrueType, eFontType.OpenType, eFontType.Unknown
        ' Open the appropriate registry key
        Select Case _RegistrySection
          Case eRegistrySection.CurrentUser
            oRegKey = Registry.CurrentUser.OpenSubKey("software\microsoft\windows nt\currentversion\fonts", True)
          Case eRegistrySection.LocalMachine
            oRegKey = Registry.LocalMachine.OpenSubKey("software\microsoft\windows nt\currentversion\fonts", True)
        End Select
      Case eFontType.Type1
        oRegKey = Registry.LocalMachine.OpenSubKey(_Type1FontRegKey, True)
    End Select

    If (IsNothing(oRegKey)) Then
      Return False
    End If

    oValues = oRegKey.GetValueNames()


    ' Stops at the first match, so when several values name the same file only one is deleted per
    ' call.
    For Each sValueName As String In oValues
      sValue = ""
      Select Case pFontType
        Case eFontType.TrueType, eFontType.OpenType, eFontType.Unknown
          ' Lowercased so that the case-sensitive DataNamesFile test ignores case.
          sValue = oRegKey.GetValue(sValueName).ToString.ToLower
        Case eFontType.Type1
          aValue = CType(oRegKey.GetValue(sValueName), Array)
          ' The Type 1 multi-string is joined with commas, so each file name in it is checked.
          sValue = StringArrayToString(aValue, ",")
          sValue = sValue.ToLower
      End Select

      If DataNamesFile(sValue, sFontFile.ToLower) Then
        sFontEntryName = sValueName
        Exit For
      End If
    Next


    If sFontEntryName.Length > 0 Then
      oRegKey.DeleteValue(sFontEntryName)
      bResult = True
    End If

    oRegKey.Close()
    Return bResult
  End Function

  ''' <summary>
  ''' Builds the Type 1 multi-string {"T", pfm, pfb}, lowercased. With nSystemFolder only the file
  ''' names are kept, e.g. fonts\Foo.PFM and fonts\Foo.PFB give {"T","foo.pfm","foo.pfb"}; other
  ''' options keep full paths. An empty argument returns a one-element array holding an empty
  ''' string.
  ''' </summary>
  Public Function BuildType1RegistryValue(ByVal pPFM As String, ByVal pPFB As String) As String()
    'Join PFM and PFB for use in Type One registry key value
    Dim sPFM As String = ""
    Dim sPFB As String = ""

    If pPFM.Length = 0 Or pPFB.Length = 0 Then
      Return New String() {""}
    End If

    sPFM = pPFM
    sPFB = pPFB

    If _TargetOption = FontInstallTargetOption.nSystemFolder Then
      sPFM = Path.GetFileName(pPFM)
      sPFB = Path.GetFileName(pPFB)
    End If

    Return New String() {"T", sPFM.ToLower, sPFB.ToLower}
  End Function

  ''' <summary>
  ''' Returns True when any access rule on the file, explicit or inherited, belongs to an account
  ''' whose name contains "trustedinstaller" in any case. It always gives False when IsVistaOrBetter
  ''' is False. Any exception, including a SID that cannot be translated to an account name, stops
  ''' the scan and returns False.
  ''' </summary>
  Private Function IsFontProtected(ByVal pFilename) As Boolean
    Dim oAuthorizationRuleCollection As AuthorizationRuleCollection = Nothing
    Dim oAccessRule As FileSystemAccessRule = Nothing
    Dim oFileInfo As FileInfo = Nothing
    Dim sSiD As String = Nothing
    Dim sAccount As String = Nothing
    Dim bIsProtected As Boolean = False

    If Not IsVistaOrBetter() Then
      Return False
    End If

    Try
      oFileInfo = New FileInfo(pFilename)
      oAuthorizationRuleCollection = oFileInfo.GetAccessControl().GetAccessRules(True, True, GetType(SecurityIdentifier))
      For iIndex As Integer = 0 To oAuthorizationRuleCollection.Count - 1
        oAccessRule = CType(oAuthorizationRuleCollection(iIndex), FileSystemAccessRule)
        sSiD = oAccessRule.IdentityReference.ToString
        sAccount = (New SecurityIdentifier(sSiD)).Translate(GetType(NTAccount)).ToString
        If sAccount.ToLower.IndexOf("trustedinstaller") > -1 Then
          bIsProtected = True
          Exit For
        End If
      Next
    Catch ex As Exception
      bIsProtected = False
    End Try

    oAuthorizationRuleCollection = Nothing
    oAccessRule = Nothing

    Return bIsProtected
  End Function

#End Region

#Region "Protected Procedures"
  ''' <summary>
  ''' Treats the file as locked when it has the Temporary, ReadOnly or System attribute, or when it
  ''' cannot be opened for reading with FileShare.None. Attributes are matched by name in the enum's
  ''' string form, so "ReadOnly, Archive" contains "ReadOnly". Only IOException is caught, so
  ''' exceptions such as UnauthorizedAccessException propagate to the caller.
  ''' </summary>
  Public Function IsFileLocked(ByVal pFile As String) As Boolean
    Dim oFileInfo As New FileInfo(pFile)

    Try
      'Temporary file attribute exists because
      'otherwise a False negative will be returned when used
      'as a lock result.
      If oFileInfo.Attributes.ToString.Contains(FileAttributes.Temporary.ToString) OrElse _
      oFileInfo.Attributes.ToString.Contains(FileAttributes.ReadOnly.ToString) OrElse _
      oFileInfo.Attributes.ToString.Contains(FileAttributes.System.ToString) Then
        'user, developer intervention necessary
        Return True
      End If

      ' FileShare.None fails while any other handle is open, which is how a lock is detected. The
      ' stream is closed at once by Using.
      Using oFileInfo.Open(FileMode.Open, FileAccess.Read, FileShare.None)
        Return False
      End Using
    Catch ex As IOException
      Return True
    End Try
  End Function
#End Region

End Class
End Namespace
