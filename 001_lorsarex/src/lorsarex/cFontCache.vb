' Keeps a font cache: one row per font file path, in a DataTable saved as XML under the common
' application data folder, so font details can be looked up without reading each font again. The
' constructor builds the table schema and either loads the saved XML or, on a refresh, deletes it
' and starts empty; the sorted view it then sets up is what makes the cache valid. Callers add
' rows with AddRow, look them up with FindFont (which fills the single shared FontEntry), may push
' an edited vendor back with SaveRowBack, and persist everything with WriteData.
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.IO
Imports microsoft.win32
Imports System.Xml
Imports System.Windows
Imports System.Net.Sockets
Namespace lorsarex
Public Class cFontCache
    Private _ds As DataSet = Nothing
    Private _dt As DataTable = Nothing
    ''' <summary>
    ''' This sorted view is what every lookup goes through, and its being Nothing is what marks the
    ''' cache invalid; FindFont and the argument-list AddRow return early in that state.
    ''' </summary>
    Private _dv As DataView = Nothing
    Private _DataFile As String = ""
    ''' <summary>
    ''' One shared instance that FindFont overwrites on each hit; after a miss it keeps the previous
    ''' hit's values, so callers must check FindFont's result before reading FontEntry.
    ''' </summary>
    Private _FontEntry As New cFontCacheEntry
    ''' <summary>
    ''' Index in _dv of the last FindFont hit, or -1 after a miss; SaveRowBack writes to this index.
    ''' </summary>
    Private _FontEntryRow As Integer = -1

    Public ReadOnly Property FontEntry() As cFontCacheEntry
        Get
            Return _FontEntry
        End Get
    End Property
    Public ReadOnly Property IsValid() As Boolean
        Get
            Return Not IsNothing(_dv)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Dim ret As Integer
            ' ret is set only when the cache is valid, so an invalid cache reports 0.
            If IsValid Then ret = _dt.Rows.Count
            Return ret
        End Get
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Return _DataFile
        End Get
    End Property
    ''' <summary>
    ''' pRefreshFontCache is converted with CBool, so any value that converts to True forces a
    ''' rebuild from an empty table.
    ''' </summary>
    Public Sub New(ByVal pRefreshFontCache As Object)
        Dim tDirectory As String = ""
        Dim tException As Exception
        Dim tAppName As String = Application.ProductName
        _ds = New DataSet
        Try
            ' If building the path or creating the folder throws, _DataFile stays empty,
            ' CreateStructure is never run and the cache stays invalid.
            tDirectory = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), tAppName)
            If Not (Directory.Exists(tDirectory)) Then
                Directory.CreateDirectory(tDirectory)
            End If
            _DataFile = System.IO.Path.Combine(tDirectory, "fontcache.xml")
        Catch tException
            _DataFile = ""
            _dv = Nothing
        End Try
        ' The old file is removed before the table is built, and a refresh does not read it. A
        ' refresh therefore starts from an empty table, which is saved only when WriteData runs.
        If CBool(pRefreshFontCache) Then
            DeleteFontCache()
        End If
        If _DataFile.Length > 0 Then
            CreateStructure()
            ' OrElse skips ReadData on a refresh; since ReadData also succeeds when no file
            ' exists, the cache ends up invalid only when the XML exists but cannot be read.
            If CBool(pRefreshFontCache) OrElse ReadData() Then
                _dv = _dt.DefaultView
                ' Sorting on path is what lets DataView.Find in FindFont search by path.
                _dv.Sort = "path"
            Else
                _dv = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any delete failure is swallowed and the file is left in place.
    ''' </summary>
    Public Sub DeleteFontCache()
        Try
            If System.IO.File.Exists(_DataFile) Then
                File.Delete(_DataFile)
            End If
        Catch tException As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the XML with the whole table; write failures are swallowed, so the caller gets no
    ''' sign that nothing was saved.
    ''' </summary>
    Public Sub WriteData()
        Try
            _ds.Tables("fontcache").WriteXml(_DataFile)
        Catch tException As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns True both when there is no file yet (nothing to load) and when the XML loads into
    ''' the existing fontcache table, and False only when reading throws.
    ''' </summary>
    Public Function ReadData() As Boolean
        Dim ret As Boolean = False
        Dim tException As Exception
        If File.Exists(_DataFile) = False Then
            Return True
        End If
        Try
            If IO.File.Exists(_DataFile) Then
                _ds.Tables("fontcache").ReadXml(_DataFile)
                ret = True
            End If
        Catch tException
            ret = False
        End Try
        Return ret
    End Function
    Public Function FindFont(ByVal pPath As String) As Boolean
        Dim ret As Boolean = False
        Dim tRow As Integer
        If IsNothing(_dv) Then Return False
        ' AddRow stores paths lowercase and the table compares case-insensitively, so a query of
        ' C:\Fonts\Arial.ttf finds the row stored as c:\fonts\arial.ttf.
        tRow = _dv.Find(pPath.ToLower)
        If tRow > -1 Then
            ret = True
            _FontEntry.Path = CStr(_dv.Item(tRow)("path"))
            _FontEntry.Size = CLng(_dv.Item(tRow)("size"))
            _FontEntry.FontFamily = CStr(_dv.Item(tRow)("fontfamily"))
            _FontEntry.FullFamilyName = CStr(_dv.Item(tRow)("fullfamilyname"))
            _FontEntry.FileFormat = CInt(_dv.Item(tRow)("format"))
            _FontEntry.FileOutlineType = CInt(_dv.Item(tRow)("outline"))
            _FontEntry.IsBold = CBool(_dv.Item(tRow)("bold"))
            _FontEntry.IsItalic = CBool(_dv.Item(tRow)("italic"))
            _FontEntry.FontWeight = CInt(_dv.Item(tRow)("weight"))
            ' Only vendor is passed through FieldToString, which turns DBNull into an empty
            ' string; the other columns are converted directly.
            _FontEntry.Vendor = FieldToString(_dv.Item(tRow)("vendor"))
            _FontEntryRow = tRow
        Else
            _FontEntryRow = -1
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Precondition: FindFont must have just returned True, so that _FontEntryRow is a valid view
    ''' index; only the vendor column is written back, and it is persisted only when WriteData runs.
    ''' </summary>
    Public Sub SaveRowBack()
        _dv.Item(_FontEntryRow)("vendor") = _FontEntry.Vendor
    End Sub
    Private Function FieldToString(ByVal pData As Object) As String
        Dim ret As String = ""
        If pData IsNot DBNull.Value Then
            ret = CStr(pData)
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Packs the arguments into a temporary entry and hands it to the other overload; nothing is
    ''' added while the cache is invalid.
    ''' </summary>
    Public Sub AddRow(ByVal pPath As String, ByVal pSize As Long, ByVal pFullFamilyName As String, ByVal pFontFamily As String, ByVal pFileFormat As FontFileFormat, ByVal pOutlineType As fontindex.eFontOutlineType, ByVal pIsBold As Boolean, ByVal pIsItalic As Boolean, ByVal pWeight As Integer, ByVal pVendor As String)
        If IsNothing(_dv) Then
            Exit Sub
        End If
        Dim tEntry As New cFontCacheEntry
        tEntry.Path = pPath
        tEntry.Size = pSize
        tEntry.FullFamilyName = pFullFamilyName
        tEntry.FontFamily = pFontFamily
        tEntry.FileFormat = pFileFormat
        tEntry.FileOutlineType = pOutlineType
        tEntry.IsBold = pIsBold
        tEntry.IsItalic = pIsItalic
        tEntry.FontWeight = pWeight
        tEntry.Vendor = pVendor
        AddRow(tEntry)
        tEntry = Nothing

    End Sub
    ''' <summary>
    ''' Unlike the argument-list overload this does not check IsValid; a row added to _dt shows up
    ''' in the sorted view at once, because the view is the table's DefaultView.
    ''' </summary>
    Public Sub AddRow(ByVal pEntry As cFontCacheEntry)
        Dim tRow As DataRow
        tRow = _dt.NewRow()
        ' Lowercasing here pairs with the lowercase query in FindFont.
        tRow("path") = pEntry.Path.ToLower
        tRow("size") = pEntry.Size
        tRow("fontfamily") = pEntry.FontFamily
        tRow("fullfamilyname") = pEntry.FullFamilyName
        tRow("format") = pEntry.FileFormat
        tRow("outline") = pEntry.FileOutlineType
        tRow("bold") = pEntry.IsBold
        tRow("italic") = pEntry.IsItalic
        tRow("weight") = pEntry.FontWeight
        tRow("vendor") = pEntry.Vendor
        _dt.Rows.Add(tRow)
    End Sub
    Private Sub CreateStructure()
        Dim tTable As DataTable
        tTable = New DataTable("fontcache")
        ' Case-insensitive comparison also makes DataView.Find on path ignore case.
        tTable.CaseSensitive = False
        tTable.Columns.Add("path", Type.GetType("System.String"))
        tTable.Columns.Add("size", Type.GetType("System.Int32"))
        tTable.Columns.Add("fontfamily", Type.GetType("System.String"))
        tTable.Columns.Add("fullfamilyname", Type.GetType("System.String"))
        tTable.Columns.Add("format", Type.GetType("System.Int32"))
        tTable.Columns.Add("outline", Type.GetType("System.Int32"))
        ' Bold and italic are stored as integers; FindFont reads them back with CBool, so any
        ' nonzero value reads as True.
        tTable.Columns.Add("bold", Type.GetType("System.Int32"))
        tTable.Columns.Add("italic", Type.GetType("System.Int32"))
        tTable.Columns.Add("weight", Type.GetType("System.Int32"))
        tTable.Columns.Add("vendor", Type.GetType("System.String"))
        _ds.Tables.Add(tTable)
        _dt = _ds.Tables("fontcache")
    End Sub

