' Stand-in for the Jet engine behind System.Data.OleDb: turns the Jet SQL the code writes (#dates#, &, TOP n,
' True/False, DELETE *, Jet's types and functions, @@IDENTITY) into SQLite's, and keeps values as Jet gives them.
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Shared ReadOnly PtBr As CultureInfo = New CultureInfo("pt-BR")
        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private Shared _registered As Boolean

        ' Jet's column types as declared in SQLite: the reader turns their values back into Jet's.
        Private Shared ReadOnly DdlTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"TEXT", "TEXT COLLATE JETTEXT"}, {"VARCHAR", "TEXT COLLATE JETTEXT"}, {"NVARCHAR", "TEXT COLLATE JETTEXT"},
            {"CHAR", "TEXT COLLATE JETTEXT"}, {"NCHAR", "TEXT COLLATE JETTEXT"}, {"STRING", "TEXT COLLATE JETTEXT"},
            {"MEMO", "TEXT COLLATE JETTEXT"}, {"LONGTEXT", "TEXT COLLATE JETTEXT"}, {"NTEXT", "TEXT COLLATE JETTEXT"},
            {"COUNTER", "INTEGER PRIMARY KEY AUTOINCREMENT"}, {"AUTOINCREMENT", "INTEGER PRIMARY KEY AUTOINCREMENT"},
            {"IDENTITY", "INTEGER PRIMARY KEY AUTOINCREMENT"},
            {"DATETIME", "JETDATE"}, {"DATE", "JETDATE"}, {"TIME", "JETDATE"}, {"SMALLDATETIME", "JETDATE"},
            {"YESNO", "JETBOOL DEFAULT 0"}, {"BIT", "JETBOOL DEFAULT 0"}, {"LOGICAL", "JETBOOL DEFAULT 0"}, {"BOOLEAN", "JETBOOL DEFAULT 0"},
            {"CURRENCY", "JETCURRENCY"}, {"MONEY", "JETCURRENCY"}, {"DECIMAL", "JETCURRENCY"}, {"NUMERIC", "JETCURRENCY"},
            {"DOUBLE", "JETDOUBLE"}, {"FLOAT", "JETDOUBLE"}, {"NUMBER", "JETDOUBLE"}, {"REAL", "JETDOUBLE"}, {"SINGLE", "JETDOUBLE"},
            {"LONG", "JETINT"}, {"INTEGER", "JETINT"}, {"INT", "JETINT"}, {"SHORT", "JETINT"}, {"SMALLINT", "JETINT"},
            {"BYTE", "JETINT"}, {"TINYINT", "JETINT"}, {"BIGINT", "JETINT"},
            {"LONGBINARY", "BLOB"}, {"BINARY", "BLOB"}, {"OLEOBJECT", "BLOB"}, {"IMAGE", "BLOB"}}

        ''' <summary>Jet's text comparison: without case, trailing spaces ignored ('REF1 ' = 'ref1').</summary>
        <SqliteFunction(Name:="JETTEXT", FuncType:=FunctionType.Collation)>
        Friend Class JetText : Inherits SqliteFunction
            Public Overrides Function Compare(a As String, b As String) As Integer
                Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
            End Function
        End Class

        Friend Shared Sub Register()
            If _registered Then Return
            _registered = True
            For Each t As Type In GetType(JetSql).GetNestedTypes(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                If t.IsSubclassOf(GetType(SqliteFunction)) AndAlso Not t.IsAbstract Then SqliteFunction.RegisterFunction(t)
            Next
        End Sub

        ' ---------------------------------------------------------------- values

        ''' <summary>A parameter's value as SQLite keeps it: dates as sortable text, Yes/No as -1/0, money as Double.</summary>
        Friend Shared Function ToStored(value As Object) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            If TypeOf value Is Date Then Return DirectCast(value, Date).ToString(DateFormat, Inv)
            If TypeOf value Is Boolean Then Return If(DirectCast(value, Boolean), -1L, 0L)
            ' Currency values become Double (or Long) here, so a Decimal such as 0.1 is kept in
            ' binary floating point. Jet's Currency keeps a fixed-point value with four decimal
            ' places.
            If TypeOf value Is Decimal OrElse TypeOf value Is Single OrElse TypeOf value Is Double Then
                ' A whole number goes as an integer, so that it also matches a code kept as text ('1' = 1), as in Jet.
                Dim d As Double = Convert.ToDouble(value)
                If d = Math.Floor(d) AndAlso Math.Abs(d) < 1.0E+15 Then Return CLng(d)
                Return d
            End If
            If TypeOf value Is Byte OrElse TypeOf value Is Short OrElse TypeOf value Is Integer OrElse TypeOf value Is Long Then Return Convert.ToInt64(value)
            If TypeOf value Is Char Then Return value.ToString()
            If TypeOf value Is String OrElse TypeOf value Is Byte() Then Return value
            Return value.ToString()
        End Function

        Friend Shared Function ClrTypeOf(declared As String) As Type
            Select Case BaseType(declared)
                Case "JETDATE" : Return GetType(Date)
                Case "JETBOOL" : Return GetType(Boolean)
                Case "JETCURRENCY" : Return GetType(Decimal)
                Case "JETDOUBLE" : Return GetType(Double)
                Case "JETINT", "INTEGER" : Return GetType(Integer)
                Case "BLOB" : Return GetType(Byte())
                Case "TEXT" : Return GetType(String)
            End Select
            Return GetType(Object)
        End Function

        Friend Shared Function OleDbTypeOf(declared As String) As OleDbType
            Select Case BaseType(declared)
                Case "JETDATE" : Return OleDbType.Date
                Case "JETBOOL" : Return OleDbType.Boolean
                Case "JETCURRENCY" : Return OleDbType.Currency
                Case "JETDOUBLE" : Return OleDbType.Double
                Case "JETINT", "INTEGER" : Return OleDbType.Integer
                Case "BLOB" : Return OleDbType.Binary
            End Select
            Return OleDbType.WChar
        End Function

        Private Shared Function BaseType(declared As String) As String
            Dim d As String = If(declared, "").Trim().ToUpperInvariant()
            Dim i As Integer = d.IndexOfAny(New Char() {" "c, "("c})
            If i > 0 Then d = d.Substring(0, i)
            Return d
        End Function

        ''' <summary>A stored value as Jet gives it for the column's declared type.</summary>
        Friend Shared Function FromStored(raw As Object, declared As String) As Object
            Select Case BaseType(declared)
                Case "JETDATE"
                    Dim d As Date
                    If TypeOf raw Is Date Then Return raw
                    If TryDate(raw.ToString(), d) Then Return d
                    Return raw
                Case "JETBOOL"
                    If TypeOf raw Is String Then
                        Dim s As String = DirectCast(raw, String).Trim()
                        Return s = "-1" OrElse s = "1" OrElse s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("verdadeiro", StringComparison.OrdinalIgnoreCase)
                    End If
                    Return Convert.ToDouble(raw) <> 0
                Case "JETCURRENCY"
                    Return ToNumber(raw, GetType(Decimal))
                Case "JETDOUBLE"
                    Return ToNumber(raw, GetType(Double))
                Case "JETINT", "INTEGER"
                    Return ToNumber(raw, GetType(Integer))
                Case "TEXT"
                    If TypeOf raw Is String Then Return raw
                    If TypeOf raw Is Double Then Return DirectCast(raw, Double).ToString(Inv)
                    Return raw.ToString()
            End Select
            If TypeOf raw Is Long AndAlso CLng(raw) >= Integer.MinValue AndAlso CLng(raw) <= Integer.MaxValue Then Return CInt(raw)
            Return raw
        End Function

        Private Shared Function ToNumber(raw As Object, target As Type) As Object
            If TypeOf raw Is String Then
                Dim dbl As Double
                Dim s As String = DirectCast(raw, String).Trim()
                If Not ParseNumber(s, dbl) Then Return raw
                raw = dbl
            End If
            Try
                If target Is GetType(Integer) Then
                    Dim l As Long = Convert.ToInt64(raw)
                    If l >= Integer.MinValue AndAlso l <= Integer.MaxValue Then Return CInt(l)
                    Return l
                End If
                Return Convert.ChangeType(raw, target, Inv)
            Catch ex As OverflowException
                Return raw
            End Try
        End Function

        ''' <summary>A number written as text, as Jet reads it under pt-BR: "12,50" is 12.5; "12.5" (no comma) is 12.5.</summary>
        Friend Shared Function ParseNumber(s As String, ByRef d As Double) As Boolean
            Dim estilo As NumberStyles = NumberStyles.Number Or NumberStyles.AllowCurrencySymbol
            If s.Contains(",") Then Return Double.TryParse(s, estilo, PtBr, d) OrElse Double.TryParse(s, estilo, Inv, d)
            Return Double.TryParse(s, estilo, Inv, d) OrElse Double.TryParse(s, estilo, PtBr, d)
        End Function

        ''' <summary>
        ''' A text value given to a Date, number or Yes/No column of an INSERT or UPDATE, converted as Jet converts it
        ''' under pt-BR ("14/12/2026", "12,50", "True"), an empty or blank text for a Date column as no date (Null; SQL
        ''' Server's 1900-01-01); Nothing where it isn't such a text.
        ''' </summary>
        Friend Shared Function CoerceText(text As String, declared As String, sqlServer As Boolean) As Object
            Dim t As String = text.Trim()
            Select Case BaseType(declared)
                Case "JETDATE"
                    Dim d As Date
                    If t = "" Then Return If(sqlServer, CObj(New Date(1900, 1, 1).ToString(DateFormat, Inv)), DBNull.Value)
                    If TryDate(t, d) Then Return d.ToString(DateFormat, Inv)
                Case "JETCURRENCY", "JETDOUBLE"
                    Dim n As Double
                    If t <> "" AndAlso ParseNumber(t, n) Then Return n
                Case "JETINT"
                    Dim n As Double
                    If t <> "" AndAlso ParseNumber(t, n) Then Return CLng(Math.Round(n))
                Case "JETBOOL"
                    Select Case t.ToLowerInvariant()
                        Case "true", "verdadeiro", "-1", "1", "s", "sim" : Return -1L
                        Case "false", "falso", "0", "n", "não" : Return 0L
                    End Select
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' INSERT INTO t [(c, ...)] VALUES (v, ...) and UPDATE t SET c = v, ...: where a value is one text literal or one
        ''' parameter holding text, and its column is a Date, number or Yes/No column, the text is converted (CoerceText).
        ''' </summary>
        Friend Shared Function Coerce(sql As String, values As List(Of Object), columnTypes As Func(Of String, Dictionary(Of String, String)), sqlServer As Boolean) As String
            Dim tokens As List(Of Token) = Tokenize(sql).Where(Function(x) x.Kind <> " "c).ToList()
            If tokens.Count < 4 Then Return sql
            Dim first As String = tokens(0).Text.ToUpperInvariant()
            Dim targets As New Dictionary(Of Integer, String)   ' token index -> column
            Dim table As String
            If first = "INSERT" AndAlso tokens(1).Text.ToUpperInvariant() = "INTO" Then
                table = tokens(2).Text
                If tokens.Count < 5 Then Return sql
                Dim cols As New List(Of String)
                Dim i As Integer = 4
                If tokens(3).Text.ToUpperInvariant() = "VALUES" Then
                    ' No column list: the values follow the table's columns in their order.
                    cols.AddRange(columnTypes(table.Trim("["c, "]"c)).Keys)
                    i = 3
                Else
                    If tokens(3).Text <> "(" Then Return sql
                    While i < tokens.Count AndAlso tokens(i).Text <> ")"
                        If tokens(i).Text <> "," Then cols.Add(tokens(i).Text)
                        i += 1
                    End While
                    i += 1
                End If
                If i + 1 >= tokens.Count OrElse tokens(i).Text.ToUpperInvariant() <> "VALUES" OrElse tokens(i + 1).Text <> "(" Then Return sql
                i += 2
                Dim col As Integer = 0, depth As Integer = 0, start As Integer = i
                While i < tokens.Count AndAlso col < cols.Count
                    Dim x As String = tokens(i).Text
                    If x = "(" Then
                        depth += 1
                    ElseIf (x = "," OrElse x = ")") AndAlso depth = 0 Then
                        If i - start = 1 Then targets(start) = cols(col)
                        col += 1 : start = i + 1
                        If x = ")" Then Exit While
                    ElseIf x = ")" Then
                        depth -= 1
                    End If
                    i += 1
                End While
            ElseIf first = "UPDATE" AndAlso tokens(2).Text.ToUpperInvariant() = "SET" Then
                table = tokens(1).Text
                Dim i As Integer = 3
                While i + 2 < tokens.Count
                    If tokens(i + 1).Text <> "=" Then Exit While
                    Dim afterValue As Integer = i + 3
                    If afterValue >= tokens.Count OrElse tokens(afterValue).Text = "," OrElse tokens(afterValue).Text.ToUpperInvariant() = "WHERE" Then targets(i + 2) = tokens(i).Text
                    Dim depth As Integer = 0
                    Dim j As Integer = i + 2
                    While j < tokens.Count
                        Dim x As String = tokens(j).Text
                        If x = "(" Then depth += 1
                        If x = ")" Then depth -= 1
                        If depth = 0 AndAlso (x = "," OrElse x.ToUpperInvariant() = "WHERE") Then Exit While
                        j += 1
                    End While
                    If j >= tokens.Count OrElse tokens(j).Text <> "," Then Exit While
                    i = j + 1
                End While
            Else
                Return sql
            End If
            If targets.Count = 0 Then Return sql
            Dim types As Dictionary(Of String, String) = columnTypes(table.Trim("["c, "]"c))
            If types Is Nothing OrElse types.Count = 0 Then Return sql
            Dim changed As Boolean = False
            Dim param As Integer = -1
            For k As Integer = 0 To tokens.Count - 1
                If tokens(k).Text = "?" Then param += 1
                Dim column As String = Nothing
                If Not targets.TryGetValue(k, column) Then Continue For
                Dim declared As String = Nothing
                If Not types.TryGetValue(column.Trim("["c, "]"c), declared) Then Continue For
                If tokens(k).Text = "?" Then
                    If param < values.Count AndAlso TypeOf values(param) Is String Then
                        Dim v As Object = CoerceText(DirectCast(values(param), String), declared, sqlServer)
                        If v IsNot Nothing Then values(param) = v
                    End If
                ElseIf tokens(k).Kind = "s"c Then
                    Dim v As Object = CoerceText(tokens(k).Text.Substring(1, tokens(k).Text.Length - 2).Replace("''", "'"), declared, sqlServer)
                    If TypeOf v Is String Then
                        tokens(k).Text = "'" & DirectCast(v, String) & "'" : changed = True
                    ElseIf TypeOf v Is DBNull Then
                        tokens(k).Text = "NULL" : changed = True
                    ElseIf v IsNot Nothing Then
                        tokens(k).Text = Convert.ToString(v, Inv) : changed = True
                    End If
                End If
            Next
            If Not changed Then Return sql
            Return String.Join(" ", tokens.Select(Function(x) x.Text))
        End Function

        ''' <summary>
        ''' Jet matches names without case also in accented letters ("REFERÊNCIA" is the column "Referência"); SQLite only
        ''' in ASCII letters. A name with an accented letter takes the case of the table or column it names.
        ''' </summary>
        Friend Shared Function MatchNames(sql As String, names As Dictionary(Of String, String)) As String
            If Not sql.Any(Function(ch) AscW(ch) > 127) Then Return sql
            Dim tokens As List(Of Token) = Tokenize(sql)
            Dim changed As Boolean = False
            For k As Integer = 0 To tokens.Count - 1
                Dim t As Token = tokens(k)
                If (t.Kind <> "w"c AndAlso t.Kind <> "i"c) OrElse Not t.Text.Any(Function(ch) AscW(ch) > 127) Then Continue For
                ' an alias (AS name) is the program's own name: it stays as written
                Dim pv As Integer = PrevIndex(tokens, k)
                If pv >= 0 AndAlso tokens(pv).Text.ToUpperInvariant() = "AS" Then Continue For
                Dim bare As String = t.Text.Trim("["c, "]"c)
                Dim actual As String = Nothing
                If names.TryGetValue(bare.ToLowerInvariant(), actual) AndAlso actual <> bare AndAlso Not names.ContainsValue(bare) Then
                    t.Text = If(t.Kind = "i"c, "[" & actual & "]", actual)
                    changed = True
                End If
            Next
            If Not changed Then Return sql
            Return String.Join("", tokens.Select(Function(x) x.Text))
        End Function

        ''' <summary>
        ''' Jet lets a SELECT list use a name given earlier in the same list ("descto AS desconto, qte*valor-desconto AS
        ''' Total"); SQLite doesn't. Such a name, where no table of the FROM list has a column of that name, becomes its
        ''' expression.
        ''' </summary>
        Friend Shared Function InlineAliases(sql As String, columns As Func(Of String, Dictionary(Of String, String))) As String
            If Not sql.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase) Then Return sql
            Dim tokens As List(Of Token) = Tokenize(sql)
            Dim aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim uses As New List(Of Integer)
            Dim depth As Integer = 0, start As Integer = -1, k As Integer
            For k = 0 To tokens.Count - 1
                Dim t As Token = tokens(k)
                If t.Text = "(" Then depth += 1
                If t.Text = ")" Then depth -= 1
                Dim up As String = t.Text.ToUpperInvariant()
                If depth = 0 AndAlso t.Kind = "w"c Then
                    If up = "FROM" Then Exit For
                    If (up = "SELECT" AndAlso start < 0) OrElse up = "DISTINCT" Then start = k + 1 : Continue For
                End If
                If start < 0 Then Continue For
                If depth = 0 AndAlso t.Text = "," Then start = k + 1 : Continue For
                If t.Kind <> "w"c AndAlso t.Kind <> "i"c Then Continue For
                Dim bare As String = t.Text.Trim("["c, "]"c)
                Dim pv As Integer = PrevIndex(tokens, k)
                If depth = 0 AndAlso pv >= 0 AndAlso tokens(pv).Text.ToUpperInvariant() = "AS" Then
                    aliases(bare) = "(" & String.Join("", tokens.Skip(start).Take(pv - start).Select(Function(x) x.Text)).Trim() & ")"
                ElseIf aliases.ContainsKey(bare) AndAlso (pv < 0 OrElse tokens(pv).Text <> ".") AndAlso (k + 1 >= tokens.Count OrElse tokens(k + 1).Text <> ".") Then
                    uses.Add(k)
                End If
            Next
            If uses.Count = 0 Then Return sql
            ' the tables of the FROM list (up to its first clause word)
            Dim tables As New List(Of Dictionary(Of String, String))
            For j As Integer = k + 1 To tokens.Count - 1
                Dim up As String = tokens(j).Text.ToUpperInvariant()
                If {"WHERE", "GROUP", "ORDER", "HAVING", "UNION", "LIMIT"}.Contains(up) Then Exit For
                If tokens(j).Kind = "w"c OrElse tokens(j).Kind = "i"c Then tables.Add(columns(tokens(j).Text.Trim("["c, "]"c)))
            Next
            For Each u As Integer In uses
                Dim bare As String = tokens(u).Text.Trim("["c, "]"c)
                If Not tables.Any(Function(c) c.ContainsKey(bare)) Then tokens(u).Text = aliases(bare)
            Next
            Return String.Join("", tokens.Select(Function(x) x.Text))
        End Function

        ''' <summary>A text value of a parameter declared as a number or a date, converted as OleDb converts it.</summary>
        Friend Shared Function AsDeclared(value As Object, tipo As OleDbType) As Object
            If Not TypeOf value Is String Then Return value
            Select Case tipo
                Case OleDbType.Integer, OleDbType.SmallInt, OleDbType.BigInt, OleDbType.TinyInt, OleDbType.UnsignedTinyInt,
                     OleDbType.Double, OleDbType.Single, OleDbType.Currency, OleDbType.Decimal, OleDbType.Numeric
                    Dim n As Double
                    If ParseNumber(DirectCast(value, String).Trim(), n) Then Return n
                Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp
                    Dim d As Date
                    If TryDate(DirectCast(value, String).Trim(), d) Then Return d
            End Select
            Return value
        End Function

        Private Shared ReadOnly DateForms As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFFK", "yyyy-MM-dd HH:mm"}

        Friend Shared Function TryDate(s As String, ByRef d As Date) As Boolean
            If Date.TryParseExact(s, DateForms, Inv, DateTimeStyles.None, d) Then Return True
            Return Date.TryParse(s, PtBr, DateTimeStyles.None, d)
        End Function

        ''' <summary>A #date# literal as Jet reads it: month first where that makes a date, else day first.</summary>
        Friend Shared Function JetDateLiteral(text As String) As String
            Dim t As String = text.Trim()
            Dim timePart As String = ""
            Dim sp As Integer = t.IndexOf(" "c)
            If sp > 0 Then timePart = t.Substring(sp + 1).Trim() : t = t.Substring(0, sp)
            Dim parts As String() = t.Split("/"c, "-"c, "."c)
            Dim d As Date
            If parts.Length = 3 Then
                Dim a, b, c As Integer
                If Integer.TryParse(parts(0), a) AndAlso Integer.TryParse(parts(1), b) AndAlso Integer.TryParse(parts(2), c) Then
                    Dim y, m, dd As Integer
                    If parts(0).Length = 4 Then
                        y = a : m = b : dd = c
                        If m > 12 AndAlso dd <= 12 Then m = c : dd = b
                    Else
                        y = c : m = a : dd = b
                        If y < 100 Then y += If(y < 30, 2000, 1900)
                        If m > 12 OrElse dd > Date.DaysInMonth(y, Math.Max(1, Math.Min(12, m))) Then m = b : dd = a
                    End If
                    If m >= 1 AndAlso m <= 12 AndAlso dd >= 1 AndAlso dd <= Date.DaysInMonth(y, m) Then
                        d = New Date(y, m, dd)
                        Dim tm As Date
                        If timePart <> "" AndAlso Date.TryParse(timePart, Inv, DateTimeStyles.None, tm) Then d = d.Add(tm.TimeOfDay)
                        Return d.ToString(DateFormat, Inv)
                    End If
                End If
            End If
            If TryDate(text.Trim(), d) Then Return d.ToString(DateFormat, Inv)
            ' A #...# literal that makes no date is passed on as written and ends up as an
            ' ordinary text, whereas Jet rejects such a literal with a syntax error in the date.
            Return text
        End Function

        ' ---------------------------------------------------------------- SQL

        Private Class Token
            Public Kind As Char   ' w word, s string, n number, p punctuation, i [identifier], ' ' space
            Public Text As String
            Public Sub New(kind As Char, text As String)
                Me.Kind = kind
                Me.Text = text
            End Sub
        End Class

        Private Shared Function Tokenize(sql As String) As List(Of Token)
            Dim list As New List(Of Token)
            Dim i As Integer = 0
            While i < sql.Length
                Dim ch As Char = sql(i)
                If Char.IsWhiteSpace(ch) Then
                    Dim j As Integer = i
                    While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                    list.Add(New Token(" "c, " "))
                    i = j
                ElseIf ch = "'"c OrElse ch = """"c Then
                    Dim sb As New StringBuilder()
                    Dim j As Integer = i + 1
                    While j < sql.Length
                        If sql(j) = ch Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = ch Then
                                sb.Append(ch) : j += 2 : Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(sql(j)) : j += 1
                    End While
                    Dim texto As String = sb.ToString()
                    ' A date written year first ('2026/01/15', '2026-01-15') is compared as the stored dates are kept.
                    If Text.RegularExpressions.Regex.IsMatch(texto, "^\d{4}[/-]\d{1,2}[/-]\d{1,2}( \d{1,2}:\d{2}(:\d{2})?)?$") Then texto = JetDateLiteral(texto)
                    list.Add(New Token("s"c, "'" & texto.Replace("'", "''") & "'"))
                    i = j + 1
                ElseIf ch = "["c Then
                    Dim j As Integer = sql.IndexOf("]"c, i)
                    If j < 0 Then j = sql.Length - 1
                    list.Add(New Token("i"c, sql.Substring(i, j - i + 1)))
                    i = j + 1
                ElseIf ch = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j As Integer = sql.IndexOf("#"c, i + 1)
                    list.Add(New Token("s"c, "'" & JetDateLiteral(sql.Substring(i + 1, j - i - 1)) & "'"))
                    i = j + 1
                ElseIf Char.IsLetter(ch) OrElse ch = "_"c OrElse (ch = "@"c) Then
                    Dim j As Integer = i + 1
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "@"c OrElse sql(j) = "$"c)
                        j += 1
                    End While
                    list.Add(New Token("w"c, sql.Substring(i, j - i)))
                    i = j
                ElseIf Char.IsDigit(ch) OrElse (ch = "."c AndAlso i + 1 < sql.Length AndAlso Char.IsDigit(sql(i + 1))) Then
                    Dim j As Integer = i + 1
                    While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                    list.Add(New Token("n"c, sql.Substring(i, j - i)))
                    i = j
                Else
                    Dim two As String = If(i + 1 < sql.Length, sql.Substring(i, 2), "")
                    If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" Then
                        list.Add(New Token("p"c, two)) : i += 2
                    Else
                        list.Add(New Token("p"c, ch.ToString())) : i += 1
                    End If
                End If
            End While
            Return list
        End Function

        Private Shared Function NextIndex(tokens As List(Of Token), i As Integer) As Integer
            Dim j As Integer = i + 1
            While j < tokens.Count AndAlso tokens(j).Kind = " "c : j += 1 : End While
            Return j
        End Function

        Private Shared Function PrevIndex(tokens As List(Of Token), i As Integer) As Integer
            Dim j As Integer = i - 1
            While j >= 0 AndAlso tokens(j).Kind = " "c : j -= 1 : End While
            Return j
        End Function

        Private Shared ReadOnly Renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"left", "jleft"}, {"right", "jright"}, {"format", "jformat"}, {"len", "jlen"}, {"ucase", "upper"}, {"lcase", "lower"},
            {"mid", "jmid"}, {"instr", "jinstr"}, {"int", "jint"}, {"date", "jdate"}, {"replace", "jreplace"}, {"iif", "jiif"},
            {"isnull", "jisnull"}, {"substring", "jmid"}, {"trim", "jtrim"}, {"ltrim", "jltrim"}, {"rtrim", "jrtrim"}}

        Private Shared ReadOnly NumericFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"int", "val", "cint", "clng", "cdbl", "ccur", "csng", "year", "month", "day", "len"}

        ''' <summary>Jet SQL (and the T-SQL the code mixes in) as SQLite SQL.</summary>
        Friend Shared Function Translate(sql As String) As String
            Dim tokens As List(Of Token) = Tokenize(If(sql, ""))
            Dim firstWord As String = "", secondWord As String = ""
            For Each t As Token In tokens
                If t.Kind = "w"c Then
                    If firstWord = "" Then
                        firstWord = t.Text.ToUpperInvariant()
                    Else
                        secondWord = t.Text.ToUpperInvariant() : Exit For
                    End If
                End If
            Next
            Dim ddl As Boolean = (firstWord = "CREATE" OrElse firstWord = "ALTER") AndAlso secondWord = "TABLE"
            Dim depth As Integer = 0
            Dim limits As New Dictionary(Of Integer, String)
            Dim casts As New HashSet(Of Integer)
            Dim sb As New StringBuilder()
            Dim i As Integer = 0
            While i < tokens.Count
                Dim t As Token = tokens(i)
                Dim up As String = t.Text.ToUpperInvariant()
                Dim nx As Integer = NextIndex(tokens, i)
                Dim nextText As String = If(nx < tokens.Count, tokens(nx).Text, "")
                Dim pv As Integer = PrevIndex(tokens, i)
                Dim prevText As String = If(pv >= 0, tokens(pv).Text, "")
                Select Case t.Kind
                    Case "p"c
                        If t.Text = "(" Then
                            depth += 1
                        ElseIf t.Text = ")" Then
                            If limits.ContainsKey(depth) Then sb.Append(" LIMIT " & limits(depth)) : limits.Remove(depth)
                            If casts.Remove(depth) Then sb.Append(")") : depth -= 1 : sb.Append(" AS NUMERIC)") : i += 1 : Continue While
                            depth -= 1
                        End If
                        If t.Text = "&" Then
                            ' Jet's & treats Null as an empty text ("a" & Null gives "a").
                            ' SQLite's || gives NULL when either side is NULL, so a concatenation
                            ' with a Null field comes back Null here.
                            sb.Append("||")
                        ElseIf t.Text = "?" Then
                            sb.Append("?")
                        ElseIf t.Text = ";" AndAlso limits.ContainsKey(depth) Then
                            sb.Append(" LIMIT " & limits(depth) & ";") : limits.Remove(depth)
                        Else
                            sb.Append(t.Text)
                        End If
                    Case "w"c
                        If firstWord = "UPDATE" AndAlso nextText = "." AndAlso (prevText.ToUpperInvariant() = "SET" OrElse prevText = ",") AndAlso
                           tokens.Count > NextIndex(tokens, NextIndex(tokens, nx)) AndAlso tokens(NextIndex(tokens, NextIndex(tokens, nx))).Text = "=" Then
                            ' UPDATE t SET t.column = ...: SQLite names the column alone
                            i = nx
                        ElseIf up = "@@IDENTITY" Then
                            sb.Append("last_insert_rowid()")
                        ElseIf t.Text.StartsWith("@") Then
                            sb.Append("?")
                        ElseIf ddl AndAlso DdlTypes.ContainsKey(up) AndAlso pv >= 0 AndAlso (tokens(pv).Kind = "w"c OrElse tokens(pv).Kind = "i"c) AndAlso
                               Not {"TABLE", "ADD", "COLUMN", "ALTER", "CREATE"}.Contains(prevText.ToUpperInvariant()) Then
                            sb.Append(DdlTypes(up))
                            ' The size in brackets, as in TEXT(50), is dropped, so SQLite stores
                            ' text of any length. Jet refuses a value longer than the field's
                            ' declared size.
                            If nextText = "(" Then i = tokens.FindIndex(nx, Function(x) x.Text = ")")
                            If DdlTypes(up).Contains("PRIMARY KEY") Then
                                ' COUNTER PRIMARY KEY: the key is already said
                                Dim k1 As Integer = NextIndex(tokens, i), k2 As Integer = NextIndex(tokens, k1)
                                If k2 < tokens.Count AndAlso tokens(k1).Text.ToUpperInvariant() = "PRIMARY" AndAlso tokens(k2).Text.ToUpperInvariant() = "KEY" Then i = k2
                            ElseIf firstWord = "CREATE" AndAlso {"JETCURRENCY", "JETDOUBLE", "JETINT"}.Contains(DdlTypes(up)) Then
                                ' A number or currency column of a table takes the default 0, as Access's table designer gives it,
                                ' unless it has a default or is the key.
                                Dim words As New List(Of String), d As Integer = 0, j As Integer = i + 1
                                While j < tokens.Count AndAlso Not (d = 0 AndAlso (tokens(j).Text = "," OrElse tokens(j).Text = ")"))
                                    If tokens(j).Text = "(" Then d += 1
                                    If tokens(j).Text = ")" Then d -= 1
                                    words.Add(tokens(j).Text.ToUpperInvariant())
                                    j += 1
                                End While
                                If Not words.Contains("DEFAULT") AndAlso Not words.Contains("PRIMARY") Then sb.Append(" DEFAULT 0")
                            End If
                        ElseIf up = "TRUE" AndAlso prevText <> "." Then
                            sb.Append("-1")
                        ElseIf up = "FALSE" AndAlso prevText <> "." Then
                            sb.Append("0")
                        ElseIf up = "DISTINCTROW" Then
                            ' DISTINCT drops rows that repeat in the selected columns only. Jet's
                            ' DISTINCTROW compares whole rows of the underlying tables, so a query
                            ' that Jet returns with repeated values can return fewer rows here.
                            sb.Append("DISTINCT")
                        ElseIf up = "TOP" AndAlso tokens(nx).Kind = "n"c Then
                            ' LIMIT stops at exactly n rows, whereas Jet's TOP n also returns the
                            ' rows that tie with the last one on the ORDER BY columns.
                            limits(depth) = tokens(nx).Text
                            i = nx
                            ' PERCENT is dropped, so TOP 10 PERCENT becomes LIMIT 10 and gives ten
                            ' rows. Jet returns ten percent of the rows instead.
                            If tokens(NextIndex(tokens, i)).Text.ToUpperInvariant() = "PERCENT" Then i = NextIndex(tokens, i)
                        ElseIf up = "DELETE" AndAlso nextText = "*" Then
                            sb.Append("DELETE")
                            i = nx
                        ElseIf up = "DELETE" AndAlso nx < tokens.Count AndAlso tokens(nx).Kind <> " "c AndAlso nextText.ToUpperInvariant() <> "FROM" AndAlso
                               tokens.FindIndex(nx, Function(x) x.Text.ToUpperInvariant() = "FROM") > nx Then
                            ' DELETE tabela.* FROM tabela ...
                            sb.Append("DELETE")
                            i = tokens.FindIndex(nx, Function(x) x.Text.ToUpperInvariant() = "FROM") - 1
                        ElseIf up = "CONVERT" AndAlso nextText = "(" Then
                            ' T-SQL convert(type, value[, style]): the type goes as text
                            Dim ty As Integer = NextIndex(tokens, nx)
                            sb.Append("jconvert('" & tokens(ty).Text & "'")
                            i = ty
                            ' The length in varchar(10) is skipped, so CONVERT returns the whole
                            ' text, whereas SQL Server cuts the result to the declared length.
                            If NextIndex(tokens, i) < tokens.Count AndAlso tokens(NextIndex(tokens, i)).Text = "(" Then i = tokens.FindIndex(i, Function(x) x.Text = ")")
                        ElseIf nextText = "(" AndAlso NumericFunctions.Contains(up) AndAlso prevText <> "." Then
                            ' Jet compares a number function's result with a quoted number as numbers: CAST gives it numeric affinity
                            sb.Append("CAST(" & If(Renamed.ContainsKey(up), Renamed(up), t.Text))
                            casts.Add(depth + 1)
                        ElseIf nextText = "(" AndAlso Renamed.ContainsKey(up) AndAlso prevText <> "." Then
                            sb.Append(Renamed(up))
                        ElseIf up = "MOD" Then
                            ' Jet's Mod rounds both operands to whole numbers first, so 5.7 Mod 2
                            ' is 6 Mod 2, which is 0. SQLite's % truncates them to integers, so
                            ' 5.7 % 2 is 5 % 2, which is 1.
                            sb.Append("%")
                        Else
                            sb.Append(t.Text)
                        End If
                    Case "s"c
                        ' A quoted number in arithmetic ("valor * '0,1'") is read as Jet reads it under pt-BR.
                        Dim n As Double
                        If ({"*", "/"}.Contains(prevText) OrElse {"*", "/"}.Contains(nextText)) AndAlso ParseNumber(t.Text.Substring(1, t.Text.Length - 2).Trim(), n) Then
                            sb.Append(n.ToString("R", Inv))
                        Else
                            sb.Append(t.Text)
                        End If
                    Case Else
                        sb.Append(t.Text)
                End Select
                i += 1
            End While
            If limits.ContainsKey(0) Then
                Dim s As String = sb.ToString().TrimEnd()
                If s.EndsWith(";") Then s = s.Substring(0, s.Length - 1)
                Return s & " LIMIT " & limits(0)
            End If
            Return sb.ToString()
        End Function

        ' ---------------------------------------------------------------- Jet's functions

        Friend Shared Function Arg(args As Object(), i As Integer) As Object
            If args Is Nothing OrElse i >= args.Length Then Return Nothing
            Return args(i)
        End Function

        Friend Shared Function IsNull(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull
        End Function

        Friend Shared Function Str(v As Object) As String
            If IsNull(v) Then Return Nothing
            If TypeOf v Is Double Then Return DirectCast(v, Double).ToString(PtBr)
            Return v.ToString()
        End Function

        Friend Shared Function Num(v As Object) As Double
            If IsNull(v) Then Return 0
            If TypeOf v Is String Then
                Dim d As Double
                If Double.TryParse(DirectCast(v, String), NumberStyles.Any, Inv, d) Then Return d
                If Double.TryParse(DirectCast(v, String), NumberStyles.Any, PtBr, d) Then Return d
                Return 0
            End If
            Return Convert.ToDouble(v, Inv)
        End Function

        Friend Shared Function AsDate(v As Object) As Object
            If IsNull(v) Then Return Nothing
            If TypeOf v Is Date Then Return v
            Dim d As Date
            If TypeOf v Is String AndAlso TryDate(DirectCast(v, String), d) Then Return d
            If TypeOf v Is Double OrElse TypeOf v Is Long Then Return Date.FromOADate(Convert.ToDouble(v))
            Return Nothing
        End Function

        Friend Shared Function Stored(d As Date) As String
            Return d.ToString(DateFormat, Inv)
        End Function

        Friend MustInherit Class JetFunction
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                Dim r As Object = Run(args)
                If r Is Nothing Then Return DBNull.Value
                Return ToStored(r)
            End Function
            Protected MustOverride Function Run(args As Object()) As Object
        End Class

        <SqliteFunction(Name:="jleft", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class FnLeft : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Strings.Left(Str(a(0)), CInt(Num(a(1))))
            End Function
        End Class

        <SqliteFunction(Name:="jright", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class FnRight : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Strings.Right(Str(a(0)), CInt(Num(a(1))))
            End Function
        End Class

        <SqliteFunction(Name:="jmid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnMid : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                If a.Length > 2 Then Return Strings.Mid(Str(a(0)), CInt(Num(a(1))), CInt(Num(a(2))))
                Return Strings.Mid(Str(a(0)), CInt(Num(a(1))))
            End Function
        End Class

        <SqliteFunction(Name:="jlen", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnLen : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return CLng(Str(a(0)).Length)
            End Function
        End Class

        <SqliteFunction(Name:="jtrim", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnTrim : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Str(a(0)).Trim(" "c)
            End Function
        End Class

        <SqliteFunction(Name:="jltrim", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnLTrim : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Str(a(0)).TrimStart(" "c)
            End Function
        End Class

        <SqliteFunction(Name:="jrtrim", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnRTrim : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Str(a(0)).TrimEnd(" "c)
            End Function
        End Class

        <SqliteFunction(Name:="jreplace", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Friend Class FnReplace : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Str(a(0)).Replace(Str(a(1)), If(Str(a(2)), ""))
            End Function
        End Class

        <SqliteFunction(Name:="jinstr", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnInStr : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                ' Jet's InStr gives Null when either text is Null. Here a Null counts as an empty
                ' text, so the result is a number instead: 0 when the searched text is Null, the
                ' start position when the sought text is Null.
                If a.Length = 2 Then Return CLng(Strings.InStr(If(Str(a(0)), ""), If(Str(a(1)), ""), CompareMethod.Text))
                Return CLng(Strings.InStr(CInt(Num(a(0))), If(Str(a(1)), ""), If(Str(a(2)), ""), CompareMethod.Text))
            End Function
        End Class

        <SqliteFunction(Name:="val", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnVal : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                ' A Null gives 0 here, whereas Val(Null) in VBA is an error (invalid use of Null).
                If IsNull(a(0)) Then Return 0.0
                If TypeOf a(0) Is Long OrElse TypeOf a(0) Is Double Then Return a(0)
                Return Conversion.Val(Str(a(0)))
            End Function
        End Class

        <SqliteFunction(Name:="jint", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnInt : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return CLng(Math.Floor(Num(a(0))))
            End Function
        End Class

        <SqliteFunction(Name:="cint", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCInt : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                ' Jet's CInt raises an overflow outside -32768 to 32767. Here any value that fits
                ' a Long is returned as it is, so CInt(40000) gives 40000.
                Return CLng(Math.Round(Num(a(0)), MidpointRounding.ToEven))
            End Function
        End Class

        <SqliteFunction(Name:="clng", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCLng : Inherits FnCInt
        End Class

        <SqliteFunction(Name:="cdbl", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCDbl : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Num(a(0))
            End Function
        End Class

        ''' <summary>
        ''' CCur returns an unrounded Double here. Jet's CCur gives a Currency rounded to four
        ''' decimal places, so CCur(1.23456) is 1.2346.
        ''' </summary>
        <SqliteFunction(Name:="ccur", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCCur : Inherits FnCDbl
        End Class

        ''' <summary>
        ''' CSng returns a full Double here, whereas Jet's CSng rounds the value to single
        ''' precision.
        ''' </summary>
        <SqliteFunction(Name:="csng", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCSng : Inherits FnCDbl
        End Class

        <SqliteFunction(Name:="cstr", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCStr : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Return Str(a(0))
            End Function
        End Class

        <SqliteFunction(Name:="cdate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnCDate : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Return AsDate(a(0))
            End Function
        End Class

        <SqliteFunction(Name:="datevalue", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnDateValue : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Dim d As Object = AsDate(a(0))
                If d Is Nothing Then Return Nothing
                Return DirectCast(d, Date).Date
            End Function
        End Class

        <SqliteFunction(Name:="ucase", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnUCase : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Str(a(0)).ToUpper()
            End Function
        End Class

        <SqliteFunction(Name:="upper", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnUpper : Inherits FnUCase
        End Class

        <SqliteFunction(Name:="lcase", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnLCase : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Return Str(a(0)).ToLower()
            End Function
        End Class

        <SqliteFunction(Name:="lower", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnLower : Inherits FnLCase
        End Class

        <SqliteFunction(Name:="jiif", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Friend Class FnIIf : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Return If(Not IsNull(a(0)) AndAlso Num(a(0)) <> 0, a(1), a(2))
            End Function
            Public Overrides Function Invoke(args As Object()) As Object
                Dim r As Object = Run(args)
                Return If(r, DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="nz", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnNz : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If Not IsNull(a(0)) Then Return a(0)
                If a.Length > 1 Then Return a(1)
                ' Without a second argument, a Null gives 0 here. In a Jet query, Nz without that
                ' argument gives an empty text.
                Return 0L
            End Function
            Public Overrides Function Invoke(args As Object()) As Object
                Return If(Run(args), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="jisnull", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnIsNull : Inherits FnNz
            Protected Overrides Function Run(a As Object()) As Object
                If a.Length = 1 Then Return IsNull(a(0))
                Return MyBase.Run(a)
            End Function
        End Class

        <SqliteFunction(Name:="year", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnYear : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Dim d As Object = AsDate(a(0))
                If d Is Nothing Then Return Nothing
                Return CLng(DirectCast(d, Date).Year)
            End Function
        End Class

        <SqliteFunction(Name:="month", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnMonth : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Dim d As Object = AsDate(a(0))
                If d Is Nothing Then Return Nothing
                Return CLng(DirectCast(d, Date).Month)
            End Function
        End Class

        <SqliteFunction(Name:="day", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class FnDay : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Dim d As Object = AsDate(a(0))
                If d Is Nothing Then Return Nothing
                Return CLng(DirectCast(d, Date).Day)
            End Function
        End Class

        <SqliteFunction(Name:="now", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Friend Class FnNow : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Return New Date(Date.Now.Ticks - Date.Now.Ticks Mod TimeSpan.TicksPerSecond)
            End Function
        End Class

        ''' <summary>
        ''' GETDATE shares Now's rounding down to whole seconds here, whereas SQL Server's GETDATE
        ''' keeps fractions of a second.
        ''' </summary>
        <SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Friend Class FnGetDate : Inherits FnNow
        End Class

        <SqliteFunction(Name:="jdate", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnDate : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If a.Length = 0 Then Return Date.Today
                Dim d As Object = AsDate(a(0))
                If d Is Nothing Then Return Nothing
                Return DirectCast(d, Date).Date
            End Function
        End Class

        Friend Shared Function Interval(unit As String) As DateInterval
            Select Case unit.ToLowerInvariant()
                Case "yyyy" : Return DateInterval.Year
                Case "q" : Return DateInterval.Quarter
                Case "m" : Return DateInterval.Month
                Case "y" : Return DateInterval.DayOfYear
                Case "w" : Return DateInterval.Weekday
                Case "ww" : Return DateInterval.WeekOfYear
                Case "h" : Return DateInterval.Hour
                Case "n" : Return DateInterval.Minute
                Case "s" : Return DateInterval.Second
            End Select
            ' Any unit not listed, a misspelled one included, counts as days here. VBA's DateAdd
            ' and DateDiff reject an unknown interval with an error.
            Return DateInterval.Day
        End Function

        <SqliteFunction(Name:="dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Friend Class FnDateAdd : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Dim d As Object = AsDate(a(2))
                If d Is Nothing Then Return Nothing
                Return DateAndTime.DateAdd(Interval(Str(a(0))), Num(a(1)), DirectCast(d, Date))
            End Function
        End Class

        <SqliteFunction(Name:="datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Friend Class FnDateDiff : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                Dim d1 As Object = AsDate(a(1)), d2 As Object = AsDate(a(2))
                If d1 Is Nothing OrElse d2 Is Nothing Then Return Nothing
                Return DateAndTime.DateDiff(Interval(Str(a(0))), DirectCast(d1, Date), DirectCast(d2, Date))
            End Function
        End Class

        ''' <summary>Jet's Format: a date with VBA's day/month/year letters, or a number with a .NET/VBA pattern.</summary>
        <SqliteFunction(Name:="jformat", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnFormat : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(0)) Then Return Nothing
                Dim pattern As String = If(a.Length > 1, Str(a(1)), "")
                Dim d As Object = Nothing
                If TypeOf a(0) Is String Then d = AsDate(a(0))
                If d IsNot Nothing Then
                    Dim p As String = pattern
                    ' One "h" anywhere in the pattern keeps every "m" as minutes, so "dd/mm/yyyy
                    ' hh:nn" shows the minutes where the month should be. VBA reads "m" as minutes
                    ' only right after an hour.
                    If Not p.ToLowerInvariant().Contains("h") Then p = p.Replace("m", "M")
                    p = p.Replace("n", "m")
                    ' An empty pattern shows only the day as dd/MM/yyyy and drops any time. Jet's
                    ' Format without a pattern gives the general date, which includes the time
                    ' when there is one.
                    If p = "" Then p = "dd/MM/yyyy"
                    Return DirectCast(d, Date).ToString(p, PtBr)
                End If
                If pattern = "" Then Return Str(a(0))
                Return Strings.Format(Num(a(0)), pattern)
            End Function
        End Class

        <SqliteFunction(Name:="jconvert", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class FnConvert : Inherits JetFunction
            Protected Overrides Function Run(a As Object()) As Object
                If IsNull(a(1)) Then Return Nothing
                Dim ty As String = Str(a(0)).ToLowerInvariant()
                If ty.Contains("date") Then Return AsDate(a(1))
                ' CLng rounds to the nearest whole number, so 2.7 becomes 3. SQL Server's CONVERT
                ' to int truncates a decimal value, so 2.7 becomes 2.
                If ty.Contains("int") Then Return CLng(Num(a(1)))
                If ty.Contains("dec") OrElse ty.Contains("num") OrElse ty.Contains("float") OrElse ty.Contains("money") Then Return Num(a(1))
                Dim d As Object = If(TypeOf a(1) Is String, AsDate(a(1)), Nothing)
                If d IsNot Nothing AndAlso a.Length > 2 Then
                    Select Case CInt(Num(a(2)))
                        Case 103 : Return DirectCast(d, Date).ToString("dd/MM/yyyy", Inv)
                        Case 101 : Return DirectCast(d, Date).ToString("MM/dd/yyyy", Inv)
                        Case 112 : Return DirectCast(d, Date).ToString("yyyyMMdd", Inv)
                        Case 108 : Return DirectCast(d, Date).ToString("HH:mm:ss", Inv)
                    End Select
                End If
                Return Str(a(1))
            End Function
        End Class

    End Class

End Namespace
