' Stand-in for System.Data.OleDb (Mono has none): the Jet/SQL Server connection of the program, kept in a SQLite
' file at the same path (Mono.Data.Sqlite). A Jet "Data Source" is the file; SQLOLEDB's "Initial Catalog" names a file
' in the data folder. The SQL is translated from Jet's dialect by JetSql.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Partial Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Implements ICloneable

        Private _connectionString As String = ""
        Private _file As String = ""
        Friend Inner As SqliteConnection
        Friend CurrentTransaction As OleDbTransaction
        Friend ReadOnly Readers As New List(Of OleDbDataReader)
        Friend ReadOnly Types As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Private Shared ReadOnly NameCache As New Dictionary(Of String, KeyValuePair(Of Long, Dictionary(Of String, String)))

        ''' <summary>Per file, the transaction of this program that holds it. SQLite locks the whole file from BEGIN to the
        ''' end where Jet locks pages, so a transaction that another connection of the program begins on that file runs in
        ''' the holder's and ends with it.</summary>
        Private Shared ReadOnly Holders As New Dictionary(Of String, OleDbTransaction)

        ''' <summary>Every table and column name of the file, by its lower-case form (kept per file and schema version).</summary>
        Friend Function Names() As Dictionary(Of String, String)
            Dim version As Long
            Using c As New SqliteCommand("PRAGMA schema_version", Inner)
                version = Convert.ToInt64(c.ExecuteScalar())
            End Using
            SyncLock NameCache
                Dim kept As KeyValuePair(Of Long, Dictionary(Of String, String)) = Nothing
                If NameCache.TryGetValue(_file, kept) AndAlso kept.Key = version Then Return kept.Value
            End SyncLock
            Dim found As New Dictionary(Of String, String)
            For Each table As String In Tables()
                found(table.ToLowerInvariant()) = table
                For Each column As String In ColumnTypes(table).Keys
                    found(column.ToLowerInvariant()) = column
                Next
            Next
            SyncLock NameCache
                NameCache(_file) = New KeyValuePair(Of Long, Dictionary(Of String, String))(version, found)
            End SyncLock
            Return found
        End Function

        ''' <summary>The file's tables.</summary>
        Friend Function Tables() As List(Of String)
            Dim found As New List(Of String)
            Using c As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table'", Inner)
                Using r = c.ExecuteReader()
                    While r.Read()
                        found.Add(r.GetString(0))
                    End While
                End Using
            End Using
            Return found
        End Function

        ''' <summary>A table's columns and their declared types (cached until a statement changes the schema).</summary>
        Friend Function ColumnTypes(table As String) As Dictionary(Of String, String)
            Dim found As Dictionary(Of String, String) = Nothing
            If Types.TryGetValue(table, found) Then Return found
            found = New Dictionary(Of String, String)(StringComparer.InvariantCultureIgnoreCase)
            Using c As New SqliteCommand("PRAGMA table_info([" & table & "])", Inner)
                Using r = c.ExecuteReader()
                    While r.Read()
                        found(CStr(r("name"))) = CStr(r("type"))
                    End While
                End Using
            End Using
            Types(table) = found
            Return found
        End Function

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Always 15, whatever the connection string says; System.Data.OleDb's OleDbConnection
        ''' reads a Connect Timeout setting from the string and uses 15 only as its default.
        ''' </summary>
        Public Overrides ReadOnly Property ConnectionTimeout As Integer
            Get
                Return 15
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Path.GetFileNameWithoutExtension(ResolveFile())
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return ResolveFile()
            End Get
        End Property

        ''' <summary>
        ''' A fixed value, even while the connection is closed; the real OleDbConnection throws
        ''' InvalidOperationException when closed and otherwise reports the provider's own version.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        ''' <summary>
        ''' The setter drops its value, so the provider comes only from the connection string; in
        ''' System.Data.OleDb this property is read-only.
        ''' </summary>
        Public Property Provider As String
            Get
                Return Setting("Provider")
            End Get
            Set(value As String)
            End Set
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return ConnectionState.Open
            End Get
        End Property

        Friend Function Setting(name As String) As String
            For Each part As String In _connectionString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim(), name, StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(i + 1).Trim().Trim(""""c, "'"c)
                End If
            Next
            Return ""
        End Function

        ''' <summary>The data folder for SQL Server catalogs: GARMEVIO_DADOS, else the program's folder.</summary>
        Friend Shared Function DataFolder() As String
            Dim folder As String = Environment.GetEnvironmentVariable("GARMEVIO_DADOS")
            If String.IsNullOrEmpty(folder) Then folder = AppDomain.CurrentDomain.BaseDirectory
            Return folder
        End Function

        ''' <summary>A Windows path of the code as a path of this machine: backslashes, a drive letter, a name's case.</summary>
        Friend Shared Function LocalPath(windowsPath As String) As String
            Dim p As String = windowsPath.Trim().Replace("\"c, "/"c)
            If p.Length >= 2 AndAlso p(1) = ":"c Then p = p.Substring(2)
            While p.Contains("//")
                p = p.Replace("//", "/")
            End While
            If File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim dir As String = Path.GetDirectoryName(p)
            If String.IsNullOrEmpty(dir) Then dir = "."
            If Directory.Exists(dir) Then
                For Each f As String In Directory.GetFileSystemEntries(dir)
                    If String.Equals(Path.GetFileName(f), Path.GetFileName(p), StringComparison.OrdinalIgnoreCase) Then Return f
                Next
            End If
            Return p
        End Function

        ''' <summary>A SQL Server connection (SQLOLEDB and its successors).</summary>
        Friend Function SqlServer() As Boolean
            Dim provider As String = Setting("Provider").ToUpperInvariant()
            Return provider.StartsWith("SQLOLEDB") OrElse provider.StartsWith("SQLNCLI") OrElse provider.StartsWith("MSOLEDBSQL")
        End Function

        Private Function ResolveFile() As String
            If SqlServer() Then
                Return LocalPath(Path.Combine(DataFolder(), Setting("Initial Catalog") & ".mdb"))
            End If
            Return LocalPath(Setting("Data Source"))
        End Function

        Public Overrides Sub Open()
            If Inner IsNot Nothing Then Throw New InvalidOperationException("A conexão já está aberta.")
            JetSql.Register()
            _file = ResolveFile()
            If _file = "" OrElse Not File.Exists(_file) Then
                Throw New OleDbException("Não foi possível localizar o arquivo '" & _file & "'.", Nothing)
            End If
            Dim c As SqliteConnection = Nothing
            OpenWorkbook(c)
            If c Is Nothing Then
                c = New SqliteConnection("Data Source=" & _file & ";Version=3;Journal Mode=WAL;")
                c.Open()
                Using pragma As New SqliteCommand("PRAGMA busy_timeout=15000; PRAGMA journal_mode=WAL;", c)
                    pragma.ExecuteNonQuery()
                End Using
            End If
            Inner = c
            OpenLinks()
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        ''' <summary>
        ''' Jet's saved queries over another file (linked tables): the file's MSysObjects rows (Name, Database, SQL) are
        ''' views of this connection over that file, attached under its own name (SQLite keeps such a view per connection).
        ''' </summary>
        Private Sub OpenLinks()
            If Not Tables().Contains("MSysObjects") Then Return
            Dim links As New List(Of String())
            Using c As New SqliteCommand("SELECT Name, [Database], [SQL] FROM MSysObjects", Inner)
                Using r = c.ExecuteReader()
                    While r.Read()
                        links.Add({r.GetString(0), LocalPath(r.GetString(1)), r.GetString(2)})
                    End While
                End Using
            End Using
            For Each link As String() In links
                If Not File.Exists(link(1)) Then Continue For
                Using c As New SqliteCommand("ATTACH DATABASE @f AS [" & Path.GetFileNameWithoutExtension(link(1)) & "]; CREATE TEMP VIEW [" & link(0) & "] AS " & link(2), Inner)
                    c.Parameters.Add(New SqliteParameter("@f", link(1)))
                    c.ExecuteNonQuery()
                End Using
            Next
        End Sub

        ''' <summary>An Excel workbook's sheets as tables (OleDbExcel.vb, in projects that read workbooks).</summary>
        Partial Private Sub OpenWorkbook(ByRef c As SqliteConnection)
        End Sub

        Public Overrides Sub Close()
            If Inner Is Nothing Then Return
            ' Closing a Jet connection ends the readers still open on it.
            For Each r As OleDbDataReader In Readers.ToArray()
                r.Close()
            Next
            If Inner Is Nothing Then Return
            Inner.Close()
            Inner.Dispose()
            Inner = Nothing
            CurrentTransaction = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Always throws NotSupportedException; the real class changes the catalog of an open
        ''' connection when its provider supports that.
        ''' </summary>
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return BeginTransaction(IsolationLevel.ReadCommitted)
        End Function

        Public Shadows Function BeginTransaction(isolationLevel As IsolationLevel) As OleDbTransaction
            Return DirectCast(BeginDbTransaction(isolationLevel), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If Inner Is Nothing Then Throw New InvalidOperationException("A conexão está fechada.")
            SyncLock Holders
                Dim holder As OleDbTransaction = Nothing
                If Holders.TryGetValue(_file, holder) AndAlso holder.Connection IsNot Me AndAlso holder.Connection.CurrentTransaction Is holder Then
                    CurrentTransaction = New OleDbTransaction(Me, Nothing, isolationLevel) With {.Holder = holder}
                Else
                    CurrentTransaction = New OleDbTransaction(Me, Inner.BeginTransaction(), isolationLevel)
                    Holders(_file) = CurrentTransaction
                End If
            End SyncLock
            Return CurrentTransaction
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbConnection(_connectionString)
        End Function

        ''' <summary>Tables (TABLE_NAME, TABLE_TYPE) or Columns (TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, DATA_TYPE) of the file.</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' Only the Tables and Columns shapes are built, any other GUID gives the Tables shape,
            ' only restriction index 2 (the table name) filters, and every row's TABLE_TYPE is
            ' "TABLE"; the real method returns the provider's full rowset for each schema GUID,
            ' honours every restriction, and tells views and system tables apart.
            If Inner Is Nothing Then Throw New InvalidOperationException("A conexão está fechada.")
            Dim wanted As String = Nothing
            If restrictions IsNot Nothing AndAlso restrictions.Length > 2 AndAlso restrictions(2) IsNot Nothing Then wanted = CStr(restrictions(2))
            Dim tables As New List(Of String)
            Using c As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite_%' ORDER BY name", Inner)
                Using r = c.ExecuteReader()
                    While r.Read()
                        If wanted Is Nothing OrElse String.Equals(r.GetString(0), wanted, StringComparison.OrdinalIgnoreCase) Then tables.Add(r.GetString(0))
                    End While
                End Using
            End Using
            Dim t As New DataTable(If(schema = OleDbSchemaGuid.Columns, "Columns", "Tables"))
            t.Columns.Add("TABLE_CATALOG") : t.Columns.Add("TABLE_SCHEMA") : t.Columns.Add("TABLE_NAME")
            If schema = OleDbSchemaGuid.Columns Then
                t.Columns.Add("COLUMN_NAME") : t.Columns.Add("ORDINAL_POSITION", GetType(Long)) : t.Columns.Add("DATA_TYPE", GetType(Integer))
                For Each name As String In tables
                    Using c As New SqliteCommand("PRAGMA table_info([" & name & "])", Inner)
                        Using r = c.ExecuteReader()
                            While r.Read()
                                t.Rows.Add(Nothing, Nothing, name, r("name"), CLng(r("cid")) + 1, CInt(JetSql.OleDbTypeOf(CStr(r("type")))))
                            End While
                        End Using
                    End Using
                Next
            Else
                t.Columns.Add("TABLE_TYPE")
                For Each name As String In tables
                    t.Rows.Add(Nothing, Nothing, name, "TABLE")
                Next
            End If
            Return t
        End Function
    End Class

    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly _connection As OleDbConnection
        Private ReadOnly _isolation As IsolationLevel
        Friend Inner As SqliteTransaction
        Friend Holder As OleDbTransaction

        Friend Sub New(connection As OleDbConnection, inner As SqliteTransaction, isolation As IsolationLevel)
            _connection = connection
            Me.Inner = inner
            _isolation = isolation
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _isolation
            End Get
        End Property

        ''' <summary>The transaction its commands run in: itself, or the holder's while that is open.</summary>
        Friend Function Running() As OleDbTransaction
            If Holder Is Nothing Then Return Me
            If Holder.Connection.CurrentTransaction Is Holder Then Return Holder
            Return Nothing
        End Function

        ''' <summary>
        ''' With a holder, nothing is committed here: the work stays in the holder's SQLite
        ''' transaction and ends with it, whereas a real OleDbTransaction commits its own work.
        ''' </summary>
        Public Overrides Sub Commit()
            If Holder Is Nothing Then Inner.Commit()
            _connection.CurrentTransaction = Nothing
        End Sub

        Public Overrides Sub Rollback()
            If Holder Is Nothing Then Inner.Rollback()
            _connection.CurrentTransaction = Nothing
        End Sub
    End Class

    <Serializable>
    Public NotInheritable Class OleDbException
        Inherits DbException

        ''' <summary>
        ''' Public here; in System.Data.OleDb OleDbException has no public constructor and is raised
        ''' only by the provider.
        ''' </summary>
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ''' <summary>
        ''' One fixed code for every error, whereas the real OleDbException reports the HRESULT of
        ''' the error the provider raised.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorCode As Integer
            Get
                Return &H80004005
            End Get
        End Property
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        BSTR = 8
        [Boolean] = 11
        [Variant] = 12
        [Decimal] = 14
        TinyInt = 16
        UnsignedTinyInt = 17
        BigInt = 20
        Guid = 72
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTime = 134
        DBTimeStamp = 135
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

End Namespace
