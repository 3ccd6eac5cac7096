' Writes a plain-text log into a log subfolder of the roaming application-data folder named after
' the product name. The constructor creates the folder and file only when enabled, then writes a
' header. WriteLine appends lines, optionally with timing metrics, and CloseLog writes a closing
' line and closes the writer. Every write checks both the enabled flag and the writer, so a logger
' built disabled stays silent even if Enabled is later set.
Imports System.IO
Imports System.Windows.Forms

Public Class cLogger
    Private _sw As StreamWriter
    Private _AmNew As Boolean
    Private _FileName As String = ""
    Private _FullFileName As String = ""
    Private _Enabled As Boolean = False
    Private _IncludeMetrics As Boolean = False
    Private _StartTicks As Long = 0
    Private _LastInterTicks As Long = 0
    Private _Interticks As Long = 0
    Private _appLogFolder As String = ""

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


    Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            _Enabled = value
        End Set
    End Property

    Sub New(pFilename As String, pEnabled As Boolean, pIncludeMetrics As Boolean, pTitle As String)
        Dim lline As String = ""
        Dim lLineshort As String = ""
        Dim lDivider As String = ""

        _Enabled = pEnabled

        _appLogFolder = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName) 'this returns "...\AppData\Roaming\Printers Apprentice"
        _appLogFolder = System.IO.Path.Combine(_appLogFolder, "log") '...\AppData\Roaming\Printers Apprentice\log"

        If _Enabled Then
            Try
                'check if folder exists - if not then create it
                If Not Directory.Exists(_appLogFolder) Then
                    Directory.CreateDirectory(_appLogFolder)
                End If
                _FileName = pFilename
                _FullFileName = Path.Combine(_appLogFolder, _FileName)


                ' File.CreateText overwrites an existing log of the same name. AutoFlush and the
                ' Flush in WriteLine push each line to disk at once.
                _sw = File.CreateText(_FullFileName)
                _sw.AutoFlush = True

                _IncludeMetrics = pIncludeMetrics
            Catch ex As Exception
                ' A failure creating the folder or file switches logging off instead of raising
                ' the exception.
                _Enabled = False
            End Try

            _StartTicks = Now.Ticks
            If _Enabled Then
                WriteLine("Printer's Apprentice " & Application.ProductVersion, False)
                WriteLine(pTitle, False)
                WriteLine("--------------", False)
                WriteLine(My.Computer.Info.OSFullName & " " & Environment.OSVersion.ServicePack & vbCrLf, True)
                WriteLine("--------------", False)
            End If

        End If
    End Sub

    Sub WriteLine(ByVal pLine As String, Optional pNoisy As Boolean = False)
        If Not _Enabled Or IsNothing(_sw) Then Exit Sub

        Dim lformat = "{0}|{1}|{2}|{3}"
        Dim lTimeStr = Now.ToString("hh:mm:ss")
        Dim lTime As Long = 0
        Dim lInterTime As Long = 0
        Dim lSinceInter As String = ""
        Dim lSinceStart As String = ""

        ' On the first call _Interticks is still 0, so the interval runs from construction.
        If Not _Interticks = 0 Then
            _LastInterTicks = _Interticks
        Else
            _LastInterTicks = _StartTicks
        End If

        _Interticks = Now.Ticks
        ' Ticks are 100-nanosecond units, so dividing by 10,000,000 gives seconds; 2.5 seconds
        ' formats as 002.50000000.
        lSinceInter = ((_Interticks - _LastInterTicks) / 10000000).ToString("000.00000000")
        lSinceStart = ((_Interticks - _StartTicks) / 10000000).ToString("000.00000000")
        Dim lline As String

        If _IncludeMetrics Then
            lline = String.Format(lformat, lTimeStr, lSinceInter, lSinceStart, pLine)
        Else
            lline = pLine
        End If

        _sw.WriteLine(lline)
        _sw.Flush()
    End Sub

    Public Sub CloseLog()
        If _Enabled And Not IsNothing(_sw) Then
            WriteLine("End of log")
            _sw.Close()
        End If
    End Sub
End Class
