' Writes a plain-text log file under oGlobal.appLogFolder, one line per WriteLine call, optionally
' prefixed with clock time and elapsed seconds. The constructor creates the folder and file and
' writes a header, and it turns logging off if anything fails. While logging is off, WriteLine and
' CloseLog do nothing. CloseLog writes a final line and closes the file.
Imports System.IO

Namespace WelteRia
Public Class cLogger
    Dim _sw As StreamWriter = Nothing
    Dim _AmNew As Boolean = True
    Dim _FileName As String = ""
    Dim _FullFileName As String = ""
    Dim _Enabled As Boolean = False
    Dim _IncludeMetrics As Boolean = False
    ''' <summary>
    ''' Ticks are 100-nanosecond units, so 10,000,000 make one second. _StartTicks marks creation,
    ''' and _Interticks holds the time of the latest write; its starting 0 means no write has
    ''' happened yet.
    ''' </summary>
    Private _StartTicks As Long = 0
    Private _LastInterTicks As Long = 0
    Private _Interticks As Long = 0

    ReadOnly Property FileName()
        Get
            Return _FileName
        End Get
    End Property
    ReadOnly Property FullFileName() As String
        Get
            Return _FullFileName
        End Get
    End Property
    ReadOnly Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
    End Property

    Sub New(ByVal pFilename As String, _
            ByVal pEnabled As Boolean, _
            ByVal pIncludeMetrics As Boolean, _
            ByVal pTitle As String)
        Dim sOldFolder As String = ""
        Dim sTitle As String = ""
        Dim sError As String = ""
        Dim fForm As frmException = Nothing

        ' A disabled logger opens no file and writes nothing. File.CreateText overwrites any
        ' existing file with the same name. If creation fails, an exception form is shown modally
        ' and logging is switched off; _FullFileName may still be empty if the folder could not be
        ' created.
        _Enabled = pEnabled
        If _Enabled Then
            Try
                'create log directory if it is not there
                If System.IO.Directory.Exists(oGlobal.appLogFolder) = False Then
                    System.IO.Directory.CreateDirectory(oGlobal.appLogFolder)
                End If
                _FileName = pFilename
                _FullFileName = Path.Combine(oGlobal.appLogFolder, _FileName)
                _sw = File.CreateText(_FullFileName)
                _sw.AutoFlush = True

                _IncludeMetrics = pIncludeMetrics

            Catch ex As Exception
                sTitle = "Could not create startup log file."
                sError = "The log file listed below could not be created." & vbCrLf & vbCrLf
                sError = sError & _FullFileName & vbCrLf & vbCrLf
                sError = sError & oGlobal.appName & " will continue running."
                fForm = New frmException(sTitle, sError, "cLogger.New()", ex.Message, ex.StackTrace)
                fForm.ShowDialog()
                fForm = Nothing

                _Enabled = False
            End Try
            _StartTicks = System.DateTime.Now.Ticks
            If _Enabled Then
                WriteLine("Printer's Apprentice " & oGlobal.appVersion & " - " & oGlobal.appBuild)
                WriteLine(pTitle)
            End If
        End If
    End Sub

    Public Sub WriteLine(ByVal pLine As String, Optional ByVal pNoisy As Boolean = False)
        Dim sEntry As String
        Dim sTemplate As String
        If _Enabled = False Or IsNothing(_sw) Then Exit Sub
        sTemplate = "{0}|{1}|{2}|{3}"
        ' "HH" is a 24-hour clock, so morning and afternoon entries show different times.
        Dim sDate As String = Now.ToString("HH:mm:ss")
        Dim nTicks As Long = 0
        Dim nStartTicks As Long = 0
        Dim sTicks As String = ""
        Dim sOverallTicks As String = ""
        ' The first write is measured from _StartTicks and each later one from the previous write.
        ' With metrics on, writes 1.5 s and 12.25 s after creation give
        ' "HH:mm:ss|001.50000000|001.50000000|text" and then
        ' "HH:mm:ss|010.75000000|012.25000000|text".
        If Not (_Interticks = 0) Then
            _LastInterTicks = _Interticks
        Else
            _LastInterTicks = _StartTicks
        End If
        _Interticks = Now.Ticks

        Dim nSeconds As Double = (_Interticks - _LastInterTicks) / 10000000
        sTicks = nSeconds.ToString("000.00000000")
        nSeconds = (_Interticks - _StartTicks) / 10000000
        sOverallTicks = nSeconds.ToString("000.00000000")

        If _IncludeMetrics Then
            sEntry = String.Format(sTemplate, sDate, sTicks, sOverallTicks, pLine)
        Else
            sEntry = pLine
        End If
        _sw.WriteLine(sEntry)
        _sw.Flush()
        ' A noisy line gets a message box only when NoisyMessages is also on.
        If pNoisy And oGlobal.NoisyMessages Then
            MsgBox(pLine, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, oGlobal.appName & " - Debug")
        End If
    End Sub

    Public Sub CloseLog()
        ' No WriteLine may follow this call, because the writer gets closed while _sw and _Enabled
        ' keep their values.
        If _Enabled And Not IsNothing(_sw) Then
            WriteLine("End of log")
            _sw.Close()
        End If
    End Sub

End Class
End Namespace
