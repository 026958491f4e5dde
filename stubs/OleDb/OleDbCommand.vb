' Stand-in for System.Data.OleDb (Mono has none): a command runs its Jet SQL, translated by JetSql, on the SQLite file
' of its connection; "?" and "@name" parameters are bound by position as OleDb binds them.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Implements ICloneable

        Private _text As String = ""
        Private _connection As OleDbConnection
        Private _transaction As OleDbTransaction
        Private ReadOnly _parameters As New OleDbParameterCollection()
        Private _timeout As Integer = 30
        Private _type As CommandType = CommandType.Text

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            _text = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            _text = cmdText
            _connection = connection
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            _text = cmdText
            _connection = connection
            _transaction = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return _timeout
            End Get
            Set(value As Integer)
                ' Any value is kept, negatives included, and Build never passes it to the SQLite
                ' command; the library throws ArgumentException for a negative timeout.
                _timeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return _type
            End Get
            Set(value As CommandType)
                _type = value
            End Set
        End Property

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
            Set(value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(value As DbConnection)
                _connection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return _transaction
            End Get
            Set(value As OleDbTransaction)
                _transaction = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(value As DbTransaction)
                _transaction = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        ''' <summary>
        ''' Does nothing in this stub, whereas the library's Prepare throws
        ''' InvalidOperationException when Connection is unset or not open.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, whereas the library's Cancel tries to stop a running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' Copies only the text, connection, transaction and each parameter's name and value, so
        ''' command type, timeout and each parameter's type, size and direction are lost; the
        ''' library's Clone keeps them.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim c As New OleDbCommand(_text, _connection, _transaction)
            For Each p As OleDbParameter In _parameters
                c.Parameters.Add(New OleDbParameter(p.ParameterName, p.Value))
            Next
            Return c
        End Function

        ''' <summary>The SQLite command for this Jet text, its parameters bound in order.</summary>
        Private Function Build() As SqliteCommand
            If _connection Is Nothing Then Throw New InvalidOperationException("ExecuteReader: a propriedade Connection não foi inicializada.")
            If _connection.Inner Is Nothing Then Throw New InvalidOperationException("ExecuteReader requer uma conexão aberta e disponível. O estado atual da conexão é Fechada.")
            Dim sql As String = JetSql.Translate(_text)
            If _type = CommandType.TableDirect Then sql = "SELECT * FROM [" & _text & "]"
            Dim values As New List(Of Object)
            ' Output and ReturnValue parameters are skipped and never get a value after execution,
            ' unlike the library, which writes results back into them.
            For Each p As OleDbParameter In _parameters
                If p.Direction = ParameterDirection.Input OrElse p.Direction = ParameterDirection.InputOutput Then values.Add(JetSql.ToStored(JetSql.AsDeclared(p.Value, p.OleDbType)))
            Next
            If _type = CommandType.StoredProcedure Then sql = Procedure(values)
            If sql.Any(Function(ch) AscW(ch) > 127) Then sql = JetSql.MatchNames(sql, _connection.Names())
            If sql.IndexOf(" as ", StringComparison.OrdinalIgnoreCase) >= 0 Then sql = JetSql.InlineAliases(sql, AddressOf _connection.ColumnTypes)
            sql = JetSql.Coerce(sql, values, AddressOf _connection.ColumnTypes, _connection.SqlServer())
            Dim t As OleDbTransaction = If(_connection.CurrentTransaction Is Nothing, Nothing, _connection.CurrentTransaction.Running())
            Dim c As New SqliteCommand(sql, If(t Is Nothing, _connection.Inner, t.Connection.Inner))
            If t IsNot Nothing Then c.Transaction = t.Inner
            For Each v As Object In values
                c.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return c
        End Function

        ''' <summary>
        ''' A SQL Server maintenance procedure (there is no server here): "Manutencao<Table>" with @Action 'Incluir' inserts
        ''' the row of its other parameters (those naming columns) into that table and answers 0. The table is the one whose
        ''' "_"-separated words begin the name's words or are their plurals ("Cliente": clientes; "Orçamentos_Itens": orça_itens).
        ''' </summary>
        Private Function Procedure(values As List(Of Object)) As String
            Dim wanted As String() = _text.Trim("["c, "]"c).Replace("Manutencao", "").ToLowerInvariant().Split("_"c)
            Dim action As OleDbParameter = _parameters.Cast(Of OleDbParameter).FirstOrDefault(Function(p) p.ParameterName.TrimStart("@"c).Equals("Action", StringComparison.OrdinalIgnoreCase))
            Dim table As String = _connection.Tables().OrderByDescending(Function(t) t.Length).FirstOrDefault(Function(t)
                Dim words As String() = t.ToLowerInvariant().Split("_"c)
                Return words.Length = wanted.Length AndAlso Enumerable.Range(0, words.Length).All(Function(i) wanted(i).StartsWith(words(i)) OrElse words(i) = wanted(i) & "s")
            End Function)
            If table Is Nothing OrElse action Is Nothing OrElse CStr(action.Value) <> "Incluir" Then Throw New OleDbException("Não foi possível encontrar o procedimento armazenado '" & _text & "'.", Nothing)
            Dim columns As Dictionary(Of String, String) = _connection.ColumnTypes(table)
            Dim names As New List(Of String), kept As New List(Of Object)
            For i As Integer = 0 To _parameters.Count - 1
                Dim name As String = _parameters(i).ParameterName.TrimStart("@"c)
                If columns.ContainsKey(name) AndAlso Not names.Contains(name, StringComparer.InvariantCultureIgnoreCase) Then names.Add(name) : kept.Add(values(i))
            Next
            values.Clear()
            values.AddRange(kept)
            Return "INSERT INTO [" & table & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & "); SELECT 0"
        End Function

        Friend Shared Function Wrap(ex As Exception) As Exception
            If TypeOf ex Is SqliteException Then Return New OleDbException(ex.Message, ex)
            Return ex
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Try
                Using c = Build()
                    Dim verb As String = c.CommandText.TrimStart().Split(" "c)(0).ToUpperInvariant()
                    If verb <> "INSERT" AndAlso verb <> "UPDATE" AndAlso verb <> "DELETE" Then _connection.Types.Clear()
                    Return c.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw Wrap(ex)
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r = ExecuteReader()
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Try
                Dim c = Build()
                Return New OleDbDataReader(c, c.ExecuteReader(), _connection, behavior)
            Catch ex As SqliteException
                Throw Wrap(ex)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Implements ICloneable

        Private _type As OleDbType = OleDbType.VarWChar
        Private _name As String = ""
        Private _sourceColumn As String = ""

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            _name = name
            Me.Value = value
        End Sub

        Public Sub New(name As String, dataType As OleDbType)
            _name = name
            _type = dataType
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer, sourceColumn As String)
            Me.New(name, dataType, size)
            _sourceColumn = sourceColumn
        End Sub

        Public Property OleDbType As OleDbType
            Get
                Return _type
            End Get
            Set(value As OleDbType)
                _type = value
            End Set
        End Property

        ''' <summary>
        ''' Stays String whatever OleDbType or Value is set; in the library DbType and OleDbType
        ''' follow each other and are inferred from Value until one is set.
        ''' </summary>
        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Property Precision As Byte
        Public Property Scale As Byte

        Public Overrides Property ParameterName As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumn As String
            Get
                Return _sourceColumn
            End Get
            Set(value As String)
                _sourceColumn = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Sets VarWChar and leaves DbType untouched, whereas the library's ResetDbType goes back
        ''' to inferring the type from Value.
        ''' </summary>
        Public Overrides Sub ResetDbType()
            _type = OleDbType.VarWChar
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbParameter(_name, _type, Size, _sourceColumn) With {.Value = Value, .Direction = Direction, .SourceVersion = SourceVersion, .IsNullable = IsNullable}
        End Function

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)

        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            _items.Add(value)
            Return value
        End Function

        ''' <summary>
        ''' Nothing is stored as an item and no check is made for a parameter already in another
        ''' collection; the library throws ArgumentNullException and ArgumentException for these.
        ''' </summary>
        Public Overrides Function Add(value As Object) As Integer
            _items.Add(DirectCast(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overloads Function Add(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Public Overloads Function Add(name As String, dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function

        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function

        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size, sourceColumn))
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Default Public Shadows Property Item(index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
            Set(value As OleDbParameter)
                _items(index) = value
            End Set
        End Property

        ''' <summary>
        ''' An unknown name makes IndexOf give -1, so List throws ArgumentOutOfRangeException here,
        ''' where the library throws IndexOutOfRangeException.
        ''' </summary>
        Default Public Shadows Property Item(name As String) As OleDbParameter
            Get
                Return _items(IndexOf(name))
            End Get
            Set(value As OleDbParameter)
                _items(IndexOf(name)) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _items
            End Get
        End Property

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            DirectCast(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _items.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            _items.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            _items.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            _items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return _items(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _items(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _items(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
    End Class

End Namespace
