' SQL Server stand-in: the System.Data.OleDb members that the program calls, for Mono, which has no
' OleDb, on machines where no SQL Server can be had. The work is handed to SQLite (Mono.Data.Sqlite):
' the connection string's Data Source names a folder, which is the server; Initial Catalog names the
' database <name>.db in it, and master is the server itself. SQL Server's catalog (sysobjects,
' syscolumns, systypes, sysproperties) and the system procedures sp_databases, sp_pkeys and sp_fkeys
' are computed from the open database. Credentials are not checked.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits DbException

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class OleDbConnection
        ' SQL Server's type names, with the length a column of that type has when it declares none.
        ' A column is typed by the first word of its declared type, and "IDENTITY" in it makes an
        ' identity column, e.g. "nvarchar(40)" or "int IDENTITY(1,1)".
        Private Const Catalog As String =
            "CREATE TEMP VIEW sysobjects AS SELECT rowid AS id, name, " &
            "CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype FROM main.sqlite_master " &
            "WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!';" &
            "CREATE TEMP VIEW systypes(name, xtype, status, xusertype, prec) AS VALUES " &
            "('image', 34, 0, 34, 2147483647), ('text', 35, 0, 35, 2147483647), " &
            "('uniqueidentifier', 36, 0, 36, 16), ('tinyint', 48, 0, 48, 3), ('smallint', 52, 0, 52, 5), " &
            "('int', 56, 0, 56, 10), ('smalldatetime', 58, 0, 58, 16), ('real', 59, 0, 59, 7), " &
            "('money', 60, 0, 60, 19), ('datetime', 61, 0, 61, 23), ('float', 62, 0, 62, 15), " &
            "('ntext', 99, 0, 99, 1073741823), ('bit', 104, 0, 104, 1), ('decimal', 106, 0, 106, 18), " &
            "('numeric', 108, 0, 108, 18), ('smallmoney', 122, 0, 122, 10), ('bigint', 127, 0, 127, 19), " &
            "('varbinary', 165, 0, 165, 1), ('varchar', 167, 0, 167, 1), ('binary', 173, 0, 173, 1), " &
            "('char', 175, 0, 175, 1), ('timestamp', 189, 0, 189, 8), ('nvarchar', 231, 0, 231, 1), " &
            "('nchar', 239, 0, 239, 1);" &
            "CREATE TEMP VIEW syscolumns AS SELECT c.id, c.name, c.cid + 1 AS colid, c.cid + 1 AS colorder, " &
            "t.xtype, CASE WHEN substr(c.type, length(t.name) + 1, 1) = '(' " &
            "THEN CAST(substr(c.type, length(t.name) + 2) AS INTEGER) ELSE t.prec END AS prec, " &
            "1 - c.""notnull"" AS isnullable, CASE WHEN c.type LIKE '% identity%' THEN 1 ELSE 0 END AS colstat " &
            "FROM (SELECT o.id, p.cid, p.name, p.""notnull"", lower(trim(p.type)) AS type " &
            "FROM sysobjects o, pragma_table_info(o.name) p) c " &
            "JOIN systypes t ON c.type = t.name OR c.type LIKE t.name || '(%' OR c.type LIKE t.name || ' %';" &
            "CREATE TEMP VIEW sysproperties(id, smallid, name, value) AS SELECT 0, 0, '', '' WHERE 0;"

        Private ReadOnly settings As New DbConnectionStringBuilder()
        Friend Sqlite As SqliteConnection
        Friend Server As String
        Friend Database As String

        Public Sub New(ByVal connectionString As String)
            settings.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>
        ''' Opening a connection that is already open here just replaces the SQLite connection,
        ''' unlike OleDbConnection, which throws InvalidOperationException.
        ''' </summary>
        Public Sub Open()
            Server = CStr(settings("Data Source"))
            Database = CStr(settings("Initial Catalog"))
            If Not Directory.Exists(Server) Then
                Throw New OleDbException("SQL Server does not exist or access denied.")
            End If
            Dim file As String = ":memory:"
            If Not String.Equals(Database, "master", StringComparison.OrdinalIgnoreCase) Then
                file = Path.Combine(Server, Database & ".db")
                If Not IO.File.Exists(file) Then
                    Throw New OleDbException("Cannot open database """ & Database & """ requested by the login.")
                End If
            End If
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = file
            Sqlite = New SqliteConnection(builder.ConnectionString)
            Sqlite.Open()
            Using command As SqliteCommand = Sqlite.CreateCommand()
                command.CommandText = Catalog
                command.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Close()
                Sqlite = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbCommand
        ' The system procedures, with SQL Server's result columns in its order; @db is the database.
        Private Shared ReadOnly Procedures As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"sp_pkeys", "SELECT @db AS TABLE_QUALIFIER, 'dbo' AS TABLE_OWNER, o.name AS TABLE_NAME, " &
                "p.name AS COLUMN_NAME, p.pk AS KEY_SEQ, 'PK_' || o.name AS PK_NAME " &
                "FROM sysobjects o, pragma_table_info(o.name) p " &
                "WHERE o.xtype = 'U' AND o.name = @table_name AND p.pk > 0 ORDER BY p.pk"},
            {"sp_fkeys", "SELECT @db AS PKTABLE_QUALIFIER, 'dbo' AS PKTABLE_OWNER, f.""table"" AS PKTABLE_NAME, " &
                "f.""to"" AS PKCOLUMN_NAME, @db AS FKTABLE_QUALIFIER, 'dbo' AS FKTABLE_OWNER, " &
                "o.name AS FKTABLE_NAME, f.""from"" AS FKCOLUMN_NAME, f.seq + 1 AS KEY_SEQ " &
                "FROM sysobjects o, pragma_foreign_key_list(o.name) f " &
                "WHERE o.xtype = 'U' AND f.""table"" = @pktable_name COLLATE NOCASE ORDER BY o.name, f.seq"}
        }

        Private ReadOnly text As String
        Private ReadOnly connection As OleDbConnection
        Private ReadOnly parameterList As New OleDbParameterCollection()
        Public Property CommandType As CommandType = Data.CommandType.Text

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            text = commandText
            Me.connection = connection
        End Sub

        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return parameterList
            End Get
        End Property

        ''' <summary>
        ''' Nothing here checks that the connection is open. The real class throws
        ''' InvalidOperationException when it is not, while this stub fails inside Prepare on a null
        ''' Sqlite connection.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            If CommandType = Data.CommandType.StoredProcedure AndAlso
                String.Equals(text, "sp_databases", StringComparison.OrdinalIgnoreCase) Then
                Return New OleDbDataReader(Databases().CreateDataReader())
            End If
            Dim command As SqliteCommand = Prepare()
            Return New OleDbDataReader(command.ExecuteReader(), command)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Prepare()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ' sp_databases: each database file of the server folder, its size in kilobytes.
        Private Function Databases() As DataTable
            Dim table As New DataTable()
            table.Columns.Add("DATABASE_NAME", GetType(String))
            table.Columns.Add("DATABASE_SIZE", GetType(Integer))
            table.Columns.Add("REMARKS", GetType(String))
            For Each file As String In Directory.GetFiles(connection.Server, "*.db")
                table.Rows.Add(Path.GetFileNameWithoutExtension(file), CInt(New FileInfo(file).Length \ 1024), Nothing)
            Next
            Return table
        End Function

        ' T-SQL's TOP 100 PERCENT means all rows, as SQLite returns them; a ? is bound in order.
        Private Function Prepare() As SqliteCommand
            Dim command As SqliteCommand = connection.Sqlite.CreateCommand()
            If CommandType = Data.CommandType.StoredProcedure Then
                Dim sql As String = Nothing
                If Not Procedures.TryGetValue(text, sql) Then
                    Throw New OleDbException("Could not find stored procedure '" & text & "'.")
                End If
                command.CommandText = sql
                command.Parameters.AddWithValue("@db", connection.Database)
            Else
                command.CommandText = Regex.Replace(text, "\bTOP\s+100\s+PERCENT\b", "", RegexOptions.IgnoreCase)
            End If
            For Each parameter As KeyValuePair(Of String, Object) In parameterList.Values
                command.Parameters.AddWithValue(parameter.Key, parameter.Value)
            Next
            Return command
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of KeyValuePair(Of String, Object))

        Public Sub Add(ByVal name As String, ByVal value As Object)
            Values.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Add(name, value)
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly source As IDataReader
        Private ReadOnly command As IDisposable

        ' A command given is let go with the reader, so that closing the connection closes its file.
        Friend Sub New(ByVal source As IDataReader, Optional ByVal command As IDisposable = Nothing)
            Me.source = source
            Me.command = command
        End Sub

        Public Function Read() As Boolean
            Return source.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                For i As Integer = 0 To source.FieldCount - 1
                    If String.Equals(source.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then
                        Return source.GetValue(i)
                    End If
                Next
                Throw New IndexOutOfRangeException(name)
            End Get
        End Property

        ''' <summary>
        ''' Here CStr converts any value, such as a number, to text, unlike
        ''' OleDbDataReader.GetString, which throws InvalidCastException for a column that does not
        ''' hold a string.
        ''' </summary>
        Public Function GetString(ByVal i As Integer) As String
            Return CStr(source.GetValue(i))
        End Function

        Public Sub Close()
            source.Close()
            If command IsNot Nothing Then command.Dispose()
        End Sub
    End Class

End Namespace
