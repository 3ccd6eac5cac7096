' Tells which of a set of font files belong to the running operating system's own font list, as
' given in an embedded XML resource. The constructor maps the OS name to a platform code and
' filters the resource rows by it. Setting FilesToCheck runs the check at once, and ProtectedCount
' and ProtectedList hold the result.
Imports System.IO
Imports System.Text

Namespace lorsarex
Public Class cFontGuard
    ''' <summary>
    ''' These values are compared with the pid column of the resource rows; an OS name that is not
    ''' matched falls back to the Windows 7 code.
    ''' </summary>
    Private Enum PlatformID
        WindowsVista = 149
        WindowsXP = 135
        WindowsXPSP2 = 145
        Windows7 = 161
        Windows8 = 164
        Server2008 = 160
        Server2003 = 150
    End Enum
    Private _ds As DataSet
    Private _dv As DataView
    Private _PlatformID As PlatformID = PlatformID.Windows7
    Private _FilesToCheck As ArrayList
    ''' <summary>
    ''' -1 means no list has been checked yet; after a check it holds the number of matches, which
    ''' may be 0.
    ''' </summary>
    Private _ProtectedCount As Integer = -1
    Private _ProtectedList As String = ""

    Public Property FilesToCheck() As ArrayList
        Get
            Return _FilesToCheck
        End Get
        Set(ByVal value As ArrayList)
            _FilesToCheck = value
            CheckFiles()
        End Set
    End Property
    Public ReadOnly Property ProtectedCount() As String
        Get
            Return CStr(_ProtectedCount)
        End Get
    End Property
    Public ReadOnly Property ProtectedList() As String
        Get
            Return _ProtectedList
        End Get
    End Property
    Public Sub New()
        Select Case GetOSVersion().ToLower()
            Case "Windows XP".ToLower
                _PlatformID = PlatformID.WindowsXP
            Case "Windows Vista".ToLower
                _PlatformID = PlatformID.WindowsVista
            Case "Windows 7".ToLower
                _PlatformID = PlatformID.Windows7
            Case "Windows 8".ToLower
                _PlatformID = PlatformID.Windows8
            Case "Windows 2003".ToLower
                _PlatformID = PlatformID.Server2003
            Case "Windows 2008".ToLower
                _PlatformID = PlatformID.Server2008
            Case Else
                _PlatformID = PlatformID.Windows7
        End Select
        _ds = New DataSet()
        Dim s As New StringReader(My.Resources.fontsbyplatform)
        _ds.ReadXml(s)
        _dv = _ds.Tables(0).DefaultView
        _dv.Sort = "filename"
        ' Only rows for the current platform remain visible, and the sort on filename is what
        ' DataView.Find in CheckFiles searches.
        _dv.RowFilter = "pid=" & CStr(CInt(_PlatformID))
    End Sub
    Private Sub CheckFiles()
        Dim tNumFound As Integer = 0
        Dim tRowView As DataRowView
        Dim tMsg As String
        Dim tDefault As String = ""
        Dim tRow As Integer = -1
        Dim tFileName As String
        Dim sb As New StringBuilder
        _ProtectedCount = 0
        _ProtectedList = ""
        If _FilesToCheck.Count = 0 Then Exit Sub
        ' Sorts the stored list in place, so the matches come out in file order.
        _FilesToCheck.Sort()
        For Each tFileName In _FilesToCheck
            ' Only the lowercased file name is compared, so a file in any folder matches a listed
            ' name.
            tFileName = Path.GetFileName(tFileName).ToLower
            tRow = _dv.Find(tFileName)
            If tRow <> -1 Then
                tNumFound = tNumFound + 1
                tRowView = _dv.Item(tRow)
                tMsg = tRowView.Item("fontname") & " (" & tRowView.Item("filename") & ")"
                ' Each match adds a line of the form fontname (filename).
                sb.AppendLine(tMsg)
            End If
        Next
        If tNumFound > 0 Then
            _ProtectedCount = tNumFound
            _ProtectedList = sb.ToString()
        End If
    End Sub
End Class
End Namespace
