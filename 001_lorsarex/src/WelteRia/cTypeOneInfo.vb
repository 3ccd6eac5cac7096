Namespace WelteRia
Public Class cTypeOneInfo
#Region "Declarations"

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

    ''' <summary>
    ''' Filled straight from the start of the metric file by FileGet, which reads the fields in
    ''' declaration order using VB binary layout, so reordering a field or changing its type shifts
    ''' every later value.
    ''' </summary>
    Private _pfmH As pfmHeader

    Private Structure pfmHeader
        Public dfVersion As Short
        Public dfSize As Integer
        <VBFixedString(60)> Public dfCopyright As String
        Public dfType As Short
        Public dfPoint As Short
        Public dfVertRes As Short
        Public dfHorizRes As Short
        Public dfAscent As Short
        Public dfInternalLeading As Short
        Public dfExternalLeading As Short
        Public dfItalic As Byte
        Public dfUnderline As Byte
        Public dfStrikeOut As Byte
        Public dfWeight As Short
        Public dfCharSet As Byte
        Public dfPixWidth As Short
        Public dfPixHeight As Short
        Public dfPitchAndFamily As Byte
        Public dfAvgWidth As Short
        Public dfMaxWidth As Short
        Public dfFirstChar As Byte
        Public dfLastChar As Byte
        Public dfDefaultChar As Byte
        Public dfBreakChar As Byte
        Public dfWidthBytes As Short
        ''' <summary>
        ''' dfDevice and dfFace are byte offsets into the whole file where the device name and the
        ''' face name start, each ending at a zero byte.
        ''' </summary>
        Public dfDevice As Integer
        Public dfFace As Integer
        Public dfBitspointer As Integer
        Public dfBitsOffset As Integer
    End Structure

    Private Const DEVICE_POINTER As Integer = 199

    Private Const FACE_POINTER As Integer = 210

#End Region

#Region "Standard Methods"

    Public ReadOnly Property MetricFileSizeBytes() As Long
        Get
            Return Me._MetricFileSizeBytes
        End Get
    End Property

    ''' <summary>
    ''' Whole kilobytes rounded by CInt: 1536 bytes is 1.5 and shows 2k, 2560 bytes is 2.5 and also
    ''' shows 2k because CInt rounds halves to even, and 300 bytes shows 0k.
    ''' </summary>
    Public ReadOnly Property MetricFileSizeString() As String
        Get
            Dim R As String = "0k"
            If Me._MetricFileSizeBytes > 0 Then
                R = (CInt(Me._MetricFileSizeBytes / 1024)).ToString & "k"
            End If
            Return R
        End Get
    End Property

    Public ReadOnly Property FontFileSizeBytes() As Long
        Get
            Return Me._FontFileSizeBytes
        End Get
    End Property

    Public ReadOnly Property FontFileSizeString() As String
        Get
            Dim R As String = "0k"
            If Me._FontFileSizeBytes > 0 Then
                R = (CInt(Me._FontFileSizeBytes / 1024)).ToString & "k"
            End If
            Return R
        End Get
    End Property

    Public ReadOnly Property PFBFile() As String
        Get
            Return Me._PFBFile
        End Get
    End Property
    Public Property PFMFile() As String
        Get
            Return Me._PFMFile
        End Get
        Set(ByVal Value As String)
            Dim ReturnVal As Boolean = True
            ' The path is kept even when the file turns out to be missing or invalid; only the
            ' parsed fields are cleared.
            Me._PFMFile = Value
            Me._PFBFile = ""
            Me._MetricFileSizeBytes = 0
            Me._FontFileSizeBytes = 0
            ' Reset blanks the parsed fields and sets ValidFile to False, while the PFB path and
            ' sizes were already cleared just above.
            If Not System.IO.File.Exists(Value) Then
                Me.Reset()
            Else
                Me._MetricFileSizeBytes = My.Computer.FileSystem.GetFileInfo(Me._PFMFile).Length
                If Me._MetricFileSizeBytes = 0 Then
                    Me.Reset()
                Else

                    ' Get the PFB file details
                    Me._PFBFile = System.IO.Path.ChangeExtension(Me._PFMFile, "pfb")
                    If System.IO.File.Exists(Me._PFBFile) Then
                        Me._FontFileSizeBytes = My.Computer.FileSystem.GetFileInfo(Me._PFBFile).Length
                    Else
                        Me._PFBFile = ""
                        Me._FontFileSizeBytes = 0
                    End If

                    Dim b() As Byte
                    Dim pos As Integer
                    Dim ss As String = Space(CInt(Me._MetricFileSizeBytes))
                    Dim fp As Long = FreeFile()
                    FileOpen(CInt(fp), Value, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

                    ' A read failure is only flagged here so that the handle is still closed in
                    ' Finally; the flag then routes to Reset below.
                    Try
                        FileGet(CInt(fp), Me._pfmH)
                    Catch ex As Exception
                        ReturnVal = False
                    Finally
                        FileClose(CInt(fp))
                    End Try

                    b = My.Computer.FileSystem.ReadAllBytes(Value)
                    ss = ByteArrayToString(b)
                    ' Because of OrElse, CheckFile runs only when the header was read, and it
                    ' compares the header's dfSize with the length on disk.
                    If ReturnVal = False OrElse Me.CheckFile() = False Then
                        Me.Reset()
                    Else
                        Me._DeviceName = ByteArrayToString(b, Me._pfmH.dfDevice)
                        Me._WindowsName = ByteArrayToString(b, Me._pfmH.dfFace)
                        ' The PostScript name follows the face name's terminating null, so with
                        ' dfFace at 210 and a 5-character face name it is read from offset 216.
                        pos = Me._pfmH.dfFace + Me._WindowsName.Length + 1
                        Me._PostscriptName = ByteArrayToString(b, pos)
                        Me._Copyright = Me.StripNull(Me._pfmH.dfCopyright)
                        Me._Italic = (Me._pfmH.dfItalic = 1)
                        Me._Weight = Me._pfmH.dfWeight
                        ' Weights above 400 count as bold, so 700 is bold and 400 is not.
                        Me._Bold = Me._pfmH.dfWeight > 400
                    End If

                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PostScriptName() As String
        Get
            Return Me._PostscriptName
        End Get
    End Property
    Public ReadOnly Property WindowsName() As String
        Get
            Return Me._WindowsName
        End Get
    End Property
    Public ReadOnly Property Weight() As Integer
        Get
            Return Me._Weight
        End Get
    End Property
    Public ReadOnly Property Bold() As Boolean
        Get
            Return Me._Bold
        End Get
    End Property

    Public ReadOnly Property Italic() As Boolean
        Get
            Return Me._Italic
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Return Me._Copyright
        End Get
    End Property
    Public ReadOnly Property ValidFile() As Boolean
        Get
            Return Me._ValidFile
        End Get
    End Property

    ''' <summary>
    ''' Checks the disk on every call instead of using the stored PFB path, so it reflects files
    ''' added or removed after PFMFile was set.
    ''' </summary>
    Public ReadOnly Property HasPFB() As Boolean
        Get
            If Me._PFMFile.Length = 0 Then
                Return False
            Else
                Dim S As String = TrimExt(Me._PFMFile) & ".pfb"
                Dim B As Boolean = System.IO.File.Exists(S)
                Return B
            End If

        End Get
    End Property

#End Region

    ''' <summary>
    ''' Clears only parsed values; paths and sizes are handled by the PFMFile setter.
    ''' </summary>
    Private Sub Reset()
        Me._Copyright = ""
        Me._Italic = False
        Me._Bold = False
        Me._Weight = 0
        Me._DeviceName = ""
        Me._WindowsName = ""
        Me._PostscriptName = ""
        Me._ValidFile = False
    End Sub

    Private Function CheckFile() As Boolean
        Dim ReturnVal As Boolean = True
        If Me._PFMFile.Length = 0 Then
            Me._ValidFile = False
            Return False
        End If
        ' A metric file is treated as valid only when its length on disk equals the size recorded
        ' in its own header.
        If Not (FileLen(Me._PFMFile) = Me._pfmH.dfSize) Then ReturnVal = False
        Me._ValidFile = ReturnVal
        Return ReturnVal
    End Function

    ''' <summary>
    ''' Returns the text before the first null character, or the whole string when there is none.
    ''' </summary>
    Private Function StripNull(ByVal pString As String) As String
        If InStr(pString, Chr(0)) > 0 Then
            Return Left(pString, InStr(pString, Chr(0)) - 1)
        Else
            Return pString
        End If
    End Function

    ''' <summary>
    ''' Drops everything from the last dot on, so fonts\a.pfm gives fonts\a; a name without a dot is
    ''' returned unchanged.
    ''' </summary>
    Private Function TrimExt(ByVal pFileName As String) As String
        Dim P As Integer = InStrRev(pFileName, ".")
        If P > 0 Then
            Return Left(pFileName, P - 1)
        Else
            Return pFileName
        End If
    End Function

    ''' <summary>
    ''' Joins every non-zero byte in the array, decoding each one separately with the system default
    ''' encoding; zero bytes are skipped rather than ending the string.
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray As System.Array) As String
        Dim S As String = ""
        Dim I As Integer
        For I = 0 To ByteArray.Length - 1
            If CDbl(CByte(ByteArray(I)).ToString) <> 0 Then
                S = S & System.Text.Encoding.Default.GetString(CType(ByteArray, Byte()), I, 1)
            End If
        Next I
        Return S
    End Function

    ''' <summary>
    ''' Reads from pStart up to the first zero byte or the end of the array, decoding one byte at a
    ''' time with the system default encoding, which yields a null-terminated name stored at a file
    ''' offset.
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray As System.Array, ByVal pStart As Integer) As String
        Dim S As String = ""
        Dim I As Integer
        For I = pStart To ByteArray.Length - 1
            If CDbl(CByte(ByteArray(I)).ToString) <> 0 Then
                S = S & System.Text.Encoding.Default.GetString(CType(ByteArray, Byte()), I, 1)
            Else
                Exit For
            End If
        Next I
        Return S
    End Function
End Class
End Namespace
