' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which runs only on Windows.
' Only the members the font index calls; the work is handed on to SQLite through Mono.Data.Sqlite,
' so the index file (lorsarex.sdf) is an SQLite database. Translate holds every change of the
' SQL Server Compact dialect that SQLite reads otherwise.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend Inner As SqliteConnection

        Public Sub New(ByVal pConnectionString As String)
            ' "DataSource=""file""; Max Database Size=4091;" keeps only the file.
            Dim m As Match = Regex.Match(pConnectionString, "Data\s*Source\s*=\s*""?([^"";]*)", RegexOptions.IgnoreCase)
            ' Only the file named by Data Source is kept, and other keywords such as Max Database
            ' Size or a password are dropped, while SQL Server Compact applies them.
            Inner = New SqliteConnection("Data Source=" & m.Groups(1).Value & ";Version=3;")
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class SqlCeEngine
        Private _ConnectionString As String

        Public Sub New(ByVal pConnectionString As String)
            _ConnectionString = pConnectionString
        End Sub

        ''' <summary>
        ''' Opening a connection creates the empty file.
        ''' </summary>
        Public Sub CreateDatabase()
            Dim conn As New SqlCeConnection(_ConnectionString)
            ' A file that already exists is simply opened here without error, while SQL Server
            ' Compact's CreateDatabase throws when the file already exists.
            conn.Open()
            conn.Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal pName As String, ByVal pValue As Object)
            ParameterName = pName
            Value = pValue
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits List(Of SqlCeParameter)

        Public Function AddWithValue(ByVal pName As String, ByVal pValue As Object) As SqlCeParameter
            Dim p As New SqlCeParameter(pName, pValue)
            Add(p)
            Return p
        End Function
    End Class

    Public Class SqlCeCommand
        Public Property Connection As SqlCeConnection
        Public Property CommandText As String = ""
        ''' <summary>
        ''' Build never reads this, so every command runs as SQL text, while SQL Server Compact also
        ''' runs TableDirect commands.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal pCommandText As String, ByVal pConnection As SqlCeConnection)
            CommandText = pCommandText
            Connection = pConnection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Build.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Build.ExecuteScalar()
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Build.ExecuteReader())
        End Function

        Private Function Build() As SqliteCommand
            Dim cmd As New SqliteCommand(Translate(CommandText), Connection.Inner)
            For Each p As SqlCeParameter In Parameters
                Dim v As Object = p.Value
                ' SQL Server reads "True"/"False" as a bit and an enum as its number.
                If TypeOf v Is String AndAlso (v = "True" OrElse v = "False") Then v = CBool(v)
                If TypeOf v Is [Enum] Then v = Convert.ToInt64(v)
                cmd.Parameters.Add(New SqliteParameter(p.ParameterName, If(v, DBNull.Value)))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' SQL Server Compact to SQLite: TOP n, @@identity, GETDATE, DATEDIFF in seconds, IDENTITY
        ''' columns and their reseed, text collation and m/d/yyyy date literals.
        ''' </summary>
        Friend Shared Function Translate(ByVal pSQL As String) As String
            Dim s As String = pSQL
            s = Regex.Replace(s, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", "SELECT $2 LIMIT $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "@@identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "GETDATE\(\)", "strftime('%Y-%m-%d %H:%M:%S','now','localtime')", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "DATEDIFF\(second,\s*(\w+),\s*(\w+)\)", "(strftime('%s',$2)-strftime('%s',$1))", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bint\s+identity\s*\(1,1\)\s+NOT NULL(\s+PRIMARY KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "^ALTER TABLE (\w+) ALTER COLUMN \w+ IDENTITY\s*\(1,1\)$", "DELETE FROM sqlite_sequence WHERE name='$1'", RegexOptions.IgnoreCase)
            ' Text compares without regard to case, as in SQL Server Compact.
            s = Regex.Replace(s, "\b(nvarchar\s*\(\d+\)|ntext)", "$1 COLLATE NOCASE", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "'(\d{1,2})/(\d{1,2})/(\d{4})'", Function(m) String.Format("'{0}-{1:00}-{2:00}'", m.Groups(3).Value, CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)))
            Return s
        End Function
    End Class

    Public Class SqlCeDataReader
        Private _Inner As SqliteDataReader

        Friend Sub New(ByVal pInner As SqliteDataReader)
            _Inner = pInner
        End Sub

        Public Function Read() As Boolean
            Return _Inner.Read()
        End Function

        Public Sub Close()
            _Inner.Close()
        End Sub

        Public Function GetOrdinal(ByVal pName As String) As Integer
            Return _Inner.GetOrdinal(pName)
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return _Inner.GetValue(i)
        End Function

        Public Function GetString(ByVal i As Integer) As String
            Return _Inner.GetString(i)
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer
            Return _Inner.GetInt32(i)
        End Function

        Public Function GetDateTime(ByVal i As Integer) As Date
            Return _Inner.GetDateTime(i)
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean
            Return _Inner.GetBoolean(i)
        End Function

        Default Public ReadOnly Property Item(ByVal pName As String) As Object
            Get
                Return _Inner(pName)
            End Get
        End Property
    End Class

End Namespace
