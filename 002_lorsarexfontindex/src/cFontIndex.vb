' Keeps an index of font files in a local SQL Server Compact database, creating the database file
' and its tables the first time it is missing. The constructor builds the connection string,
' creates the schema when needed, records which fixed drives are ready, and opens one shared
' connection that most methods use through _Connection. Rows move as cFontIndexRow objects. Insert
' and update bind each field as a named parameter. The criteria search builds a parameterised
' WHERE clause and maps each result row back through ReadRow. Side tables hold a per-drive last
' index date, one settings row with the last full index date, and one runlog row per indexing run.
' Because most queries use _Connection without reopening it, the constructor's mOpenConnection
' call must have succeeded. After mCloseAll or mCloseConnection, those queries have no connection
' until mOpenConnection runs again.
Imports lorsarex.fontindex.bralerel.sqlce
Imports System.Data.SqlServerCe
Imports System.IO
Public Class cFontIndex
    ''' <summary>
    ''' Full path of the database file. mBuildConnectionString sets it, and mDatabaseExists and
    ''' pIndexPath read it.
    ''' </summary>
    Private _IndexFile As String = ""
    ''' <summary>
    ''' Built from _IndexFile by mBuildConnectionString. The shared connection, the engine that
    ''' creates the file and the separate connections used for schema work all use it.
    ''' </summary>
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' When False, no logger is created and AddToTextLog does nothing, so _Logger may stay Nothing.
    ''' </summary>
    Private _LogActivity As Boolean = False
    Private _Logger As cLogger = Nothing
    ''' <summary>
    ''' The single shared connection. mOpenConnection replaces it only while _IsConnectionOpen is
    ''' False.
    ''' </summary>
    Private _Connection As SqlCeConnection = Nothing
    Private _Command As SqlCeCommand = Nothing
    ''' <summary>
    ''' Filled on the first mInsertRecord call and reused after that. _UpdateSQL works the same way
    ''' for mUpdateRecord, and _FindSQL is reassigned on every lookup by path.
    ''' </summary>
    Private _InsertSQL As String = ""
    Private _UpdateSQL As String = ""
    Private _FindSQL As String = ""
    ''' <summary>
    ''' Local copy of the settings value. Each read or write of pLastFullIndex refreshes it.
    ''' </summary>
    Private _LastFullIndex As DateTime = #1/1/2000#
    Private _RecordCount As Integer = 0
    ''' <summary>
    ''' Identity of the runlog row that mOpenLog inserts. mCloseLog updates that row, so mOpenLog
    ''' must run first in each indexing run.
    ''' </summary>
    Private _LogID As Integer = 0
    ''' <summary>
    ''' Holds seconds. The criteria search sets it from its stopwatch, and mCloseLog sets it from
    ''' the runlog diff column, so it holds whichever of the two ran last.
    ''' </summary>
    Private _ExecutionTime As Decimal = 0D
    ''' <summary>
    ''' Only mOpenConnection sets this True, and only the two close methods set it False. It does
    ''' not follow the connection's actual state.
    ''' </summary>
    Private _IsConnectionOpen As Boolean = False
    ''' <summary>
    ''' Holds upper-case drive names without the trailing separator, such as "C:", for each fixed
    ''' drive that was ready at construction. mCleanUpDatabase checks files only on these drives.
    ''' </summary>
    Private _FixedDriveList As New List(Of String)
    Public Event eSearchComplete(pRows As List(Of cFontIndexRow))

    ''' <summary>
    ''' Operator that joins every condition in a criteria search, both within one criteria row and
    ''' between rows.
    ''' </summary>
    Public Enum eAndOr
        [And] = 0
        [Or] = 1
    End Enum
    ''' <summary>
    ''' BuildWhereString chooses one of these from where the search text has % signs.
    ''' </summary>
    Public Enum eComparison
        Equals = 0
        StartsWith = 1
        Contains = 2
    End Enum
    ''' <summary>
    ''' The steps must run in this order. The logger has to exist before AddToTextLog is used, and
    ''' mInitDatabase builds _ConnectionString and the database file before mOpenConnection opens
    ''' them.
    ''' </summary>
    Public Sub New(pLogActivity As Boolean)
        _LogActivity = pLogActivity

        If _LogActivity Then
            _Logger = New cLogger("log_fontindex.txt", True, True, "Font Index")
        End If

        AddToTextLog("cFontIndex.New() - Start")
        mInitDatabase()
        mBuildFixedDriveList()
        mOpenConnection()
        Debug.WriteLine("cFontIndex.New()" & Me.GetType.Name)
        AddToTextLog("cFontIndex.New() - End")

    End Sub
    ''' <summary>
    ''' Collects the drives whose files mCleanUpDatabase may check for existence. The list is
    ''' rebuilt only here, so drives mounted later are not included.
    ''' </summary>
    Private Sub mBuildFixedDriveList()
        Dim sThisDrive As String = ""
        AddToTextLog("cFontIndex.mBuildFixedDriveList() - Start")
        _FixedDriveList.Clear()
        Dim drivelist As DriveInfo() = DriveInfo.GetDrives()
        For Each drive As DriveInfo In drivelist
            ' Turns "C:\" into "C:". mCleanUpDatabase uses a case-sensitive IndexOf, so the drive
            ' string it looks up must match this separator-free, upper-case form.
            sThisDrive = drive.Name.Replace(System.IO.Path.DirectorySeparatorChar, "")
            If drive.DriveType <> DriveType.Fixed Then
                Continue For
            Else
                ' A fixed drive that is not ready is left out, so index rows on that drive survive
                ' cleanup instead of being deleted because their files could not be seen.
                If drive.IsReady Then
                    _FixedDriveList.Add(sThisDrive.ToUpper)
                End If
            End If
        Next
        AddToTextLog("cFontIndex.mBuildFixedDriveList() - End")
    End Sub
