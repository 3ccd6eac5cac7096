Namespace lorsarex
Public Class cTypeOneInfo

    Private _PFMFile As String = ""
    Private _PFBFile As String = ""
    Private _Copyright As String
    Private _Italic As Boolean
    Private _Bold As Boolean
    Private _Weight As Integer
    Private _DeviceName As String
    Private _WindowsName As String
    Private _PostscriptName As String
    Private _ValidFile As Boolean
    Private _MetricFileSizeBytes As Long = 0
    Private _FontFileSizeBytes As Long = 0

    Public ReadOnly Property MetricFileSizeBytes() As Long
        Get
            Return _MetricFileSizeBytes
        End Get
    End Property
    ''' <summary>
    ''' Whole kilobytes, using CInt's round-half-to-even: 1536 bytes gives 1.5, which becomes "2k",
    ''' and 500 bytes gives "0k".
    ''' </summary>
    Public ReadOnly Property MetricFileSizeString() As String
        Get
            Dim fs As String = "0k"
            If _MetricFileSizeBytes > 0 Then
                fs = CInt(_MetricFileSizeBytes / 1024).ToString & "k"
            End If
            Return fs
        End Get
    End Property

    Public ReadOnly Property FontFileSizeBytes() As Long
        Get
            Return _FontFileSizeBytes
        End Get
    End Property
    ''' <summary>
    ''' Same rounding as MetricFileSizeString, applied to the .pfb size, which stays 0 when no .pfb
    ''' was found.
    ''' </summary>
    Public ReadOnly Property FontFileSizeString() As String
        Get
            Dim fs As String = "0k"
            If _FontFileSizeBytes > 0 Then
                fs = CInt(_FontFileSizeBytes / 1024).ToString & "k"
            End If
            Return fs
        End Get
    End Property
    Public ReadOnly Property PFBFile() As String
        Get
            Return _PFBFile
        End Get
    End Property
    Public Property PFMFile() As String
        Get
            Return _PFMFile
        End Get
        Set(ByVal value As String)
            Dim valid As Boolean = True
            _PFMFile = value
            ' These are cleared before any early exit, so a failed load never keeps the sizes or
            ' companion path of a previously loaded file.
            _PFBFile = ""
            _MetricFileSizeBytes = 0
            _FontFileSizeBytes = 0
            If Not System.IO.File.Exists(value) Then
                Reset()
                Exit Property
            End If
            _MetricFileSizeBytes = My.Computer.FileSystem.GetFileInfo(_PFMFile).Length
            If _MetricFileSizeBytes = 0 Then
                Reset()
                Exit Property
            End If
            ' The companion outline file is the same path with a .pfb extension. If it is missing,
            ' PFBFile is empty, but the metrics can still load.
            _PFBFile = System.IO.Path.ChangeExtension(_PFMFile, "pfb")
            If System.IO.File.Exists(_PFBFile) Then
                _FontFileSizeBytes = My.Computer.FileSystem.GetFileInfo(_PFBFile).Length
            Else
                _PFBFile = ""
                _FontFileSizeBytes = 0
            End If
            Dim sTypeOneFile As String = Space(CInt(_MetricFileSizeBytes))
            Dim FileNum As Integer
            FileNum = FreeFile()
            Try
                ' In Binary mode, FileGet fills the structure field by field from the start of the
                ' file. Any exception marks the load invalid, and Finally releases the file number
                ' in every case.
                FileOpen(FileNum, value, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(FileNum, _pfmH)
            Catch ioex As System.Exception
                valid = False
            Finally
                FileClose(FileNum)
            End Try
            If Not valid Then
                Reset()
                Exit Property
            End If
            Dim abFontFile() As Byte = My.Computer.FileSystem.ReadAllBytes(value)
            Dim encFontFile As New System.Text.UnicodeEncoding
            sTypeOneFile = encFontFile.GetString(abFontFile)
            ' CheckFile sets _ValidFile, which is the only place it becomes True.
            If Not CheckFile() Then
                Reset()
                Exit Property
            End If
            ' The header offsets count from the start of the file, so they index the 0-based byte
            ' array directly.
            _DeviceName = ByteArrayToString(abFontFile, _pfmH.dfDevice)
            _WindowsName = ByteArrayToString(abFontFile, _pfmH.dfFace)
            ' The PostScript name follows the face name's terminating null, assuming one character
            ' per byte: a face "Foo" at offset 100 fills 100 to 102, the null is at 103, and the
            ' PostScript name starts at 104.
            Dim iPS As Integer = _pfmH.dfFace + _WindowsName.Length + 1
            _PostscriptName = ByteArrayToString(abFontFile, iPS)
            _Copyright = StripNull(_pfmH.dfCopyright)
            _Italic = (_pfmH.dfItalic = 1)
            _Weight = _pfmH.dfWeight
            ' Weights above 400 count as bold, so 700 is bold and 400 is not.
            _Bold = (_pfmH.dfWeight > 400)
        End Set
    End Property
    Public ReadOnly Property PostScriptName() As String
        Get
            Return _PostscriptName
        End Get
    End Property
    Public ReadOnly Property WindowsName() As String
        Get
            Return _WindowsName
        End Get
    End Property
    Public ReadOnly Property Weight() As Integer
        Get
            Return _Weight
        End Get
    End Property
    Public ReadOnly Property Bold() As Boolean
        Get
            Return _Bold
        End Get
    End Property
    Public ReadOnly Property Italic() As Boolean
        Get
            Return _Italic
        End Get
    End Property
    Public ReadOnly Property Copyright() As String
        Get
            Return _Copyright
        End Get
    End Property
    Public ReadOnly Property ValidFile() As Boolean
        Get
            Return _ValidFile
        End Get
    End Property
    ''' <summary>
    ''' Checks the disk each time it is read, apart from PFBFile, which was fixed when PFMFile was
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property HasPFB() As Boolean
        Get
            If _PFMFile.Length = 0 Then
                Return False
            End If
            Dim sPFB As String = TrimExt(_PFMFile) & ".pfb"
            Return (System.IO.File.Exists(sPFB))
        End Get
    End Property
    Private _pfmH As pfmHeader
    ''' <summary>
    ''' Field order and sizes follow the on-disk header layout that FileGet reads (Short 2 bytes,
    ''' Integer 4, Byte 1, and a 60-character fixed string), so reordering or retyping a field
    ''' shifts every later value.
    ''' </summary>
    Private Structure pfmHeader
        Dim dfVersion As Short
        Dim dfSize As Integer
        <VBFixedString(60)> Dim dfCopyright As String
        Dim dfType As Short
        Dim dfPoint As Short
        Dim dfVertRes As Short
        Dim dfHorizRes As Short
        Dim dfAscent As Short
        Dim dfInternalLeading As Short
        Dim dfExternalLeading As Short
        Dim dfItalic As Byte
        Dim dfUnderline As Byte
        Dim dfStrikeOut As Byte
        Dim dfWeight As Short
        Dim dfCharSet As Byte
        Dim dfPixWidth As Short
        Dim dfPixHeight As Short
        Dim dfPitchAndFamily As Byte
        Dim dfAvgWidth As Short
        Dim dfMaxWidth As Short
        Dim dfFirstChar As Byte
        Dim dfLastChar As Byte
        Dim dfDefaultChar As Byte
        Dim dfBreakChar As Byte
        Dim dfWidthBytes As Short
        Dim dfDevice As Integer
        Dim dfFace As Integer
        Dim dfBitspointer As Integer
        Dim dfBitsOffset As Integer

    End Structure
    ''' <summary>
    ''' Clears only the parsed font details and validity. PFMFile, PFBFile and the byte counts keep
    ''' whatever the setter had set before it failed.
    ''' </summary>
    Private Sub Reset()
        _Copyright = ""
        _Italic = False
        _Bold = False
        _Weight = 0
        _DeviceName = ""
        _WindowsName = ""
        _PostscriptName = ""
        _ValidFile = False
    End Sub
    Private Function CheckFile() As Boolean
        Dim bOK As Boolean = True
        Dim lFileSize As Integer = 0
        Dim lFonHdrSize As Integer = 0
        If _PFMFile.Length = 0 Then
            _ValidFile = False
            Return False
        End If
        lFileSize = CInt(FileLen(_PFMFile))
        lFonHdrSize = _pfmH.dfSize
        ' A difference of up to 10 bytes is accepted: a 1000-byte file with dfSize 1008 passes,
        ' but with dfSize 1020 it fails.
        If lFileSize <> lFonHdrSize Then
            If Math.Abs(lFileSize - lFonHdrSize) > 10 Then
                bOK = False
            End If
        End If
        _ValidFile = bOK
        Return bOK
    End Function
    Private Function StripNull(ByVal pString As String) As String
        If InStr(pString, Chr(0)) > 0 Then
            Return Left(pString, InStr(pString, Chr(0)) - 1)
        End If
        Return pString
    End Function
    ''' <summary>
    ''' Cuts at the last dot, so "C:\fonts\a.pfm" gives "C:\fonts\a". With no dot, the name comes
    ''' back unchanged.
    ''' </summary>
    Private Function TrimExt(ByVal pFileName As String) As String
        Dim iDotPos As Integer = InStrRev(pFileName, ".")
        If iDotPos > 0 Then
            Return Left(pFileName, iDotPos - 1)
        End If
        Return pFileName
    End Function
    ''' <summary>
    ''' Decodes each non-zero byte of the whole array on its own with the system default code page,
    ''' skipping zeros rather than stopping at them.
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray As System.Array) As String
        Dim sString As String = ""
        ' For each byte in the array, starting with the first (0)
        For i As Integer = 0 To ByteArray.Length - 1
            ' Convert the ByteArray to a byte and check for a zero
            If CByte(ByteArray(i)).ToString <> 0 Then
                ' Concatinate all bytes that are non-zero into a string
                sString &= System.Text.Encoding.Default.GetString(CType(ByteArray, Byte()), i, 1)
            End If
        Next i
        Return sString
    End Function

    ''' <summary>
    ''' Reads one null-terminated string starting at pStart and stops at the first zero byte. If no
    ''' zero follows, it runs to the end of the array.
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray As System.Array, ByVal pStart As Integer) As String
        Dim sString As String = ""
        ' For each byte in the array, starting with the first (0)
        For i As Integer = pStart To ByteArray.Length - 1
            ' Convert the ByteArray to a byte and check for a zero
            If CByte(ByteArray(i)).ToString <> 0 Then
                ' Concatinate all bytes that are non-zero into a string
                sString &= System.Text.Encoding.Default.GetString(CType(ByteArray, Byte()), i, 1)
            Else
                Exit For
            End If
        Next i
        Return sString
    End Function
    Const DEVICE_POINTER As Integer = 199
    Const FACE_POINTER As Integer = 210
End Class
End Namespace
