Option Strict Off
Option Explicit On

Public Class cTypeOneInfo

    Private _PFMFile As String = ""
    Private _PFBFile As String = ""
    Private _Copyright As String = ""
    Private _Italic As Boolean = False
    Private _Bold As Boolean = False
    Private _Regular As Boolean = False
    Private _Weight As Integer = 0
    Private _Underline As Boolean = False
    Private _Strikeout As Boolean = False

    'attributes in PFM for true types
    Private _DeviceName As String = ""
    Private _WindowsName As String = ""
    Private _PostscriptName As String = ""
    Private _ValidFile As eFontValid = eFontValid.IsValid

    'size of files
    Private _MetricFileSizeBytes As Long = 0
    Private _FontFileSizeBytes As Long = 0

    Private _pfmH As pfmHeader

    Private Const DEVICE_POINTER As Integer = 199
    Private Const FACE_POINTER As Integer = 210

    Private Structure pfmHeader
        Dim dfVersion As Short
        Dim dfSize As Integer
        <VBFixedString(60)> Public dfCopyright As String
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
    ''' pfm file size in bytes
    ''' </summary>
    Public ReadOnly Property MetricFileSizeBytes As Long
        Get
            Return _MetricFileSizeBytes
        End Get
    End Property

    ''' <summary>
    ''' pfm file size in string format
    ''' </summary>
    Public ReadOnly Property MetricFileSizeString As String
        Get
            Dim sTemp As String = "0k"

            If _MetricFileSizeBytes > 0 Then
                ' CInt rounds half to even, so 1 to 512 bytes shows "0k", 1536 bytes shows "2k",
                ' and 2560 bytes also shows "2k".
                sTemp = CInt(_MetricFileSizeBytes / 1024).ToString() & "k"
            End If

            Return sTemp
        End Get
    End Property


    ''' <summary>
    ''' pfb file size in bytes
    ''' </summary>
    Public ReadOnly Property FontFileSizeBytes As Long
        Get

            Return _FontFileSizeBytes
        End Get
    End Property

    ''' <summary>
    ''' pfb file size in string format
    ''' </summary>
    Public ReadOnly Property FontFileSizeString As String
        Get
            Dim sTemp As String = "0k"

            If _FontFileSizeBytes > 0 Then
                sTemp = CInt(_FontFileSizeBytes / 1024).ToString() & "k"
            End If

            Return sTemp
        End Get
    End Property


    ''' <summary>
    ''' path to the pfb file associated with a pfm file
    ''' </summary>
    Public ReadOnly Property PFBFile As String
        Get
            Return _PFBFile
        End Get
    End Property

    ''' <summary>
    ''' path to pfm file we are dealing with
    ''' </summary>
    ''' <remarks>also populates the remaining properties in this class</remarks>
    Public Property PFMFile As String
        Get
            Return _PFMFile
        End Get
        Set(ByVal value As String)
            Dim sBuff As String
            Dim sh As Long
            Dim fSucceeded As Boolean = True
            Dim e As Exception
            Dim binFontFile() As Byte
            Dim ue As Text.UnicodeEncoding
            Dim iTemp As Integer

            _PFMFile = value
            ' Reset clears only the name and style fields. _ValidFile, _PFBFile and the two sizes
            ' are left as they are.
            Reset()
            _PFBFile = ""
            _MetricFileSizeBytes = 0
            _FontFileSizeBytes = 0

            If Not IO.File.Exists(value) Then
                _ValidFile = eFontValid.FileSizeIsZero
                Reset()
                Exit Property
            End If

            'if the file is zero then we have a problem
            _MetricFileSizeBytes = My.Computer.FileSystem.GetFileInfo(_PFMFile).Length
            If _MetricFileSizeBytes = 0 Then
                _ValidFile = eFontValid.FileSizeIsZero
                Reset()
                Exit Property
            End If

            _PFBFile = IO.Path.ChangeExtension(_PFMFile, "pfb")

            'if the pfb file doesn't exist then we have problems
            If IO.File.Exists(_PFBFile) Then
                _FontFileSizeBytes = My.Computer.FileSystem.GetFileInfo(_PFBFile).Length
            Else
                _PFBFile = ""
                _FontFileSizeBytes = 0
                _ValidFile = eFontValid.MissingPFB
                ' Leaving here skips reading the header, so every name and style field stays
                ' empty.
                Exit Property
            End If

            sBuff = Space(_MetricFileSizeBytes)

            'lets read in the PFM file...we fill our pfm header with the information
            'we need to get out of it
            sh = FreeFile()

            Try
                FileOpen(CInt(sh), value, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(CInt(sh), _pfmH)
            Catch e
                fSucceeded = False
            Finally
                FileClose(CInt(sh))
            End Try

            If Not fSucceeded Then
                _ValidFile = eFontValid.BadFontData
                Reset()
                Exit Property
            End If

            'read in all the bits of the PFM file so we can search for text that might represent 
            'fonts we care about
            binFontFile = My.Computer.FileSystem.ReadAllBytes(value)

            'convert these bytes into string for processing
            ue = New Text.UnicodeEncoding
            sBuff = ue.GetString(binFontFile)

            'run our pfm header object and check to see if pfm file size matches what is in the
            'pfm header. If they don't then the data is expected to be corrupt in some way
            If Not CheckFile() Then
                Reset()
                Exit Property
            End If

            _ValidFile = eFontValid.IsValid
            ' dfDevice and dfFace are byte offsets from the start of the file, which match indexes
            ' into the zero-based array. Each name stops at its first zero byte.
            _DeviceName = ByteArrayToString(binFontFile, _pfmH.dfDevice)
            _WindowsName = ByteArrayToString(binFontFile, _pfmH.dfFace)
            ' The PostScript name starts right after the face name's terminating zero byte. For
            ' example, with dfFace = 300 and a face name of 8 characters, reading resumes at
            ' offset 309.
            iTemp = _pfmH.dfFace + _WindowsName.Length + 1
            _PostscriptName = ByteArrayToString(binFontFile, iTemp)
            _Copyright = StripNull(_pfmH.dfCopyright)
            ' Only the exact value 1 counts as set. Any other nonzero byte reads as False.
            _Italic = ((_pfmH.dfItalic = 1))
            _Weight = _pfmH.dfWeight
            ' Weight 400 is regular and anything above it is bold. Below 400, for example 300,
            ' both flags stay False.
            _Bold = (_pfmH.dfWeight > eFontWeight.Regular)
            _Regular = (_pfmH.dfWeight = eFontWeight.Regular)
            _Underline = (_pfmH.dfUnderline = 1)
            _Strikeout = (_pfmH.dfStrikeOut = 1)

        End Set
    End Property

    ''' <summary>
    ''' postscript name of the font
    ''' </summary>
    ''' <remarks>available only on pfm files where the font is a PFB_Type1</remarks>
    Public ReadOnly Property PostScriptName As String
        Get
            Return _PostscriptName
        End Get
    End Property

    ''' <summary>
    ''' windows name of the font
    ''' </summary>
    ''' <remarks>available only on pfm files where the font is a PFB_Type1</remarks>
    Public ReadOnly Property WindowsName As String
        Get
            Return _WindowsName
        End Get
    End Property

    Public ReadOnly Property Weight() As Integer
        Get
            Return _Weight
        End Get
    End Property

    Public ReadOnly Property IsRegular() As Boolean
        Get
            Return _Regular
        End Get
    End Property

    Public ReadOnly Property IsBold() As Boolean
        Get
            Return _Bold
        End Get
    End Property

    Public ReadOnly Property IsItalic() As Boolean
        Get
            Return _Italic
        End Get
    End Property

    Public ReadOnly Property IsStrikeout() As Boolean
        Get
            Return _Strikeout
        End Get
    End Property

    Public ReadOnly Property IsUnderline() As Boolean
        Get
            Return _Underline
        End Get
    End Property

    ''' <summary>
    ''' copyright info from pfm file
    ''' </summary>
    ''' <remarks>available only on pfm files where the font is a PFB_Type1</remarks>
    Public ReadOnly Property Copyright As String
        Get
            Return _Copyright
        End Get
    End Property

    Public ReadOnly Property ValidFile As eFontValid
        Get
            Return _ValidFile
        End Get
    End Property

    ''' <summary>
    ''' true if the pfm has an associated pfb file
    ''' </summary>
    Public ReadOnly Property HasPFB As Boolean
        Get
            Dim sTemp As String

            If _PFMFile.Length = 0 Then Return False

            ' This checks the disk on each call and does not use _PFBFile. TrimExt cuts at the
            ' last dot anywhere in the path.
            sTemp = TrimExt(_PFMFile) & ".pfb"

            Return IO.File.Exists(sTemp)
        End Get
    End Property

    ''' <summary>
    ''' reset variables in the class
    ''' </summary>
    Private Sub Reset()
        _Copyright = ""
        _Italic = False
        _Regular = False
        _Underline = False
        _Strikeout = False
        _Bold = False
        _Weight = 0
        _DeviceName = ""
        _WindowsName = ""
        _PostscriptName = ""
    End Sub

    ''' <summary>
    ''' makes sure the file isn't too big or too small
    ''' also checks for oddities in font data
    ''' </summary>
    Private Function CheckFile() As Boolean
        Dim vReturn As Boolean = True
        Dim iSize As Integer = 0
        Dim iExpected As Integer = 0

        If (_PFMFile.Length = 0) Then
            _ValidFile = eFontValid.FileSizeIsZero
            Return False
        End If

        _PFBFile = IO.Path.ChangeExtension(_PFMFile, "pfb")

        If Not IO.File.Exists(_PFBFile) Then
            _ValidFile = eFontValid.MissingPFB
            Return False
        End If

        iSize = FileLen(_PFMFile)
        iExpected = _pfmH.dfSize

        'size from pfm header info does not match the file size.
        'this sometimes happens when a traditional font is converted to postscript
        'the drivers bind the font id (get converted to pfb_type 1 fonts) but
        'these are not necessary for postscript printing
        If iSize <> iExpected Then
            ' A header size within 10 bytes of the real size is accepted. For example, a header of
            ' 1000 passes for a file of 1008 bytes, but a file of 1011 bytes gives BadFontData.
            If (Math.Abs(iSize - iExpected) > 10) Then
                _ValidFile = eFontValid.BadFontData
                vReturn = False
            End If
        End If

        Return vReturn
    End Function

    Private Function StripNull(ByVal pString As String) As String

        If InStr(pString, vbNullChar) > 0 Then
            Return Left(pString, InStr(pString, vbNullChar) - 1)
        End If

        Return pString

    End Function

    ''' <summary>
    ''' strip file extension from file path
    ''' </summary>
    Private Function TrimExt(ByVal pFileName As String) As String
        Dim s As Integer = InStrRev(pFileName, ".")
        Dim sTemp As String

        If s > 0 Then
            sTemp = Left(pFileName, s - 1)
        Else
            sTemp = pFileName
        End If

        Return sTemp
    End Function

    ''' <summary>
    ''' returns string from within byte array
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray As System.Array) As String
        Dim Result As String = ""
        For index As Integer = 0 To ByteArray.Length - 1
            ' With Option Strict Off, the string is compared to 0 as a number. This overload skips
            ' zero bytes and keeps joining the bytes after them.
            If CByte(ByteArray(index)).ToString() = 0 Then
            Else
                ' Each byte is decoded alone with the system default code page, so one byte always
                ' gives one character.
                Result += System.Text.Encoding.Default.GetString(ByteArray, index, 1)
            End If
        Next
        Return Result
    End Function

    Private Function ByteArrayToString(ByVal ByteArray As System.Array, ByVal pStart As Integer) As String
        Dim Result As String = ""
        For index As Integer = pStart To ByteArray.Length - 1
            ' This overload stops at the first zero byte. If there is none, it reads to the end of
            ' the array.
            If CByte(ByteArray(index)).ToString() = 0 Then
                Exit For
            Else
                Result += System.Text.Encoding.Default.GetString(ByteArray, index, 1)
            End If
        Next
        Return Result
    End Function

End Class

''' <summary>
''' Maps an upper-cased foundry code to its foundry name, built from the vendors resource.
''' </summary>
Public Class cVendorList : Inherits Dictionary(Of String, String)

    Public Sub New()
        Dim sVendors As String
        Dim sVendorList() As String
        Dim sAbbrev As String = ""
        Dim sVendor As String = ""
        Dim sTemp As String = ""

        sVendors = My.Resources.vendors

        ' Every line, including the last one, must contain a comma, because IndexOf's result goes
        ' straight into Substring outside the Try.
        sVendorList = Split(sVendors, vbCrLf)

        For Each sLine As String In sVendorList
            sLine = sLine.Replace(vbTab, "")
            ' sTemp holds the comma index as a string and is converted back to a number by
            ' Substring.
            sTemp = sLine.IndexOf(",")
            sAbbrev = sLine.Substring(0, sTemp)
            sAbbrev = RTrim(sAbbrev)
            sAbbrev = LTrim(sAbbrev)
            sAbbrev = sAbbrev.ToUpper
            sVendor = sLine.Substring(sTemp + 1)
            sVendor = RTrim(sVendor)
            sVendor = LTrim(sVendor)

            ' Add throws on a duplicate code, so the first entry for a code wins.
            Try
                Me.Add(sAbbrev, sVendor)
            Catch ex As Exception

            End Try

        Next

    End Sub

    ''' <summary>
    ''' supply a three letter acronym for a vendor code
    ''' return the corresponding vendor string
    ''' </summary>
    Public Function GetVendorString(ByVal pVendorCode As String) As String

        Dim sVendorString As String = ""

        If (pVendorCode Is Nothing) Then Return ""

        If (pVendorCode.Length = 0) Then Return ""

        ' Only trailing spaces are trimmed here, while the stored keys were trimmed on both sides.
        ' An unknown code returns "".
        pVendorCode = pVendorCode.ToUpper
        pVendorCode = RTrim(pVendorCode)

        If Me.ContainsKey(pVendorCode) Then
            sVendorString = Me(pVendorCode)
        End If

        Return sVendorString

    End Function

End Class
