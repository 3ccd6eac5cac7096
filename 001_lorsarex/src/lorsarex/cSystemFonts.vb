' Tells whether font files are protected system fonts for the running Windows version. The
' constructor maps the OS name to a platform id and loads an embedded XML table of font files. Its
' view is sorted by filename and filtered to that id, which is what lets DataView.Find work.
' Assigning pFilesToCheck runs CheckFiles at once, which rebuilds the protected count and text
' list. IsFileSystemFont checks a single path against the same view.
Namespace lorsarex


    ''' <summary>
    ''' Class to manage the list of Windows Fonts and check for 'special' system font files
    ''' </summary>
    Public Class cSystemFonts


        ''' <summary>
        ''' Each value is put into the view's "pid" row filter, so it must equal a pid used in the
        ''' resource table.
        ''' </summary>
        Private Enum PlatformID As Integer
            WindowsVista = 149
            WindowsXP = 135
            WindowsXPSP2 = 145
            Windows7 = 161
            Windows8 = 164
            Server2008 = 160
            Server2003 = 150
            Windows10 = 200 'not sure we'll know this
        End Enum

        '******************************************************************

        Private _ds As DataSet
        ''' <summary>
        ''' Sorted on "filename" and limited to the current platform's rows. Find searches only that
        ''' sort key.
        ''' </summary>
        Private _dv As DataView

        ''' <summary>
        ''' the current os platform ID
        ''' </summary>
        Private _PlatformID As PlatformID = PlatformID.Windows7

        ''' <summary>
        ''' list of checked files
        ''' </summary>
        Private _FilesToCheck As ArrayList

        ''' <summary>
        ''' the number of 'special' font files in the list
        ''' </summary>
        Private _ProtectedCount As Integer = -1

        ''' <summary>
        ''' string list of file names and faces
        ''' </summary>
        Private _ProtectedList As String = ""

        '******************************************************************

        Public Property pFilesToCheck As ArrayList
            Get
                Return _FilesToCheck
            End Get
            Set(value As ArrayList)
                ' Setting the list recomputes pProtectedCount and pProtectedList straight away, so
                ' read them after assigning.
                _FilesToCheck = value
                Call CheckFiles()
            End Set
        End Property

        ''' <summary>
        ''' The Integer count is returned as a String. It is -1 until a list is first assigned, and
        ''' 0 when no file matches.
        ''' </summary>
        Public ReadOnly Property pProtectedCount As String
            Get
                Return _ProtectedCount
            End Get
        End Property

        Public ReadOnly Property pProtectedList As String
            Get
                Return _ProtectedList
            End Get
        End Property

        '******************************************************************

        Sub New()
            Dim sOSName As String = fontindex.modUI.GetOSVersionString
            Dim xml As String = Nothing

            Dim lOSName As String = Nothing

            lOSName = sOSName.ToLower

            ' Only an exact match on the lowered name counts. A name such as "Windows 8.1" falls
            ' to Case Else and is treated as Windows 7.
            Select Case lOSName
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
                Case "Windows 2008".ToLower, "Windows Server 2008".ToLower
                    _PlatformID = PlatformID.Server2008
                Case "Windows 10".ToLower
                    _PlatformID = PlatformID.Windows10
                Case Else
                    _PlatformID = PlatformID.Windows7
            End Select

            xml = My.Resources.fontsbyplatform
            _ds = New DataSet
            _ds.ReadXml(New IO.StringReader(xml))
            _dv = _ds.Tables(0).DefaultView
            ' The sort must be set before any Find call, because Find looks up values in the sort
            ' column.
            _dv.Sort = "filename"
            ' For Windows 8 this builds "pid=164".
            _dv.RowFilter = "pid=" & CInt(_PlatformID)
        End Sub

        Private Sub CheckFiles()
            Dim iCount As Integer = 0
            Dim FileName As String = ""
            Dim iRow As Integer = -1
            Dim sb As New System.Text.StringBuilder
            Dim str As String
            Dim drv As DataRowView
            Const TMP_FORMAT As String = "{0} ({1})"

            ' Results are reset first so that an assignment with no matches does not keep counts
            ' from an earlier list.
            _ProtectedCount = 0
            _ProtectedList = ""

            If _FilesToCheck.Count = 0 Then
                Return
            End If

            ' This sorts the caller's ArrayList in place by the full path string, so the output
            ' lines follow that order.
            _FilesToCheck.Sort()

            For Each item As String In _FilesToCheck
                FileName = IO.Path.GetFileName(item)
                ' The file name is lowered before the look-up against the filename key.
                FileName = FileName.ToLower
                iRow = _dv.Find(FileName)

                If iRow <> -1 Then
                    'this file in the 'protected' list
                    iCount += 1
                    drv = _dv(iRow)
                    ' Each match adds a line of the form "fontname (filename)", taken from the
                    ' matching row.
                    str = String.Format(TMP_FORMAT, drv("fontname"), drv("filename"))
                    sb.AppendLine(str)
                End If
            Next

            If iCount > 0 Then
                _ProtectedCount = iCount
                _ProtectedList = sb.ToString
            End If

        End Sub

        Function IsFileSystemFont(pFullPathFile As String) As Boolean
            Dim bOK As Boolean = False
            Dim FileName As String = ""
            Dim iRow As Integer = -1

            FileName = IO.Path.GetFileName(pFullPathFile)
            ' The name is looked up as given, without the lowering done in CheckFiles. Only rows
            ' for the current platform can match.
            iRow = _dv.Find(FileName)
            bOK = iRow > -1
            Return bOK
        End Function


    End Class

End Namespace
