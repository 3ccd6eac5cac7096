' Writes a plain-text log file in oGlobal.appLogFolder. The constructor creates the file and
' writes a header of system details; WriteLine appends lines; CloseLog writes a final line and
' closes the file. If logging is disabled, or the file cannot be created, _Enabled is false and
' WriteLine and CloseLog do nothing. With metrics on, each line is prefixed with the clock time
' and two elapsed-second figures.
Imports System.IO

Namespace lorsarex
Public Class cLogger
    Private _sw As StreamWriter = Nothing
    Private _AmNew As Boolean = True
    Private _FileName As String = ""
    Private _FullFileName As String = ""
    Private _Enabled As Boolean = False
    Private _IncludeMetrics As Boolean = False

    ' Get ticks
    Private _StartTicks As Long = 0
    ''' <summary>
    ''' The tick count of the previous line and of the current one. Their difference gives the
    ''' per-line delta.
    ''' </summary>
    Private _LastInterTicks As Long = 0
    Private _Interticks As Long = 0

    Public ReadOnly Property FileName()
        Get
            Return _FileName
        End Get
    End Property

    Public ReadOnly Property FullFileName() As String
        Get
            Return _FullFileName
        End Get
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get

        Set(ByVal value As Boolean)
            _Enabled = value
        End Set
    End Property

    Public Sub New(ByVal pFilename As String, ByVal pEnabled As Boolean, ByVal pIncludeMetrics As Boolean, ByVal pTitle As String)
        Dim s As String = ""
        Dim f As String = "{0}"
        Dim sTix As String = ""
        Dim msg As String = ""
        Dim fe As frmException = Nothing
        Dim iScreens As Integer = 0
        Dim sVscreen As String = ""

        _Enabled = pEnabled
        ' The screen count and virtual screen size are read even when logging is disabled.
        iScreens = Screen.AllScreens.Length
        sVscreen = SystemInformation.VirtualScreen.ToString

        If _Enabled Then ' Log the errors
            Try
                If Not Directory.Exists(oGlobal.appLogFolder) Then Directory.CreateDirectory(oGlobal.appLogFolder)

                _FileName = pFilename
                _FullFileName = Path.Combine(oGlobal.appLogFolder, _FileName)
                ' CreateText overwrites any existing file with the same name. AutoFlush pushes
                ' each write to disk at once.
                _sw = File.CreateText(_FullFileName)
                _sw.AutoFlush = True
                _IncludeMetrics = pIncludeMetrics
            Catch ex As Exception
                ' A failure to create the folder or the file disables logging, so every later
                ' WriteLine returns at once.
                _Enabled = False
            End Try

            ' Taking the start ticks before the header lines makes their elapsed times count from
            ' here.
            _StartTicks = Now.Ticks  'Start the ticks here

            If _Enabled = True Then
                WriteLine($"Printer's Apprentice {oGlobal.appVersion} - {oGlobal.appBuild}", False)
                WriteLine($"{pTitle}", False)
                WriteLine($"--------------", False)

                ' Lines passed True may also pop up a debug message box when oGlobal.NoisyMessages
                ' is set.
                WriteLine($"{My.Computer.Info.OSFullName} {System.Environment.OSVersion.ServicePack}{vbCrLf}", True)
                If IsWindows10OrBetter() = True Then WriteLine(GetWindows10BuildString, False)
                WriteLine($"GetOSVersion() = {fontindex.modUI.GetOSVersionString()}", True)
                WriteLine($"GetOsMajorMinorVersion()= {GetOsMajorMinorVersion()}", True)
                WriteLine($"Is XP SP3 or better? {IsXpSp3OrBetter()}", True)

                WriteLine($"System folder: {oGlobal.SystemFolder}", True)
                WriteLine($"Windows folder: {oGlobal.WindowsFolder}", True)
                WriteLine($"Fonts folder: {oGlobal.SystemFontFolder}", True)
                WriteLine($"Font groups folder: {oGlobal.FontGroupFolder}", True)

                WriteLine("--------------", False)
                WriteLine($"Number of monitors: {iScreens}", False)
                WriteLine($"Virtual desktop size: {sVscreen}", False)
                WriteLine("--------------", False)
            End If
        End If
    End Sub

    Public Sub WriteLine(ByVal pLine As String, Optional ByVal pNoisy As Boolean = False)
        If _Enabled = False Or IsNothing(_sw) Then Exit Sub

        Dim f As String = "{0}|{1}|{2}|{3}"
        Dim sDattim As String = ""
        Dim nTics As Long = 0
        Dim nDelta As Long = 0
        Dim sDelta As String = ""
        Dim sStartTix As String = ""
        Dim sStr As String = ""


        ' HH is a 24-hour hour, so morning and afternoon lines differ.
        sDattim = Now.ToString("HH:mm:ss")

        ' The first line measures its delta from the start ticks; every later line measures from
        ' the previous line.
        If _Interticks <> 0 Then _LastInterTicks = _Interticks Else _LastInterTicks = _StartTicks

        _Interticks = Now.Ticks  'Record the latest ticks here
        ' Ticks are 100-nanosecond units, so dividing by 10^7 gives seconds. A gap of 15,000,000
        ' ticks shows as "001.50000000".
        sDelta = ((_Interticks - _LastInterTicks) / (10 ^ 7)).ToString("000.00000000") 'The delta of the last two tick events in seconds
        sStartTix = ((_Interticks - _StartTicks) / (10 ^ 7)).ToString("000.00000000") 'The delta from start in seconds

        If _IncludeMetrics Then
            ' With metrics a line reads like "14:03:07|000.00120000|001.50000000|text": time,
            ' seconds since the previous line, seconds since start, then the text.
            sStr = String.Format(f, sDattim, sDelta, sStartTix, pLine)
        Else
            sStr = pLine
        End If

        ' A write error is swallowed, so that line is lost without notice.
        Try
            _sw.WriteLine(sStr)
            _sw.Flush()
        Catch ex As Exception
        End Try

        ' Reached only when logging is enabled, because of the early exit at the top.
        If pNoisy = True And oGlobal.NoisyMessages = True Then MsgBox(pLine, MsgBoxStyle.Information, oGlobal.appName + " - Debug")
    End Sub

    Public Sub CloseLog()
        If _Enabled = True And Not IsNothing(_sw) Then
            ' Written through WriteLine, so it gets the same metrics prefix as any other line
            ' before the writer closes.
            WriteLine("End of log")
            _sw.Close()
        End If
    End Sub

End Class
End Namespace