#Region "** properties **"

    Public ReadOnly Property pIsConnectionOpen As Boolean
        Get
            Return _IsConnectionOpen
        End Get
    End Property

    Public ReadOnly Property pIndexPath As String
        Get
            Return _IndexFile
        End Get
    End Property
    Public ReadOnly Property pLogActivity As Boolean
        Get
            pLogActivity = _LogActivity
        End Get
    End Property
    Private ReadOnly Property pConnectionString As String
        Get
            mBuildConnectionString()
            Return _ConnectionString
        End Get
    End Property
    ''' <summary>
    ''' Runs a COUNT query on the shared connection on every read and caches the result in
    ''' _RecordCount. The connection must already be open.
    ''' </summary>
    Public ReadOnly Property pRecordCount As Integer
        Get
            Dim iCount As Integer = 0
            Dim sSQL As String = "SELECT COUNT(*) FROM fontfile"
            Dim cmd As SqlCeCommand = Nothing
            cmd = New SqlCeCommand(sSQL, _Connection)
            iCount = CInt(cmd.ExecuteScalar)
            _RecordCount = iCount
            Return iCount
        End Get
    End Property
    ''' <summary>
    ''' Reads the first settings row. mBuildTables seeds that row when it creates the table, so it
    ''' is present in a database this class created.
    ''' </summary>
    Public Property pLastFullIndex As DateTime
        Get
            Dim sSQL As String = ""
            Dim lDate As Date = Nothing
            Dim cmd As SqlCeCommand = Nothing
            mOpenConnection()
            sSQL = "SELECT TOP 1 LastFullIndex FROM setting"
            cmd = New SqlCeCommand(sSQL, _Connection)
            lDate = CDate(cmd.ExecuteScalar)
            _LastFullIndex = lDate
            Return lDate
        End Get
        Set(value As DateTime)
            Dim sSQL As String = ""
            Dim cmd As SqlCeCommand = Nothing
            _LastFullIndex = value
            mOpenConnection()
            ' Writes to the row with id 1. That is the row seeded by mBuildTables, because the
            ' identity starts at 1 and only one row is inserted.
            sSQL = "UPDATE setting SET LastFullIndex=@date WHERE id=1"
            cmd = New SqlCeCommand(sSQL, _Connection)
            cmd.Parameters.AddWithValue("@date", value)
            cmd.ExecuteNonQuery()
        End Set
    End Property

    Public ReadOnly Property pExecutionTime As Decimal
        Get
            Return _ExecutionTime
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Only checks that the file exists. It does not check whether the tables inside are present.
    ''' </summary>
    Private Function mDatabaseExists() As Boolean
        Return System.IO.File.Exists(_IndexFile)
    End Function
#Region "** CRUD **"
    ''' <summary>
    ''' Looks up one row by exact full path and returns Nothing when no row matches. On a database
    ''' error, pError is set True, the message is shown in a message box and Nothing is returned.
    ''' pError is False after a successful query, even when no row matched.
    ''' </summary>
    Public Function mFind(pFullpath As String, pKillCommand As Boolean, ByRef pError As Boolean) As cFontIndexRow
        Dim r As cFontIndexRow = Nothing
        Dim dr As SqlCeDataReader = Nothing
        Dim cmd As SqlCeCommand = Nothing
        ' GetFindByFullPathCommand builds the text once and caches it, so this reassignment only
        ' fetches the cached string.
        _FindSQL = GetFindByFullPathCommand()
        cmd = New SqlCeCommand(_FindSQL, _Connection)
        cmd.Parameters.AddWithValue("@fullpath", pFullpath)
        Try
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                r = ReadRow(dr)
            End If
            pError = False
        Catch ex As Exception
            pError = True
            MsgBox(ex.Message)
        End Try

        ' This runs after the Try block, so the reader is closed whether the query succeeded or
        ' failed. If ExecuteReader threw, dr is still Nothing, and CloseDataReader allows that.
        CloseDataReader(dr)
        cmd = Nothing
        Return r
    End Function
    ''' <summary>
    ''' Each item in pSearchCriteria is a cFontIndexRow used as a filter. Every non-empty text
    ''' field, positive number or set nullable flag adds one condition. All conditions, from every
    ''' criteria row, are joined with the single pAndOr operator. An empty list, or rows with
    ''' nothing set, produce no WHERE clause, so every row is returned. The returned list is empty
    ''' when nothing matches.
    ''' </summary>
    Public Function mFind(pSearchCriteria As ArrayList, pAndOr As eAndOr) As List(Of cFontIndexRow)
        Dim r As New List(Of cFontIndexRow)
        Dim oRow As cFontIndexRow = Nothing
        Dim dr As SqlCeDataReader = Nothing
        Dim cmd As SqlCeCommand = Nothing
        Dim sbSQL As New System.Text.StringBuilder
        Dim sbWhere As New System.Text.StringBuilder
        Dim watch As New Stopwatch()
        Dim index As Integer = 0
        Dim sWhereField As String = ""
        Dim sWhereParam As String = ""
        Dim sWhere As String = ""
        Dim sValue As String = ""
        Dim bIsValue As Boolean = False
        Dim sAndOr As String = ""
        Dim sMessage As String

        cmd = New SqlCeCommand
        cmd.Connection = _Connection


        ' Timing starts before the SQL is built and stops after the last row is read, so
        ' _ExecutionTime covers building, running and reading.
        watch.Start()
        sbSQL.Append(GetSelectCommand())


        ' Both operator strings end in a space, so they can be placed straight before the next
        ' parenthesised condition.
        Select Case pAndOr
            Case eAndOr.[And]
                sAndOr = "AND "
            Case eAndOr.Or
                sAndOr = "OR "
        End Select

        ' The loop variable is typed cFontIndexRow, so any ArrayList item of another type throws
        ' InvalidCastException here.
        For Each oRow In pSearchCriteria
            ' The 1-based criteria index is added to each parameter name. For example, a vendor
            ' filter in the second row binds "@vendor2", so the same field in different rows gets
            ' different parameters.
            index += 1

            ' Text fields are skipped when empty. BuildWhereString adds both the WHERE fragment
            ' and its parameter to cmd.
            If oRow.FullFamilyName.Length > 0 Then
                BuildWhereString(oRow.FullFamilyName, "FullFamilyName", "@FullFamilyName", CStr(index), sAndOr, sbWhere, cmd)
            End If

            If oRow.FileName.Length > 0 Then
                BuildWhereString(oRow.FileName, "FileName", "@FileName", CStr(index), sAndOr, sbWhere, cmd)
            End If


            If oRow.Vendor.Length > 0 Then
                BuildWhereString(oRow.Vendor, "vendor", "@vendor", CStr(index), sAndOr, sbWhere, cmd)
            End If
            If oRow.Author.Length > 0 Then
                BuildWhereString(oRow.Author, "author", "@author", CStr(index), sAndOr, sbWhere, cmd)
            End If
            If oRow.Description.Length > 0 Then
                BuildWhereString(oRow.Description, "description", "@description", CStr(index), sAndOr, sbWhere, cmd)
            End If
            If oRow.Version.Length > 0 Then
                BuildWhereString(oRow.Version, "version", "@version", CStr(index), sAndOr, sbWhere, cmd)
            End If
            If oRow.Copyright.Length > 0 Then
                BuildWhereString(oRow.Copyright, "copyright", "@copyright", CStr(index), sAndOr, sbWhere, cmd)
            End If

            If oRow.Path.Length > 0 Then
                BuildWhereString(oRow.Path, "path", "@path", CStr(index), sAndOr, sbWhere, cmd)
            End If

            ' Numeric fields use zero to mean "no filter", so a search cannot ask for the value
            ' zero in these columns.
            If oRow.FileFormat > 0 Then
                ' The first condition in the whole clause gets "WHERE ", and every later one gets
                ' the join operator.
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.FileFormat)
                sWhereField = "@fileformat" & index.ToString
                sWhere = String.Format("(fileformat = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                ' The number is bound in its text form. The same pattern repeats for embedding,
                ' weight and panosefamily.
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.Embedding > 0 Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.Embedding)
                sWhereField = "@embedding" & index.ToString
                sWhere = String.Format("(embedding = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.Weight > 0 Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.Weight)
                sWhereField = "@weight" & index.ToString
                sWhere = String.Format("(weight = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If


            ' The flags used for searching are nullable. Nothing means no filter, so searching for
            ' False is possible, unlike with the numeric fields.
            If oRow.IsRegularforSearch.HasValue Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                ' CStr of a Boolean gives "True" or "False", and that text is what gets bound.
                sValue = CStr(oRow.IsRegularforSearch.Value)
                sWhereField = "@isregular" & index.ToString
                sWhere = String.Format("(isregular = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.IsBoldforSearch.HasValue Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.IsBoldforSearch.Value)
                sWhereField = "@isbold" & index.ToString
                sWhere = String.Format("(isBold = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.IsItalicForSearch.HasValue Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.IsItalicForSearch.Value)
                sWhereField = "@isitalic" & index.ToString
                sWhere = String.Format("(IsItalic = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.IsUnderlineForSearch.HasValue Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.IsUnderlineForSearch.Value)
                sWhereField = "@isunderline" & index.ToString
                sWhere = String.Format("(IsUnderline = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.IsStrikeOutForSearch.HasValue Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.IsStrikeOutForSearch.Value)
                sWhereField = "@isstrikeout" & index.ToString
                sWhere = String.Format("(IsStrikeout = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If

            If oRow.PanoseFamily > 0 Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.PanoseFamily)
                sWhereField = "@panosefamily" & index.ToString
                sWhere = String.Format("(panosefamily = {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                cmd.Parameters.AddWithValue(sWhereField, sValue)
            End If
            ' A criterion asking for bad fonts finds every row whose font is not valid.
            If oRow.IsValid > eFontValid.IsValid Then
                sbWhere.Append(IIf(sbWhere.Length = 0, "WHERE ", sAndOr))
                sValue = CStr(oRow.PanoseFamily)
                sWhereField = "@IsValid" & index.ToString
                sWhere = String.Format("(isvalid <> {0}) ", sWhereField)
                sbWhere.AppendLine(sWhere)
                ' Any IsValid above eFontValid.IsValid produces the same condition, so the
                ' particular invalid value asked for does not narrow the result.
                cmd.Parameters.AddWithValue(sWhereField, eFontValid.IsValid)
            End If

        Next

        ' GetSelectCommand ends with "FROM fontfile" and a line break, so the WHERE text follows
        ' it directly.
        sbSQL.Append(sbWhere.ToString)

        ' On two machines named in the code, the final SQL and each parameter name and value are
        ' copied to the clipboard before the query runs.
        If My.Computer.Name.ToLower = "devhost1.example" Or My.Computer.Name.ToLower = "devhost2.example" Then
            sMessage = sbSQL.ToString & vbCrLf & vbCrLf
            For Each oSQLCParam As System.Data.SqlServerCe.SqlCeParameter In cmd.Parameters
                sMessage = sMessage & oSQLCParam.ParameterName & "=" & oSQLCParam.Value & vbCrLf
            Next
            Clipboard.SetText(sMessage)
        End If

        cmd.CommandText = sbSQL.ToString
        cmd.CommandType = CommandType.Text
        ' Unlike the lookup by path, this is not in a Try block, so query errors reach the caller
        ' and the reader is not closed.
        dr = cmd.ExecuteReader()
        While dr.Read = True
            oRow = ReadRow(dr)
            r.Add(oRow)
        End While
        watch.Stop()
        ' Milliseconds are turned into Decimal seconds. For example, 1250 ms becomes 1.25.
        _ExecutionTime = watch.ElapsedMilliseconds / 1000

        CloseDataReader(dr)
        cmd = Nothing
        Return r
    End Function
    ''' <summary>
    ''' Adds one parenthesised condition for a text field to pWhere, and adds its parameters to
    ''' pCmd. Where the % signs sit chooses the comparison. With a name such as "%sans%" (length 3
    ''' or more, % at both ends), Contains is chosen. With "sans%", StartsWith is chosen. With
    ''' "sans" or "%sans", Equals is chosen. Text containing " or " becomes an OR group with one
    ''' parameter per part.
    ''' </summary>
    Private Sub BuildWhereString(pCriteria As String, sFieldName As String, pParamName As String, pParamIndex As String, pAndOr As String, ByRef pWhere As System.Text.StringBuilder, ByRef pCmd As System.Data.SqlServerCe.SqlCeCommand)
        Dim sOrValue As String = ""
        Dim sParamName As String = ""
        Dim sWhere As String = ""
        Dim sbWhere As New System.Text.StringBuilder
        Dim iIndex As Integer = 0
        Dim iMax As Integer = 0
        Dim eComparison As eComparison = eComparison.Contains
        Select Case True
            ' VB's And does not short-circuit, so Substring(0, 1) runs whatever the length is.
            ' Callers only pass non-empty text, which keeps that call valid.
            Case (pCriteria.Length >= 3 And pCriteria.Substring(0, 1) = "%" And Right(pCriteria, 1) = "%")
                eComparison = eComparison.Contains
            Case (pCriteria.Length >= 2 And Right(pCriteria, 1) = "%")
                eComparison = eComparison.StartsWith
            Case Else
                eComparison = eComparison.Equals
        End Select
        ' Every %, including ones in the middle, is removed before the text is wrapped again. The
        ' user's % signs only choose the mode and never reach the parameter as typed.
        pCriteria = pCriteria.Replace("%", "")
        ' Lowercasing comes before the " or " test, so "Arial OR Verdana" also splits into two
        ' alternatives.
        pCriteria = pCriteria.ToLower.Trim
        pWhere.Append(IIf(pWhere.Length = 0, "WHERE ", pAndOr))
        If pCriteria.IndexOf(" or ") = -1 Then
            ' For a single value, the name is the field parameter plus the criteria index, such as
            ' "@FileName1".
            sParamName = pParamName & pParamIndex
            Select Case eComparison
                Case eComparison.Equals
                    sWhere = String.Format("({0} = {1}) ", sFieldName, sParamName)
                Case eComparison.StartsWith
                    sWhere = String.Format("({0} LIKE {1}) ", sFieldName, sParamName)
                    ' StartsWith binds "text%" and Contains binds "%text%", both compared with
                    ' LIKE.
                    pCriteria = pCriteria & "%"
                Case eComparison.Contains
                    sWhere = String.Format("({0} LIKE {1}) ", sFieldName, sParamName)
                    pCriteria = "%" & pCriteria & "%"
            End Select
            pWhere.AppendLine(sWhere)
            pCmd.Parameters.AddWithValue(sParamName, pCriteria)
        Else
            ' Example: "arial or times%" in the first criteria row ends in %, so StartsWith
            ' applies to every part. This gives "((FullFamilyName LIKE @FullFamilyName10)  OR
            ' (FullFamilyName LIKE @FullFamilyName11) )" bound to "arial%" and "times%".
            Dim aOrTokens As String() = Split(pCriteria, " or ", -1, CompareMethod.Binary)
            iMax = aOrTokens.Length - 1
            For iIndex = 0 To iMax
                ' Each part's name adds its 0-based position after the criteria index, so the
                ' parts of one value get different parameters.
                sParamName = pParamName & pParamIndex & iIndex.ToString
                sOrValue = aOrTokens(iIndex).Trim
                ' Parts that are empty after trimming add neither a condition nor a parameter.
                If sOrValue.Length > 0 Then
                    Select Case eComparison
                        Case eComparison.Equals
                            sWhere = String.Format("({0} = {1}) ", sFieldName, sParamName)
                        Case eComparison.StartsWith
                            sWhere = String.Format("({0} LIKE {1}) ", sFieldName, sParamName)
                            sOrValue = sOrValue & "%"
                        Case eComparison.Contains
                            sWhere = String.Format("({0} LIKE {1}) ", sFieldName, sParamName)
                            sOrValue = "%" & sOrValue & "%"
                    End Select
                    If iIndex < aOrTokens.Length - 1 Then
                        sWhere = sWhere & " OR "
                    End If
                    sbWhere.Append(sWhere)
                    pCmd.Parameters.AddWithValue(sParamName, sOrValue)
                End If
            Next
            ' The outer parentheses keep the OR alternatives together as one condition when the
            ' caller joins conditions with AND.
            sWhere = "(" & sbWhere.ToString & ")"
            pWhere.AppendLine(sWhere)
        End If
    End Sub
    ''' <summary>
    ''' Builds a row from the reader's current record. Every column is looked up by name except id,
    ''' which is read at position 0, so any SELECT passed in must list id first, as both select
    ''' builders here do. Null strings become "", null numbers 0, null flags False and null dates
    ''' DateTime.MinValue.
    ''' </summary>
    Public Function ReadRow(ByVal pDR As SqlCeDataReader) As cFontIndexRow
        Dim r As New cFontIndexRow

        r.ID = pDR.GetInt32(0)
        r.MD5 = GetStringValue(pDR, "md5")
        r.FullPath = GetStringValue(pDR, "FullPath")
        r.FileName = GetStringValue(pDR, "FileName")
        r.FileSize = GetIntegerValue(pDR, "FileSize")

        ' The stored integer is cast straight to the enum without checking its range, so unknown
        ' values pass through as they are.
        r.IsValid = CType(GetIntegerValue(pDR, "IsValid"), eFontValid)
        r.FileFormat = CType(GetIntegerValue(pDR, "FileFormat"), FontFileFormat)
        r.OutlineType = CType(GetIntegerValue(pDR, "OutlineType"), eFontOutlineType)

        r.FaceName = GetStringValue(pDR, "FaceName")
        r.FontFamily = GetStringValue(pDR, "FontFamily")
        r.FullFamilyName = GetStringValue(pDR, "FullFamilyName")
        r.FontSubFamily = GetStringValue(pDR, "FontSubFamily")
        r.PostscriptName = GetStringValue(pDR, "PostscriptName")

        r.IsRegular = GetBooleanValue(pDR, "IsRegular")
        r.IsBold = GetBooleanValue(pDR, "IsBold")
        r.IsItalic = GetBooleanValue(pDR, "IsItalic")
        r.IsStrikeout = GetBooleanValue(pDR, "IsStrikeout")
        r.IsUnderline = GetBooleanValue(pDR, "IsUnderline")

        r.Weight = GetIntegerValue(pDR, "Weight")
        r.Embedding = GetIntegerValue(pDR, "Embedding")
        r.PanoseFamily = GetIntegerValue(pDR, "PanoseFamily")
        r.PanoseSerif = GetIntegerValue(pDR, "PanoseSerif")
        r.PanoseWeight = GetIntegerValue(pDR, "PanoseWeight")
        r.PanoseProportion = GetIntegerValue(pDR, "PanoseProportion")
        r.PanoseContrast = GetIntegerValue(pDR, "PanoseContrast")
        r.PanoseStroke = GetIntegerValue(pDR, "PanoseStroke")
        r.PanoseArmStyle = GetIntegerValue(pDR, "PanoseArmStyle")
        r.PanoseLetterForm = GetIntegerValue(pDR, "PanoseLetterForm")
        r.PanoseMidline = GetIntegerValue(pDR, "PanoseMidline")
        r.PanoseXHeight = GetIntegerValue(pDR, "PanoseXHeight")

        r.Description = GetStringValue(pDR, "Description")
        r.Author = GetStringValue(pDR, "Author")
        r.AuthorURL = GetStringValue(pDR, "AuthorURL")
        r.VendorCode = GetStringValue(pDR, "VendorCode")
        r.Vendor = GetStringValue(pDR, "Vendor")
        r.VendorURL = GetStringValue(pDR, "VendorURL")
        r.Designer = GetStringValue(pDR, "Designer")
        r.DesignerURL = GetStringValue(pDR, "DesignerURL")

        r.Copyright = GetStringValue(pDR, "Copyright")
        r.Trademark = GetStringValue(pDR, "Trademark")
        r.License = GetStringValue(pDR, "License")
        r.LicenseURL = GetStringValue(pDR, "LicenseURL")

        r.Version = GetStringValue(pDR, "Version")
        r.SampleText = GetStringValue(pDR, "SampleText")

        r.FileStamp = GetDateValue(pDR, "filestamp")
        r.Stamp = GetDateValue(pDR, "stamp")

        Return r
    End Function

    ''' <summary>
    ''' Despite its name, it matches the full path exactly. It removes every row with that path and
    ''' returns True even when none matched. Database errors are shown in a message box and give
    ''' False.
    ''' </summary>
    Public Function mDeleteRecordByFileName(pFileName As String) As Boolean
        Dim bSuccess As Boolean = True
        Dim cmd As SqlCeCommand = Nothing
        Dim sSQL As String = ""


        sSQL = "DELETE FROM fontfile WHERE fullpath=@fullpath"
        cmd = New SqlCeCommand(sSQL, _Connection)
        cmd.Parameters.AddWithValue("@fullpath", pFileName)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            bSuccess = False
            MsgBox(ex.Message)
        End Try
        cmd = Nothing
        Return bSuccess
    End Function
    ''' <summary>
    ''' Moves the index entry from pOldPath to pNewPath. Only the first row found for the old path
    ''' is updated, and only its fullpath and filename columns change. It returns False, leaving the
    ''' table untouched, when no row has the old path.
    ''' </summary>
    Public Function mRenameRecordByFilename(pOldPath As String, pNewPath As String) As Boolean
        Dim bSuccess As Boolean = False
        Dim cmd As SqlCeCommand = Nothing
        Dim dr As SqlCeDataReader = Nothing
        Dim sSQL As String = ""
        Dim sb As New System.Text.StringBuilder
        Dim iIndex As Integer = 0
        Dim iID As Integer = 0
        Dim sFileName As String = ""

        ' The stored file name comes from the new path. For example, "D:\fonts\new.ttf" gives
        ' "new.ttf".
        sFileName = System.IO.Path.GetFileName(pNewPath)

        sSQL = "SELECT id FROM fontfile WHERE fullpath=@oldname"
        cmd = New SqlCeCommand(sSQL, _Connection)
        cmd.Parameters.AddWithValue("@oldname", pOldPath)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            iID = CInt(dr("id"))
            sb.Append("UPDATE fontfile ")
            sb.Append("SET fullpath=@newpath, filename=@newfile WHERE id=@id")
            ' The update is sent on the shared connection while the reader from the SELECT is
            ' still open. The reader is closed only after the update.
            cmd = New SqlCeCommand(sb.ToString, _Connection)
            cmd.Parameters.AddWithValue("@newpath", pNewPath)
            cmd.Parameters.AddWithValue("@newfile", sFileName)
            cmd.Parameters.AddWithValue("@id", iID)
            cmd.ExecuteNonQuery()
            bSuccess = True
        End If

        CloseDataReader(dr)
        cmd = Nothing
        Return bSuccess
    End Function

#End Region
#Region "** Drives **"
    ''' <summary>
    ''' Returns when the given drive was last indexed. Drive names are stored lower-case, so "C:"
    ''' and "c:" find the same row. A drive with no row yet gets one inserted, and the call returns
    ''' DateTime.MinValue, the default of the Nothing the variable starts with.
    ''' </summary>
    Public Function GetLastIndexDateForDrive(pDrive As String) As DateTime
        Dim dLastIndex As DateTime = Nothing
        Dim cmd As SqlCeCommand = Nothing
        Dim dr As SqlCeDataReader = Nothing
        Dim sSQL As String = ""
        sSQL = "SELECT lastindex FROM drive WHERE drive=@drive"
        cmd = New SqlCeCommand(sSQL, _Connection)
        cmd.Parameters.AddWithValue("@drive", pDrive.ToLower)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            dLastIndex = bralerel.sqlce.bralerel.GetDateValue(dr, "lastindex")
        Else
            ' Because the row is created here, the next call for the same drive finds a row with a
            ' NULL lastindex instead of inserting another one.
            InsertDriveRecord(pDrive)
        End If
        CloseDataReader(dr)
        cmd = Nothing
        Return dLastIndex
    End Function
    ''' <summary>
    ''' Inserts a drive row with no index date. It does not check for an existing row, so calling it
    ''' directly for a drive that is already stored adds a duplicate. The drive column holds at most
    ''' three characters, so "c:\" fits but a longer name makes the insert fail.
    ''' </summary>
    Public Sub InsertDriveRecord(pDrive As String)
        Dim sSQL As New System.Text.StringBuilder
        Dim cmd As SqlCeCommand = Nothing

        sSQL.Append("INSERT INTO drive (")
        sSQL.Append("drive, lastindex ")
        sSQL.Append(") ")
        sSQL.Append("VALUES (")
        sSQL.Append("@drive, NULL ")
        sSQL.Append(")")
        cmd = New SqlCeCommand(sSQL.ToString, _Connection)
        cmd.Parameters.AddWithValue("@drive", pDrive.ToLower)
        cmd.ExecuteNonQuery()
        cmd = Nothing
    End Sub
    ''' <summary>
    ''' Turns a value into trimmed text of at most pLength characters. For example, ("  Arial Black
    ''' ", 5) gives "Arial". If CStr fails, the result is "". The limits passed in by the insert and
    ''' update methods match the column widths in mBuildTables, except FullPath, which is cut at
    ''' 1000 characters.
    ''' </summary>
    Public Function TrimParam(pParam As Object, pLength As Integer) As String
        Dim s As String = ""
        Try
            s = CStr(pParam)
            s = s.Trim
            If s.Length > pLength Then
                s = s.Substring(0, pLength)
            End If
        Catch ex As Exception
            s = ""
        End Try
        Return s
    End Function
#End Region
    ''' <summary>
    ''' Adds one row for pRow. It returns False after showing the error in a message box when the
    ''' insert fails. Nullable flags are sent as NULL when unset, file stamps before the SQL minimum
    ''' date are sent as NULL, and stamp is always set to the current local time.
    ''' </summary>
    Public Function mInsertRecord(pRow As cFontIndexRow) As Boolean
        Dim sSQL As String = ""
        Dim cmd As SqlCeCommand = Nothing
        Dim sMessage As String = ""
        Dim sError As String = ""

        If _InsertSQL.Length = 0 Then
            _InsertSQL = GetInsertCommand()
        End If
        cmd = New SqlCeCommand(_InsertSQL, _Connection)
        If pRow.FileName = "cambria.ttc" Then
            Dim sRow As String = ""
        End If

        ' Parameter names must match the placeholders in GetInsertCommand, because the command
        ' text is shared and cached.
        cmd.Parameters.AddWithValue("@fullpath", TrimParam(pRow.FullPath, 1000))
        cmd.Parameters.AddWithValue("@filename", TrimParam(pRow.FileName, 500))
        cmd.Parameters.AddWithValue("@filesize", pRow.FileSize)
        cmd.Parameters.AddWithValue("@md5", pRow.MD5)
        cmd.Parameters.AddWithValue("@path", pRow.Path)
        cmd.Parameters.AddWithValue("@IsValid", pRow.IsValid)
        cmd.Parameters.AddWithValue("@FileFormat", pRow.FileFormat)
        cmd.Parameters.AddWithValue("@OutlineType", pRow.OutlineType)
        cmd.Parameters.AddWithValue("@FaceName", TrimParam(pRow.FaceName, 300))
        cmd.Parameters.AddWithValue("@FontFamily", TrimParam(pRow.FontFamily, 300))
        cmd.Parameters.AddWithValue("@FullFamilyName", TrimParam(pRow.FullFamilyName, 300))
        cmd.Parameters.AddWithValue("@FontSubFamily", TrimParam(pRow.FontSubFamily, 300))
        cmd.Parameters.AddWithValue("@PostscriptName", TrimParam(pRow.PostscriptName, 300))
        ' IIf returns Object, so the parameter receives either DBNull or the boxed Boolean, and
        ' AddWithValue infers a bit value from it.
        cmd.Parameters.AddWithValue("@IsRegular", IIf(pRow.IsRegular.HasValue = False, DBNull.Value, pRow.IsRegular))
        cmd.Parameters.AddWithValue("@IsBold", IIf(pRow.IsBold.HasValue = False, DBNull.Value, pRow.IsBold))
        cmd.Parameters.AddWithValue("@IsItalic", IIf(pRow.IsItalic.HasValue = False, DBNull.Value, pRow.IsItalic))
        cmd.Parameters.AddWithValue("@IsStrikeout", IIf(pRow.IsStrikeout.HasValue = False, DBNull.Value, pRow.IsStrikeout))
        cmd.Parameters.AddWithValue("@isUnderline", IIf(pRow.IsUnderline.HasValue = False, DBNull.Value, pRow.IsUnderline))
        cmd.Parameters.AddWithValue("@Weight", pRow.Weight)
        cmd.Parameters.AddWithValue("@Embedding", pRow.Embedding)
        cmd.Parameters.AddWithValue("@PanoseFamily", pRow.PanoseFamily)
        cmd.Parameters.AddWithValue("@PanoseSerif", pRow.PanoseSerif)
        cmd.Parameters.AddWithValue("@PanoseWeight", pRow.PanoseWeight)
        cmd.Parameters.AddWithValue("@PanoseProportion", pRow.PanoseProportion)
        cmd.Parameters.AddWithValue("@PanoseContrast", pRow.PanoseContrast)
        cmd.Parameters.AddWithValue("@PanoseStroke", pRow.PanoseStroke)
        cmd.Parameters.AddWithValue("@PanoseArmStyle", pRow.PanoseArmStyle)
        cmd.Parameters.AddWithValue("@PanoseLetterForm", pRow.PanoseLetterForm)
        cmd.Parameters.AddWithValue("@PanoseMidline", pRow.PanoseMidline)
        cmd.Parameters.AddWithValue("@PanoseXHeight", pRow.PanoseXHeight)
        cmd.Parameters.AddWithValue("@Description", pRow.Description)

        cmd.Parameters.AddWithValue("@Author", TrimParam(pRow.Author, 500))
        cmd.Parameters.AddWithValue("@AuthorURL", TrimParam(pRow.AuthorURL, 500))
        cmd.Parameters.AddWithValue("@VendorCode", TrimParam(pRow.VendorCode, 20))
        cmd.Parameters.AddWithValue("@Vendor", TrimParam(pRow.Vendor, 500))
        cmd.Parameters.AddWithValue("@VendorURL", TrimParam(pRow.VendorURL, 500))
        cmd.Parameters.AddWithValue("@Designer", TrimParam(pRow.Designer, 500))
        cmd.Parameters.AddWithValue("@DesignerURL", TrimParam(pRow.DesignerURL, 500))

        cmd.Parameters.AddWithValue("@Copyright", pRow.Copyright)
        cmd.Parameters.AddWithValue("@Trademark", pRow.Trademark)
        cmd.Parameters.AddWithValue("@License", pRow.License)
        cmd.Parameters.AddWithValue("@LicenseURL", TrimParam(pRow.LicenseURL, 500))

        cmd.Parameters.AddWithValue("@Version", TrimParam(pRow.Version, 500))
        cmd.Parameters.AddWithValue("@SampleText", pRow.SampleText)

        ' DateTime.MinValue, which unread file stamps have, falls below the minimum and is stored
        ' as NULL instead of failing the insert.
        If pRow.FileStamp < _SQlMinDate Then
            cmd.Parameters.AddWithValue("@filestamp", DBNull.Value)
        Else
            cmd.Parameters.AddWithValue("@filestamp", pRow.FileStamp)
        End If
        cmd.Parameters.AddWithValue("@stamp", Now)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            sError = "mInsertRecord() error" & vbCrLf
            sError &= "pRow.FileStamp=" & pRow.FileStamp.ToString("g") & vbCrLf
            sError &= vbCrLf
            sError &= ex.Message
            MsgBox(sError)
            Return False
        End Try
        cmd = Nothing
        Return True
    End Function
    Private _SQLInsertCommand As String = ""
    Private _SQLFindByFullPathCommand As String = ""
    ''' <summary>
    ''' 1753 is the earliest year a SQL datetime column can hold. Both day and month are 01, so
    ''' CDate reads this the same under any culture's date order.
    ''' </summary>
    Private _SQlMinDate As Date = CDate("01/01/1753 00:00:00")

    ''' <summary>
    ''' Writes every column of pRow over the row whose id equals pRow.ID. Errors are shown in a
    ''' message box and not thrown. Parameters mirror those of mInsertRecord and must match the
    ''' placeholders in GetUpdateCommand.
    ''' </summary>
    Public Function mUpdateRecord(pID As Integer, pRow As cFontIndexRow) As Boolean
        Dim sSQL As String = ""
        Dim cmd As SqlCeCommand = Nothing
        Dim sError As String = ""
        If _UpdateSQL.Length = 0 Then
            _UpdateSQL = GetUpdateCommand()
        End If
        cmd = New SqlCeCommand(_UpdateSQL, _Connection)
        cmd.Parameters.AddWithValue("@fullpath", TrimParam(pRow.FullPath, 1000))
        cmd.Parameters.AddWithValue("@filename", TrimParam(pRow.FileName, 500))
        cmd.Parameters.AddWithValue("@filesize", pRow.FileSize)
        cmd.Parameters.AddWithValue("@path", pRow.Path)
        cmd.Parameters.AddWithValue("@md5", pRow.MD5)
        cmd.Parameters.AddWithValue("@IsValid", pRow.IsValid)
        cmd.Parameters.AddWithValue("@FileFormat", pRow.FileFormat)
        cmd.Parameters.AddWithValue("@OutlineType", pRow.OutlineType)
        cmd.Parameters.AddWithValue("@FaceName", TrimParam(pRow.FaceName, 300))
        cmd.Parameters.AddWithValue("@FontFamily", TrimParam(pRow.FontFamily, 300))
        cmd.Parameters.AddWithValue("@FullFamilyName", TrimParam(pRow.FullFamilyName, 300))
        cmd.Parameters.AddWithValue("@FontSubFamily", TrimParam(pRow.FontSubFamily, 300))
        cmd.Parameters.AddWithValue("@PostscriptName", TrimParam(pRow.PostscriptName, 300))
        cmd.Parameters.AddWithValue("@IsRegular", IIf(pRow.IsRegular.HasValue = False, DBNull.Value, pRow.IsRegular))
        cmd.Parameters.AddWithValue("@IsBold", IIf(pRow.IsBold.HasValue = False, DBNull.Value, pRow.IsBold))
        cmd.Parameters.AddWithValue("@IsItalic", IIf(pRow.IsItalic.HasValue = False, DBNull.Value, pRow.IsItalic))
        cmd.Parameters.AddWithValue("@IsStrikeout", IIf(pRow.IsStrikeout.HasValue = False, DBNull.Value, pRow.IsStrikeout))
        cmd.Parameters.AddWithValue("@isUnderline", IIf(pRow.IsUnderline.HasValue = False, DBNull.Value, pRow.IsUnderline))
        cmd.Parameters.AddWithValue("@Weight", pRow.Weight)
        cmd.Parameters.AddWithValue("@Embedding", pRow.Embedding)
        cmd.Parameters.AddWithValue("@PanoseFamily", pRow.PanoseFamily)
        cmd.Parameters.AddWithValue("@PanoseSerif", pRow.PanoseSerif)
        cmd.Parameters.AddWithValue("@PanoseWeight", pRow.PanoseWeight)
        cmd.Parameters.AddWithValue("@PanoseProportion", pRow.PanoseProportion)
        cmd.Parameters.AddWithValue("@PanoseContrast", pRow.PanoseContrast)
        cmd.Parameters.AddWithValue("@PanoseStroke", pRow.PanoseStroke)
        cmd.Parameters.AddWithValue("@PanoseArmStyle", pRow.PanoseArmStyle)
        cmd.Parameters.AddWithValue("@PanoseLetterForm", pRow.PanoseLetterForm)
        cmd.Parameters.AddWithValue("@PanoseMidline", pRow.PanoseMidline)
        cmd.Parameters.AddWithValue("@PanoseXHeight", pRow.PanoseXHeight)
        cmd.Parameters.AddWithValue("@Description", pRow.Description)
        cmd.Parameters.AddWithValue("@Author", TrimParam(pRow.Author, 500))
        cmd.Parameters.AddWithValue("@AuthorURL", TrimParam(pRow.AuthorURL, 500))
        cmd.Parameters.AddWithValue("@VendorCode", TrimParam(pRow.VendorCode, 20))
        cmd.Parameters.AddWithValue("@Vendor", TrimParam(pRow.Vendor, 500))
        cmd.Parameters.AddWithValue("@VendorURL", TrimParam(pRow.VendorURL, 500))
        cmd.Parameters.AddWithValue("@Designer", TrimParam(pRow.Designer, 500))
        cmd.Parameters.AddWithValue("@DesignerURL", TrimParam(pRow.DesignerURL, 500))

        cmd.Parameters.AddWithValue("@Copyright", pRow.Copyright)
        cmd.Parameters.AddWithValue("@Trademark", pRow.Trademark)
        cmd.Parameters.AddWithValue("@License", pRow.License)
        cmd.Parameters.AddWithValue("@LicenseURL", TrimParam(pRow.LicenseURL, 500))

        cmd.Parameters.AddWithValue("@Version", TrimParam(pRow.Version, 500))
        cmd.Parameters.AddWithValue("@SampleText", pRow.SampleText)

        ' Same rule as in the insert: stamps earlier than the SQL minimum date are written as
        ' NULL.
        If pRow.FileStamp < _SQlMinDate Then
            cmd.Parameters.AddWithValue("@FileStamp", DBNull.Value)
        Else
            cmd.Parameters.AddWithValue("@FileStamp", pRow.FileStamp)
        End If

        cmd.Parameters.AddWithValue("@stamp", Now)
        cmd.Parameters.AddWithValue("@id", pRow.ID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            sError = "mUpdateRecord() error" & vbCrLf
            sError &= "pRow.FileStamp=" & pRow.FileStamp.ToString("g") & vbCrLf
            sError &= vbCrLf
            sError &= ex.Message
            MsgBox(sError)
        End Try
        cmd = Nothing
        Return True
    End Function
#Region "** database **"
    ''' <summary>
    ''' Needs _ConnectionString to be built first. A connection that is still open is kept, so
    ''' none is left open behind a new one, and a command running on it elsewhere is not cut off.
    ''' </summary>
    Public Sub mOpenConnection()
        If _IsConnectionOpen Then Exit Sub
        _Connection = New SqlCeConnection(_ConnectionString)
        _Connection.Open()
        _IsConnectionOpen = True
    End Sub
    ''' <summary>
    ''' Same as mCloseConnection, but it also drops _Command. Afterwards, mOpenConnection has to run
    ''' before any method that uses _Connection directly.
    ''' </summary>
    Public Sub mCloseAll()
        _Command = Nothing
        If _Connection IsNot Nothing Then
            _Connection.Close()
        End If
        _Connection = Nothing
        _IsConnectionOpen = False
    End Sub
    Public Sub mCloseConnection()
        If _Connection IsNot Nothing Then
            _Connection.Close()
        End If
        _Connection = Nothing
        _IsConnectionOpen = False
    End Sub
    Public Sub mCloseCommand()
        _Command = Nothing
    End Sub
    ''' <summary>
    ''' Deletes index rows whose font file no longer exists. Only files on drives in _FixedDriveList
    ''' are checked. Rows on removable, network or unready drives are kept, because a missing file
    ''' there may only mean the drive is absent. A second command on the same connection does the
    ''' deletes while the reader is still walking the table.
    ''' </summary>
    Public Sub mCleanUpDatabase()
        Dim sSQL As String = ""
        Dim dr As SqlCeDataReader = Nothing
        Dim cmd As SqlCeCommand = Nothing
        Dim ce As SqlCeCommand = Nothing
        Dim iID As Integer = 0
        Dim sDrive As String = ""
        Dim sFullPath As String = ""
        Dim bValid As Boolean = False

        mOpenConnection()

        sSQL = "SELECT id, fullpath FROM fontfile"
        cmd = New SqlCeCommand(sSQL, _Connection)
        ce = New SqlCeCommand
        ce.Connection = _Connection

        dr = cmd.ExecuteReader
        While dr.Read = True
            bValid = False
            iID = dr.GetInt32(0)
            sFullPath = dr.GetString(1)
            sDrive = GetDriveFromFile(sFullPath)
            ' IndexOf compares exactly, including case, against the upper-case drive names
            ' gathered in mBuildFixedDriveList.
            bValid = _FixedDriveList.IndexOf(sDrive) > -1
            If bValid = True Then
                If System.IO.File.Exists(sFullPath) = False Then
                    ' The id comes from the table as an Int32, so formatting it into the SQL
                    ' produces a plain number.
                    sSQL = String.Format("DELETE FROM fontfile WHERE id={0}", iID)
                    ce.CommandText = sSQL
                    ce.ExecuteNonQuery()
                End If
            End If
        End While
        CloseDataReader(dr)
        cmd = Nothing
        ce = Nothing
    End Sub
    Public Sub mOpenLog()
        Dim sSQL As String = ""
        Dim cmd As SqlCeCommand = Nothing
        mOpenConnection()
        sSQL = "INSERT INTO runlog (start) VALUES (GETDATE())"
        cmd = New SqlCeCommand(sSQL, _Connection)
        cmd.ExecuteNonQuery()

        cmd.CommandText = "SELECT @@identity"
        _LogID = CInt(cmd.ExecuteScalar)
    End Sub
    ''' <summary>
    ''' Finishes the run record started by mOpenLog. It stores the stop time and counts, then
    ''' computes the duration in a separate statement, because the stop time must be saved before
    ''' DATEDIFF can read it. For example, a start of 10:00:00 and a stop of 10:02:30 give diff 150,
    ''' which becomes _ExecutionTime.
    ''' </summary>
    Public Sub mCloseLog(pFileCount As Integer, pNewFiles As Integer, pUpdatedFiles As Integer)
        Dim sSQL As String = ""
        Dim cmd As SqlCeCommand = Nothing
        mOpenConnection()
        sSQL = "UPDATE runlog SET "
        sSQL &= "stop=GETDATE(), "
        sSQL &= "filecount=@filecount,"
        sSQL &= "newfiles=@newfiles,"
        sSQL &= "updatedfiles=@updatedfiles "
        sSQL &= "WHERE id=@id"
        cmd = New SqlCeCommand(sSQL, _Connection)
        cmd.Parameters.AddWithValue("@filecount", pFileCount)
        cmd.Parameters.AddWithValue("@newfiles", pNewFiles)
        cmd.Parameters.AddWithValue("@updatedfiles", pUpdatedFiles)
        cmd.Parameters.AddWithValue("@id", _LogID)
        ' Errors from the first two updates are ignored. The final SELECT is not guarded, so a
        ' failure there reaches the caller.
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        cmd.Parameters.Clear()
        ' DATEDIFF with second counts second boundaries crossed, so the result is a whole number
        ' of seconds.
        cmd.CommandText = "UPDATE runlog SET diff=DATEDIFF(second, start, stop) WHERE id=@id"
        cmd.Parameters.AddWithValue("@id", _LogID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        cmd.Parameters.Clear()
        cmd.CommandText = "SELECT diff FROM runlog WHERE id=@id"
        cmd.Parameters.AddWithValue("@id", _LogID)
        _ExecutionTime = CDec(cmd.ExecuteScalar)
    End Sub
    ''' <summary>
    ''' Creates the database and its tables only when the file is missing. An existing file is used
    ''' as it is, without checking its schema.
    ''' </summary>
    Public Sub mInitDatabase()
        Dim bExists As Boolean = False

        AddToTextLog("cFontIndex.mInitDatabase() - Start")
        mBuildConnectionString()
        AddToTextLog("cFontIndex.mInitDatabase() - _ConnectionString=" & _ConnectionString)

        bExists = mDatabaseExists()
        AddToTextLog("cFontIndex.mInitDatabase() - bDatabaseExists=" & bExists)

        If bExists = False Then
            mBuildDatabase()
            mBuildTables()
        End If
        AddToTextLog("cFontIndex.mInitDatabase() - End")
    End Sub
    ''' <summary>
    ''' Creates the empty database file at the connection string's path. A failure is only written
    ''' to the text log, so the error shows up later, when the tables or the connection are opened.
    ''' </summary>
    Private Sub mBuildDatabase()
        Dim engine As SqlCeEngine = Nothing
        AddToTextLog("cFontIndex.mBuildDatabase() - Start")
        AddToTextLog("cFontIndex.mBuildDatabase() - _ConnectionString=" & _ConnectionString)

        Try
            engine = New SqlCeEngine(_ConnectionString)
            engine.CreateDatabase()
            engine = Nothing
        Catch ex As Exception
            AddToTextLog("cFontIndex.mBuildDatabase() - Error")
            AddToTextLog("cFontIndex.mBuildDatabase() - " & ex.Message)
        End Try
        AddToTextLog("cFontIndex.mBuildDatabase() - End")
    End Sub
    ''' <summary>
    ''' Removes every font row on a separate connection of its own, then reseeds the id column so
    ''' the next inserted row gets id 1 again. The drive, setting and runlog tables are not touched.
    ''' </summary>
    Public Sub mEmptyFontfileTable()
        Dim conn As SqlCeConnection = Nothing
        Dim cmd As SqlCeCommand = Nothing
        Dim sSQL As String = ""
        conn = New SqlCeConnection(_ConnectionString)
        conn.Open()
        cmd = New SqlCeCommand
        cmd.Connection = conn

        sSQL = "DELETE FROM fontfile"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        ' Without this reseed, new ids would continue from the highest id used before the delete.
        sSQL = "ALTER TABLE fontfile ALTER COLUMN id IDENTITY (1,1)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        cmd = Nothing
        conn.Close()
        conn = Nothing
    End Sub
    ''' <summary>
    ''' Creates all tables and indexes on a separate connection that is closed at the end.
    ''' Statements run one after another, and any failure throws out of the method at that point.
    ''' </summary>
    Private Sub mBuildTables()
        Dim conn As SqlCeConnection = Nothing
        Dim cmd As SqlCeCommand = Nothing
        Dim sSQL As String = ""

        AddToTextLog("cFontIndex.mBuildTables() - Start")


        conn = New SqlCeConnection(_ConnectionString)
        conn.Open()
        cmd = New SqlCeCommand
        cmd.Connection = conn

        'DRIVE TABLE
        AddToTextLog("cFontIndex.mBuildTables() - CREATE TABLE drive")
        sSQL = "CREATE TABLE drive "
        sSQL &= "("
        ' Three characters fit a drive name such as "c:\". InsertDriveRecord and
        ' GetLastIndexDateForDrive store and search it in lower case.
        sSQL &= "[id] int identity(1,1) NOT NULL PRIMARY KEY, "
        sSQL &= "[drive] nvarchar (3) NULL, "
        sSQL &= "[lastindex] datetime  NULL "
        sSQL &= ")"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        'FONTFILE TABLE
        AddToTextLog("cFontIndex.mBuildTables() - CREATE TABLE fontfile")
        sSQL = "CREATE TABLE fontfile "
        sSQL &= "("
        sSQL &= "[id] int identity(1,1) NOT NULL PRIMARY KEY, "

        sSQL &= "[FullPath] nvarchar (2000) NULL, "
        sSQL &= "[FileName] nvarchar (500) NULL, "
        sSQL &= "[FileSize] int NULL, "
        sSQL &= "[Path] nvarchar (2000) NULL, "
        ' Thirty-two characters fit an MD5 hash written as hexadecimal text.
        sSQL &= "[md5] nvarchar (32) NULL, "
        sSQL &= "[IsValid] integer NULL, "

        sSQL &= "[FileFormat] int NULL, "
        sSQL &= "[OutlineType] int NULL, "

        sSQL &= "[FaceName] nvarchar (300) NULL, "
        sSQL &= "[FontFamily] nvarchar (300) NULL, "
        sSQL &= "[FullFamilyName] nvarchar (300) NULL, "
        sSQL &= "[FontSubFamily] nvarchar (300) NULL, "
        sSQL &= "[PostscriptName] nvarchar (300) NULL, "

        sSQL &= "[IsRegular] bit NULL, "
        sSQL &= "[IsBold] bit NULL, "
        sSQL &= "[IsItalic] bit NULL, "
        sSQL &= "[IsStrikeout] bit NULL, "
        sSQL &= "[IsUnderline] bit NULL, "

        sSQL &= "[Weight] int NULL, "
        sSQL &= "[Embedding] int NULL, "

        sSQL &= "[PanoseFamily] int NULL, "
        sSQL &= "[PanoseSerif] int NULL, "
        sSQL &= "[PanoseWeight] int NULL, "
        sSQL &= "[PanoseProportion] int NULL, "
        sSQL &= "[PanoseContrast] int NULL, "
        sSQL &= "[PanoseStroke] int NULL, "
        sSQL &= "[PanoseArmStyle] int NULL, "
        sSQL &= "[PanoseLetterForm] int NULL, "
        sSQL &= "[PanoseMidline] int NULL, "
        sSQL &= "[PanoseXHeight] int NULL, "

        sSQL &= "[Description] ntext NULL, "

        sSQL &= "[Author] nvarchar (500) NULL, "
        sSQL &= "[AuthorURL] nvarchar (500) NULL, "

        sSQL &= "[VendorCode] nvarchar (20) NULL, "
        sSQL &= "[Vendor] nvarchar (500) NULL, "
        sSQL &= "[VendorURL] nvarchar (500) NULL, "

        sSQL &= "[Designer] nvarchar (500) NULL, "
        sSQL &= "[DesignerURL] nvarchar (500) NULL, "

        sSQL &= "[Copyright] ntext NULL, "
        sSQL &= "[Trademark] ntext NULL, "
        sSQL &= "[License] ntext NULL, "
        sSQL &= "[LicenseURL] nvarchar (500) NULL, "

        sSQL &= "[Version] nvarchar (500) NULL, "

        sSQL &= "[SampleText] ntext NULL, "

        sSQL &= "[filestamp] datetime NULL, "
        sSQL &= "[stamp] datetime NULL"
        sSQL &= ")"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        'ndx
        AddToTextLog("cFontIndex.mBuildTables() - Creating fontfile indexes")
        ' Lookups by full path in mFind, mDeleteRecordByFileName and mRenameRecordByFilename
        ' filter on this column.
        sSQL = "CREATE INDEX ixFullPath ON fontfile (fullpath ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixPath ON fontfile (path ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixFullFamilyName ON fontfile (fullfamilyname ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixFaceName ON fontfile (facename ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixFontFamily ON fontfile (fontfamily ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixFullPathMD5 ON fontfile (fullpath ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixFilename ON fontfile (vendor ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixVendor ON fontfile (vendor ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixAuthor ON fontfile (author ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixDesigner ON fontfile (designer ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixFileFormat ON fontfile (fileformat ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixIsRegular ON fontfile (isregular ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixIsBold ON fontfile (isbold ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixIsItalic ON fontfile (isItalic ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixIsUnderline ON fontfile (isUnderline ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixIsStrikeout ON fontfile (isStrikeout ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        sSQL = "CREATE INDEX ixEmbedding ON fontfile (isStrikeout ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        sSQL = "CREATE INDEX ixIsValid ON fontfile (isValid ASC, md5 ASC)"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        'SETTING TABLE
        AddToTextLog("cFontIndex.mBuildTables() - CREATE TABLE setting")
        ' Holds a single row, which pLastFullIndex reads as the first row and writes as id 1.
        sSQL = "CREATE TABLE setting "
        sSQL &= "("
        sSQL &= "[id] int identity(1,1) NOT NULL, "
        sSQL &= "[LastFullIndex] datetime NULL "
        sSQL &= ")"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()
        ' The seeded date is the same as the default of _LastFullIndex, so a new database and a
        ' fresh instance start from the same value.
        sSQL = "INSERT INTO setting (LastFullIndex) VALUES ('1/1/2000') "
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        'RUNLOG TABLE
        AddToTextLog("cFontIndex.mBuildTables() - CREATE TABLE runlog")
        ' One row per indexing run. mOpenLog inserts start, and mCloseLog fills stop, the counts
        ' and diff.
        sSQL = "CREATE TABLE runlog "
        sSQL &= "("
        sSQL &= "[id] int identity(1,1) NOT NULL, "
        sSQL &= "[start] datetime NULL, "
        sSQL &= "[stop] datetime NULL, "
        sSQL &= "[diff] int NULL, "
        sSQL &= "[filecount] int NULL, "
        sSQL &= "[newfiles] int NULL, "
        sSQL &= "[updatedfiles] int NULL "
        sSQL &= ")"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        'ERROR TABLE
        AddToTextLog("cFontIndex.mBuildTables() - CREATE TABLE error")
        sSQL = "CREATE TABLE error "
        sSQL &= "("
        sSQL &= "[id] int identity(1,1) NOT NULL, "
        sSQL &= "[error] nvarchar (500) NOT NULL, "
        sSQL &= "[detail] ntext NOT NULL, "
        sSQL &= "[stamp] datetime NULL "
        sSQL &= ")"
        cmd.CommandText = sSQL
        cmd.ExecuteNonQuery()

        cmd = Nothing
        conn.Close()
        conn = Nothing
        AddToTextLog("cFontIndex.mBuildTables() - End")
    End Sub
    ''' <summary>
    ''' Places the database under the machine-wide common application data folder, in a subfolder
    ''' named by the code, and creates that subfolder if needed. The same path is produced on every
    ''' call, so calling it again only rebuilds the same strings.
    ''' </summary>
    Private Sub mBuildConnectionString()
        Dim sAppName As String = "Printer's Apprentice"
        ' The doubled quotes put quote marks around the path inside the connection string, so a
        ' path containing spaces or semicolons is still read as one value.
        Dim sConnectionStringTemplate As String = "DataSource=""{0}""; Max Database Size=4091;"
        Dim sDataPath As String = ""
        Dim sDBFileName As String = "lorsarex.sdf"
        sDataPath = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), sAppName)

        If System.IO.Directory.Exists(sDataPath) = False Then
            System.IO.Directory.CreateDirectory(sDataPath)
        End If
        _IndexFile = System.IO.Path.Combine(sDataPath, sDBFileName)

        _ConnectionString = String.Format(sConnectionStringTemplate, _IndexFile)
    End Sub

    ''' <summary>
    ''' Returns "" for NULL and trims the value otherwise. The column must hold text, or GetString
    ''' throws.
    ''' </summary>
    Private Function GetStringValue(pDR As SqlCeDataReader, pField As String) As String
        Dim s As String = ""
        If IsDBNull(pDR.GetValue(pDR.GetOrdinal(pField))) = False Then
            s = pDR.GetString(pDR.GetOrdinal(pField))
        End If
        s = Trim(s)
        Return s
    End Function
    ''' <summary>
    ''' Returns 0 for NULL. GetInt32 needs an int column, which every integer column created in
    ''' mBuildTables is.
    ''' </summary>
    Private Function GetIntegerValue(pDR As SqlCeDataReader, pField As String) As Integer
        Dim i As Integer = 0
        If IsDBNull(pDR.GetValue(pDR.GetOrdinal(pField))) = False Then
            i = pDR.GetInt32(pDR.GetOrdinal(pField))
        End If
        Return i
    End Function
    ''' <summary>
    ''' Returns DateTime.MinValue for NULL, which the insert and update methods later turn back into
    ''' NULL through the SQL minimum date check.
    ''' </summary>
    Public Function GetDateValue(pDR As SqlCeDataReader, pField As String) As DateTime
        Dim d As Date = Nothing

        If IsDBNull(pDR.GetValue(pDR.GetOrdinal(pField))) = False Then
            d = pDR.GetDateTime(pDR.GetOrdinal(pField))
        End If
        Return d
    End Function
    ''' <summary>
    ''' Returns False for NULL, so a flag stored as unknown reads back the same as False.
    ''' </summary>
    Public Function GetBooleanValue(pDR As SqlCeDataReader, pField As String) As Boolean
        Dim b As Boolean = False
        If IsDBNull(pDR.GetValue(pDR.GetOrdinal(pField))) = False Then
            b = pDR.GetBoolean(pDR.GetOrdinal(pField))
        End If
        Return b
    End Function
    ''' <summary>
    ''' Builds the INSERT text once and keeps it in _SQLInsertCommand, so later calls return the
    ''' cached string. Its placeholders must stay in step with the parameters added in
    ''' mInsertRecord.
    ''' </summary>
    Private Function GetInsertCommand() As String
        Dim sb As New System.Text.StringBuilder
        Dim s As String = ""
        If _SQLInsertCommand.Length = 0 Then
            sb.Append("INSERT INTO fontfile (")
            sb.Append("FullPath, FileName, FileSize, Path, md5, IsValid, ")

            sb.Append("FileFormat, OutlineType, ")

            sb.Append("FaceName, FontFamily, FullFamilyName, FontSubFamily, PostscriptName,  ")
            sb.Append("IsRegular, IsBold, IsItalic, IsStrikeout, IsUnderline, ")
            sb.Append("Weight, Embedding, ")
            sb.Append("PanoseFamily, PanoseSerif, PanoseWeight, PanoseProportion, ")
            sb.Append("PanoseContrast, PanoseStroke, PanoseArmStyle, ")
            sb.Append("PanoseLetterForm, PanoseMidline, PanoseXHeight, ")
            sb.Append("Description, Author, AuthorURL, ")
            sb.Append("VendorCode, Vendor, VendorURL, ")
            sb.Append("Designer, DesignerURL, ")
            sb.Append("Copyright, Trademark, License, LicenseURL, ")
            sb.Append("Version, SampleText, ")
            sb.Append("FileStamp, stamp ")
            sb.Append(") ")
            sb.Append("VALUES (")
            sb.Append("@FullPath, @FileName, @FileSize, @Path, @md5, @IsValid, ")
            sb.Append("@FileFormat, @OutlineType, ")
            sb.Append("@FaceName, @FontFamily, @FullFamilyName, @FontSubFamily, @PostscriptName,  ")
            sb.Append("@IsRegular, @IsBold, @IsItalic, @IsStrikeout, @IsUnderline, ")
            sb.Append("@Weight, @Embedding,")
            sb.Append("@PanoseFamily, @PanoseSerif, @PanoseWeight, @PanoseProportion, ")
            sb.Append("@PanoseContrast, @PanoseStroke, @PanoseArmStyle, ")
            sb.Append("@PanoseLetterForm, @PanoseMidline, @PanoseXHeight, ")
            sb.Append("@Description, @Author, @AuthorURL, ")
            sb.Append("@VendorCode, @Vendor, @VendorURL, ")
            sb.Append("@Designer, @DesignerURL, ")
            sb.Append("@Copyright, @Trademark, @License, @LicenseURL, ")
            sb.Append("@Version, @SampleText, ")
            sb.Append("@FileStamp, @stamp ")
            sb.Append(")")
            _SQLInsertCommand = sb.ToString
            s = sb.ToString
        Else
            s = _SQLInsertCommand
        End If
        Return s
    End Function
    ''' <summary>
    ''' Cached the same way as the insert text. id is listed first because ReadRow reads it by
    ''' position 0.
    ''' </summary>
    Private Function GetFindByFullPathCommand() As String
        Dim sb As New System.Text.StringBuilder
        Dim s As String = ""
        If _SQLFindByFullPathCommand.Length = 0 Then
            sb.Append("SELECT id, FullPath, FileName, FileSize, md5, IsValid, ")
            sb.Append("FileFormat, OutlineType, ")
            sb.Append("FaceName, FontFamily, FullFamilyName, FontSubFamily, PostscriptName, ")
            sb.Append("IsRegular, IsBold, IsItalic, IsStrikeout, IsUnderline, ")
            sb.Append("Weight, Embedding, ")
            sb.Append("PanoseFamily, PanoseSerif, PanoseWeight, PanoseProportion, ")
            sb.Append("PanoseContrast, PanoseStroke, PanoseArmStyle, ")
            sb.Append("PanoseLetterForm, PanoseMidline, PanoseXHeight, ")
            sb.Append("Description, ")
            sb.Append("Author, AuthorURL, ")
            sb.Append("VendorCode, Vendor, VendorURL, ")
            sb.Append("Designer, DesignerURL, ")
            sb.Append("Copyright, Trademark, ")
            sb.Append("License, LicenseURL, ")
            sb.Append("Version, SampleText, ")
            sb.Append("FileStamp, Stamp ")
            sb.Append("FROM fontfile ")
            sb.Append("WHERE fullpath = @fullpath")
            _SQLFindByFullPathCommand = sb.ToString
            s = sb.ToString
        Else
            s = _SQLFindByFullPathCommand
        End If
        Return s
    End Function
    ''' <summary>
    ''' Rebuilt on every call and never cached, because mFind appends a different WHERE clause each
    ''' time. AppendLine ends the text with a line break, which separates FROM from the clause that
    ''' follows.
    ''' </summary>
    Private Function GetSelectCommand() As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("SELECT id, FullPath, FileName, FileSize, md5, IsValid, ")
        sb.AppendLine("FileFormat, OutlineType, ")
        sb.AppendLine("FaceName, FontFamily, FullFamilyName, FontSubFamily, PostscriptName, ")
        sb.AppendLine("IsRegular, IsBold, IsItalic, IsStrikeout, IsUnderline, ")
        sb.AppendLine("Weight, Embedding, ")
        sb.AppendLine("PanoseFamily, PanoseSerif, PanoseWeight, PanoseProportion, ")
        sb.AppendLine("PanoseContrast, PanoseStroke, PanoseArmStyle, ")
        sb.AppendLine("PanoseLetterForm, PanoseMidline, PanoseXHeight, ")
        sb.AppendLine("Description, ")
        sb.AppendLine("Author, AuthorURL, ")
        sb.AppendLine("VendorCode, Vendor, VendorURL, ")
        sb.AppendLine("Designer, DesignerURL, ")
        sb.AppendLine("Copyright, Trademark, ")
        sb.AppendLine("License, LicenseURL, ")
        sb.AppendLine("Version, SampleText, ")
        sb.AppendLine("FileStamp, Stamp ")
        sb.AppendLine("FROM fontfile ")

        Return sb.ToString

    End Function
    Private Function GetUpdateCommand() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("UPDATE fontfile SET ")
        sb.Append("fullpath=@fullpath, ")
        sb.Append("filename=@filename, ")
        sb.Append("filesize=@filesize, ")
        sb.Append("path=@path, ")
        sb.Append("md5=@md5, ")
        sb.Append("IsValid=@IsValid, ")
        sb.Append("FileFormat=@FileFormat, ")
        sb.Append("OutlineType=@OutlineType, ")
        sb.Append("FaceName=@FaceName, ")
        sb.Append("FontFamily=@FontFamily, ")
        sb.Append("FullFamilyName=@FullFamilyName, ")
        sb.Append("FontSubFamily=@FontSubFamily, ")
        sb.Append("PostscriptName=@PostscriptName, ")
        sb.Append("IsRegular=@IsRegular, ")
        sb.Append("IsBold=@IsBold, ")
        sb.Append("IsItalic=@IsItalic, ")
        sb.Append("IsStrikeout=@IsStrikeout, ")
        sb.Append("IsUnderline=@IsUnderline, ")
        sb.Append("Weight=@Weight, ")
        sb.Append("Embedding=@Embedding, ")
        sb.Append("PanoseFamily=@PanoseFamily, ")
        sb.Append("PanoseSerif=@PanoseSerif, ")
        sb.Append("PanoseWeight=@PanoseWeight, ")
        sb.Append("PanoseProportion=@PanoseProportion, ")
        sb.Append("PanoseContrast=@PanoseContrast, ")
        sb.Append("PanoseStroke=@PanoseStroke, ")
        sb.Append("PanoseArmStyle=@PanoseArmStyle, ")
        sb.Append("PanoseLetterForm=@PanoseLetterForm, ")
        sb.Append("PanoseMidline=@PanoseMidline, ")
        sb.Append("PanoseXHeight=@PanoseXHeight, ")
        sb.Append("Description=@Description, ")
        sb.Append("Author=@Author, ")
        sb.Append("AuthorURL=@AuthorURL, ")
        sb.Append("VendorCode=@VendorCode, ")
        sb.Append("Vendor=@Vendor, ")
        sb.Append("VendorURL=@VendorURL, ")
        sb.Append("Designer=@Designer, ")
        sb.Append("DesignerURL=@DesignerURL, ")
        sb.Append("Copyright=@Copyright, ")
        sb.Append("Trademark=@Trademark, ")
        sb.Append("License=@License, ")
        sb.Append("LicenseURL=@LicenseURL, ")
        sb.Append("Version=@Version, ")
        sb.Append("SampleText=@SampleText, ")
        sb.Append("FileStamp=@FileStamp, ")
        sb.Append("stamp=@stamp ")
        sb.Append("WHERE id=@id")
        Return sb.ToString
    End Function
#End Region
    ''' <summary>
    ''' ByRef lets it clear the caller's variable. It allows Nothing, which covers readers never
    ''' opened because ExecuteReader threw.
    ''' </summary>
    Private Sub CloseDataReader(ByRef pDR As SqlCeDataReader)
        If pDR IsNot Nothing Then
            pDR.Close()
        End If
        pDR = Nothing
    End Sub
    ''' <summary>
    ''' Counts exact, case-sensitive matches of one character. For example, ("%sans%", "%"c) gives
    ''' 2, and an empty string gives 0.
    ''' </summary>
    Public Function CountCharacter(pString As String, pChar As Char) As Integer
        Dim iCount As Integer = 0
        For Each c As Char In pString
            If c = pChar Then
                iCount += 1
            End If
        Next
        Return iCount
    End Function
    ''' <summary>
    ''' Writes only when logging was on at construction, the only case in which _Logger was created.
    ''' </summary>
    Private Sub AddToTextLog(pMessage As String)
        If _LogActivity = True Then
            _Logger.WriteLine(pMessage, False)
        End If
    End Sub
End Class
