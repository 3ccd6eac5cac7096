' Loads a registry section of Type 1 font entries into parallel arrays of lowercased names and
' joined values. Each value is a string array whose first three elements are joined with "|";
' pPfbFromValue gives back the part after the last "|".
Imports microsoft.win32

Namespace lorsarex
Public Class cFontRegistryCacheType1
    Private aKeys() As String
    Private aValues() As String
    Const INDEX_T As Integer = 0
    Const INDEX_PFM As Integer = 1
    Const INDEX_PFB As Integer = 2
    Private _CacheIsValid As Boolean = False
    Public ReadOnly Property CacheIsValid() As Boolean
        Get
            Return _CacheIsValid
        End Get
    End Property
    Default Public ReadOnly Property pKeys(ByVal pIndex As Object) As String
        Get
            Return aKeys(CInt(pIndex))
        End Get
    End Property
    Public ReadOnly Property pValues(ByVal pIndex As Object) As String
        Get
            Return aValues(CInt(pIndex))
        End Get
    End Property
    ''' <summary>
    ''' Example: a stored value of x|y|z gives z; a value with no "|", such as the empty string
    ''' stored for an unreadable entry, gives "".
    ''' </summary>
    Public ReadOnly Property pPfbFromValue(ByVal pIndex As Object) As String
        Get
            Dim ret As String = ""
            Dim tPos As Integer
            Dim tValue As String = aValues(CInt(pIndex))
            ret = ""
            tPos = tValue.LastIndexOf("|")
            If tPos > -1 Then ret = tValue.Substring(tPos + 1)
            Return ret
        End Get
    End Property
    Public ReadOnly Property pKeyCount() As Integer
        Get
            Dim ret As Integer = 0
            If Not (aKeys Is Nothing) Then
                ret = aKeys.Length
            End If
            Return ret
        End Get
    End Property
    Public Sub New()
        RefreshCache()
    End Sub
    Public Sub RefreshCache()
        Dim tKey As Microsoft.Win32.RegistryKey = Nothing
        Dim tValues() As String
        Dim tLastValuePos As Integer = -1
        Dim tValuePos As Integer = -1
        Dim tName As String = ""
        ' Stays False if the section cannot be opened, and pKeyCount then reports whatever earlier
        ' arrays held, or 0 if none were ever filled.
        _CacheIsValid = False
        tKey = GetFontRegistrySectionType1()
        If IsNothing(tKey) Then
            Exit Sub
        End If
        tLastValuePos = tKey.ValueCount - 1
        ReDim aKeys(0 To tLastValuePos)
        ReDim aValues(0 To tLastValuePos)
        Dim pNames() As String = tKey.GetValueNames()
        For Each tName In pNames
            tValues = tKey.GetValue(tName)
            tValuePos += 1
            aKeys(tValuePos) = tName.ToLower
            Try
                ' If a value has fewer than three elements, indexing throws and the entry is
                ' stored as "", but its name is still kept at the same index.
                aValues(tValuePos) = tValues(INDEX_T) & "|" & tValues(INDEX_PFM) & "|" & tValues(INDEX_PFB)
            Catch pEx As Exception
                aValues(tValuePos) = ""
            End Try
        Next
        tKey.Close()
        _CacheIsValid = True
    End Sub
End Class
End Namespace