End Class
Public Class cFontCacheEntry
    Private _Path As String = ""
    Private _Size As Long = 0
    Private _FontFamily As String = ""
    Private _FullFamilyName As String = ""
    Private _FileFormat As FontFileFormat = FontFileFormat.fmtNone
    Private _FileOutlineType As fontindex.eFontOutlineType = fontindex.eFontOutlineType.TrueType
    Private _IsBold As Boolean = False
    Private _IsItalic As Boolean = False
    Private _FontWeight As Integer = 0
    Private _Vendor As String = ""

    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal Value As String)
            _Path = Value
        End Set
    End Property
    Public Property Size() As Long
        Get
            Return _Size
        End Get
        Set(ByVal Value As Long)
            _Size = Value
        End Set
    End Property
    Public Property FontFamily() As String
        Get
            Return _FontFamily
        End Get
        Set(ByVal Value As String)
            _FontFamily = Value
        End Set
    End Property
    Public Property FullFamilyName() As String
        Get
            Return _FullFamilyName
        End Get
        Set(ByVal Value As String)
            _FullFamilyName = Value
        End Set
    End Property
    Public Property FileFormat() As FontFileFormat
        Get
            Return _FileFormat
        End Get
        Set(ByVal Value As FontFileFormat)
            _FileFormat = Value
        End Set
    End Property
    Public Property FileOutlineType() As fontindex.eFontOutlineType
        Get
            Return _FileOutlineType
        End Get
        Set(ByVal Value As fontindex.eFontOutlineType)
            _FileOutlineType = Value
        End Set
    End Property
    Public Property IsBold() As Boolean
        Get
            Return _IsBold
        End Get
        Set(ByVal Value As Boolean)
            _IsBold = Value
        End Set
    End Property
    Public Property IsItalic() As Boolean
        Get
            Return _IsItalic
        End Get
        Set(ByVal Value As Boolean)
            _IsItalic = Value
        End Set
    End Property
    Public Property FontWeight() As Integer
        Get
            Return _FontWeight
        End Get
        Set(ByVal Value As Integer)
            _FontWeight = Value
        End Set
    End Property
    Public ReadOnly Property FileSizeString() As String
        Get
            Dim ret As String = "0k"
            If _Size > 0 Then
                ' CInt rounds the kilobyte figure, so 1536 bytes gives 1.5, which rounds to 2 and
                ' shows as "2k", while 500 bytes gives 0.49, which shows as "0k".
                ret = CInt(_Size / 1024).ToString() & "k"
            End If
            Return ret
        End Get
    End Property
    Public Property Vendor() As String
        Get
            Return _Vendor
        End Get
        Set(ByVal Value As String)
            _Vendor = Value
        End Set
    End Property
End Class
End Namespace
