' Looks up one payment condition in the "condições" table and turns the first matching row into a
' Model.CondPagto object, or returns Nothing when no row matches. Both public lookups build a
' one-parameter SQL text and pass it to Consultar. Consultar opens an OleDb connection, runs the
' reader and hands the positioned row to AtualizaCampos, which copies the code, the description,
' 24 "prazo" text fields and 24 "coef" numeric fields. The class reads and writes mysql, Conexao,
' cmd and MyDR but does not declare them, so it shares that state with whatever else assigns them,
' and each call overwrites them.
Imports Gerador_Relatório_Excel.Model

Namespace DAO
''' <summary>
''' Data-access counterpart of Model.CondPagto; the lookup methods have no As clause, so callers
''' receive the result typed as Object.
''' </summary>
Public Class CondPagto
    ''' <summary>
    ''' Searches by código; a nonnumeric code is still sent, as text, rather than rejected.
    ''' </summary>
    Public Function ConsultarCondiçãoPorCódigo(ByVal Código As String)
        mysql = "select * from condições where código= ?"
        ' A numeric string such as "15" is sent as Decimal 15 so it compares with a numeric
        ' column; a value like "A1" fails IsNumeric and goes through unchanged as a String.
        Return Consultar(mysql, If(IsNumeric(Código), CObj(CDec(Código)), CObj(Código)))
    End Function
    ''' <summary>
    ''' Exact-match search on descrição; only the first matching row is returned, so duplicate
    ''' descriptions resolve to whichever row the database yields first.
    ''' </summary>
    Public Function ConsultarCondiçãoPorDescrição(ByVal Descrição As String)
        mysql = "select * from condições where descrição= ?"
        ' A Nothing description is replaced by an empty string before it becomes the parameter
        ' value.
        Return Consultar(mysql, If(Descrição, ""))
    End Function
    ''' <summary>
    ''' Shared executor for both lookups; it expects SQL with exactly one "?" placeholder and fills
    ''' it with valor.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, not by name, so the "?" name is only a label; the
        ' value fills the single placeholder in mysql.
        cmd.Parameters.AddWithValue("?", valor)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes the connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is read; any further matches are ignored.
            If MyDR.Read Then
                ' AtualizaCampos reads the current row through MyDR, so it must run here, while
                ' the reader is open and positioned. The Finally block closes the connection only
                ' after this value has been computed.
                Return AtualizaCampos()

            Else
                ' No matching row gives Nothing, and callers must test for it before using the
                ' result.
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally

            ' Runs on every path, including after a successful Return, so the connection opened
            ' above is closed even when reading or mapping throws.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Maps the current MyDR row onto a new Model.CondPagto. Every named column must exist in the
    ''' result set, because looking up a missing column name on the reader throws.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Condição As New Model.CondPagto
        ' código and descrição are copied without a DBNull check, unlike the prazo and coef
        ' columns below.
        Condição.Código = MyDR.Item("código")
        Condição.descrição = MyDR.Item("descrição")

        ' Same three-way rule for all 24 prazo columns: a database null becomes an empty string,
        ' and non-blank text is copied as read, untrimmed. Whitespace-only text, such as "   ",
        ' matches neither branch, so the field keeps whatever default Model.CondPagto gave it.
        If IsDBNull(MyDR.Item("prazo1")) Then
            Condição.prazo1 = ""
        ElseIf Trim(MyDR.Item("prazo1")) <> "" Then
            Condição.prazo1 = MyDR.Item("prazo1")
        End If
        If IsDBNull(MyDR.Item("prazo2")) Then
            Condição.prazo2 = ""
        ElseIf Trim(MyDR.Item("prazo2")) <> "" Then
            Condição.prazo2 = MyDR.Item("prazo2")
        End If
        If IsDBNull(MyDR.Item("prazo3")) Then
            Condição.prazo3 = ""
        ElseIf Trim(MyDR.Item("prazo3")) <> "" Then
            Condição.prazo3 = MyDR.Item("prazo3")
        End If
        If IsDBNull(MyDR.Item("prazo4")) Then
            Condição.prazo4 = ""
        ElseIf Trim(MyDR.Item("prazo4")) <> "" Then
            Condição.prazo4 = MyDR.Item("prazo4")
        End If
        If IsDBNull(MyDR.Item("prazo5")) Then
            Condição.prazo5 = ""
        ElseIf Trim(MyDR.Item("prazo5")) <> "" Then
            Condição.prazo5 = MyDR.Item("prazo5")
        End If
        If IsDBNull(MyDR.Item("prazo6")) Then
            Condição.prazo6 = ""
        ElseIf Trim(MyDR.Item("prazo6")) <> "" Then
            Condição.prazo6 = MyDR.Item("prazo6")
        End If
        If IsDBNull(MyDR.Item("prazo7")) Then
            Condição.prazo7 = ""
        ElseIf Trim(MyDR.Item("prazo7")) <> "" Then
            Condição.prazo7 = MyDR.Item("prazo7")
        End If
        If IsDBNull(MyDR.Item("prazo8")) Then
            Condição.prazo8 = ""
        ElseIf Trim(MyDR.Item("prazo8")) <> "" Then
            Condição.prazo8 = MyDR.Item("prazo8")
        End If
        If IsDBNull(MyDR.Item("prazo9")) Then
            Condição.prazo9 = ""
        ElseIf Trim(MyDR.Item("prazo9")) <> "" Then
            Condição.prazo9 = MyDR.Item("prazo9")
        End If
        If IsDBNull(MyDR.Item("prazo10")) Then
            Condição.prazo10 = ""
        ElseIf Trim(MyDR.Item("prazo10")) <> "" Then
            Condição.prazo10 = MyDR.Item("prazo10")
        End If
        ' From prazo11 onward some properties are written with a capital P; VB names are
        ' case-insensitive, so these are the same kind of assignment to the model's members.
        If IsDBNull(MyDR.Item("prazo11")) Then
            Condição.Prazo11 = ""
        ElseIf Trim(MyDR.Item("prazo11")) <> "" Then
            Condição.Prazo11 = MyDR.Item("prazo11")
        End If
        If IsDBNull(MyDR.Item("prazo12")) Then
            Condição.Prazo12 = ""
        ElseIf Trim(MyDR.Item("prazo12")) <> "" Then
            Condição.Prazo12 = MyDR.Item("prazo12")
        End If
        If IsDBNull(MyDR.Item("prazo13")) Then
            Condição.Prazo13 = ""
        ElseIf Trim(MyDR.Item("prazo13")) <> "" Then
            Condição.Prazo13 = MyDR.Item("prazo13")
        End If
        If IsDBNull(MyDR.Item("prazo14")) Then
            Condição.Prazo14 = ""
        ElseIf Trim(MyDR.Item("prazo14")) <> "" Then
            Condição.Prazo14 = MyDR.Item("prazo14")
        End If
        If IsDBNull(MyDR.Item("prazo15")) Then
            Condição.Prazo15 = ""
        ElseIf Trim(MyDR.Item("prazo15")) <> "" Then
            Condição.Prazo15 = MyDR.Item("prazo15")
        End If
        If IsDBNull(MyDR.Item("prazo16")) Then
            Condição.Prazo16 = ""
        ElseIf Trim(MyDR.Item("prazo16")) <> "" Then
            Condição.Prazo16 = MyDR.Item("prazo16")
        End If
        If IsDBNull(MyDR.Item("prazo17")) Then
            Condição.Prazo17 = ""
        ElseIf Trim(MyDR.Item("prazo17")) <> "" Then
            Condição.Prazo17 = MyDR.Item("prazo17")
        End If
        If IsDBNull(MyDR.Item("prazo18")) Then
            Condição.prazo18 = ""
        ElseIf Trim(MyDR.Item("prazo18")) <> "" Then
            Condição.prazo18 = MyDR.Item("prazo18")
        End If
        If IsDBNull(MyDR.Item("prazo19")) Then
            Condição.Prazo19 = ""
        ElseIf Trim(MyDR.Item("prazo19")) <> "" Then
            Condição.Prazo19 = MyDR.Item("prazo19")
        End If
        If IsDBNull(MyDR.Item("prazo20")) Then
            Condição.Prazo20 = ""
        ElseIf Trim(MyDR.Item("prazo20")) <> "" Then
            Condição.Prazo20 = MyDR.Item("prazo20")
        End If
        If IsDBNull(MyDR.Item("prazo21")) Then
            Condição.Prazo21 = ""
        ElseIf Trim(MyDR.Item("prazo21")) <> "" Then
            Condição.Prazo21 = MyDR.Item("prazo21")
        End If
        If IsDBNull(MyDR.Item("prazo22")) Then
            Condição.Prazo22 = ""
        ElseIf Trim(MyDR.Item("prazo22")) <> "" Then
            Condição.Prazo22 = MyDR.Item("prazo22")
        End If
        If IsDBNull(MyDR.Item("prazo23")) Then
            Condição.Prazo23 = ""
        ElseIf Trim(MyDR.Item("prazo23")) <> "" Then
            Condição.Prazo23 = MyDR.Item("prazo23")
        End If
        If IsDBNull(MyDR.Item("prazo24")) Then
            Condição.Prazo24 = ""
        ElseIf Trim(MyDR.Item("prazo24")) <> "" Then
            Condição.Prazo24 = MyDR.Item("prazo24")
        End If
        ' For the 24 coef columns a database null becomes 0, and any other value, including 0
        ' itself, is copied unchanged. A condition with two installments might therefore carry
        ' coef1 and coef2 from the row and 0 for coef3 through coef24 when those are null.
        If IsDBNull(MyDR.Item("coef1")) Then
            Condição.coef1 = 0
        Else
            Condição.coef1 = MyDR.Item("coef1")
        End If
        If IsDBNull(MyDR.Item("coef2")) Then
            Condição.coef2 = 0
        Else
            Condição.coef2 = MyDR.Item("coef2")
        End If
        If IsDBNull(MyDR.Item("coef3")) Then
            Condição.coef3 = 0
        Else
            Condição.coef3 = MyDR.Item("coef3")
        End If
        If IsDBNull(MyDR.Item("coef4")) Then
            Condição.coef4 = 0
        Else
            Condição.coef4 = MyDR.Item("coef4")
        End If
        If IsDBNull(MyDR.Item("coef5")) Then
            Condição.coef5 = 0
        Else
            Condição.coef5 = MyDR.Item("coef5")
        End If
        If IsDBNull(MyDR.Item("coef6")) Then
            Condição.coef6 = 0
        Else
            Condição.coef6 = MyDR.Item("coef6")
        End If
        If IsDBNull(MyDR.Item("coef7")) Then
            Condição.coef7 = 0
        Else
            Condição.coef7 = MyDR.Item("coef7")
        End If
        If IsDBNull(MyDR.Item("coef8")) Then
            Condição.coef8 = 0
        Else
            Condição.coef8 = MyDR.Item("coef8")
        End If
        If IsDBNull(MyDR.Item("coef9")) Then
            Condição.coef9 = 0
        Else
            Condição.coef9 = MyDR.Item("coef9")
        End If
        If IsDBNull(MyDR.Item("coef10")) Then
            Condição.coef10 = 0
        Else
            Condição.coef10 = MyDR.Item("coef10")
        End If
        If IsDBNull(MyDR.Item("coef11")) Then
            Condição.coef11 = 0
        Else
            Condição.coef11 = MyDR.Item("coef11")
        End If
        If IsDBNull(MyDR.Item("coef12")) Then
            Condição.coef12 = 0
        Else
            Condição.coef12 = MyDR.Item("coef12")
        End If
        If IsDBNull(MyDR.Item("coef13")) Then
            Condição.coef13 = 0
        Else
            Condição.coef13 = MyDR.Item("coef13")
        End If
        If IsDBNull(MyDR.Item("coef14")) Then
            Condição.coef14 = 0
        Else
            Condição.coef14 = MyDR.Item("coef14")
        End If
        If IsDBNull(MyDR.Item("coef15")) Then
            Condição.coef15 = 0
        Else
            Condição.coef15 = MyDR.Item("coef15")
        End If
        If IsDBNull(MyDR.Item("coef16")) Then
            Condição.coef16 = 0
        Else
            Condição.coef16 = MyDR.Item("coef16")
        End If
        If IsDBNull(MyDR.Item("coef17")) Then
            Condição.coef17 = 0
        Else
            Condição.coef17 = MyDR.Item("coef17")
        End If
        If IsDBNull(MyDR.Item("coef18")) Then
            Condição.coef18 = 0
        Else
            Condição.coef18 = MyDR.Item("coef18")
        End If
        If IsDBNull(MyDR.Item("coef19")) Then
            Condição.coef19 = 0
        Else
            Condição.coef19 = MyDR.Item("coef19")
        End If
        If IsDBNull(MyDR.Item("coef20")) Then
            Condição.coef20 = 0
        Else
            Condição.coef20 = MyDR.Item("coef20")
        End If
        If IsDBNull(MyDR.Item("coef21")) Then
            Condição.coef21 = 0
        Else
            Condição.coef21 = MyDR.Item("coef21")
        End If
        If IsDBNull(MyDR.Item("coef22")) Then
            Condição.coef22 = 0
        Else
            Condição.coef22 = MyDR.Item("coef22")
        End If
        If IsDBNull(MyDR.Item("coef23")) Then
            Condição.coef23 = 0
        Else
            Condição.coef23 = MyDR.Item("coef23")
        End If
        If IsDBNull(MyDR.Item("coef24")) Then
            Condição.coef24 = 0
        Else
            Condição.coef24 = MyDR.Item("coef24")
        End If

        ' The object returned here becomes Consultar's result, and through it the public lookup's
        ' result.
        Return Condição
    End Function
End Class
End Namespace
