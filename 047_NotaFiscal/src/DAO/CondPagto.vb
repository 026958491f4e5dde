' Reads one payment condition from the condições table, by numeric code or by exact description,
' and maps it to a Model.CondPagto holding a code, a description and 24 numbered prazo and coef
' values. Both public lookups feed Consultar, which binds the values in order, opens the
' connection and, when the first Read finds a row, calls AtualizaCampos while the reader is still
' positioned on it. Only the first matching row is used, and no match gives Nothing. Errors go
' back to the caller rather than being shown. The query text, command, connection and reader live
' in variables outside these methods, so AtualizaCampos depends on Consultar having just advanced
' MyDR.
Imports System.Data.OleDb
Imports NotaFiscal.Model
Namespace DAO
Public Class CondPagto

    ''' <summary>
    ''' Código must be numeric text. CLng runs before Consultar and outside its Try, so "15" is sent
    ''' as 15, "15.6" is rounded to 16, and "" or "abc" raises an InvalidCastException straight to
    ''' the caller.
    ''' </summary>
    Public Function ConsultarCondiçãoPorCódigo(Código As String)
        MySql = "select * from condições where código= ?"
        Return Consultar(MySql, CLng(Código))
    End Function

    ''' <summary>
    ''' The text is compared as the database compares it; no trimming or wildcard is added here.
    ''' </summary>
    Public Function ConsultarCondiçãoPorDescrição(Descrição As String)
        MySql = "select * from condições where descrição= ?"
        Return Consultar(MySql, Descrição)
    End Function

    ''' <summary>
    ''' Because OLE DB parameters are positional, valores must follow the order of the "?" marks in
    ''' mysql.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            ' Return AtualizaCampos() is evaluated before the Finally block runs, so the mapping
            ' reads from the open reader before the connection is closed. The connection is then
            ' released on the found, not-found and error paths alike.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            ' Failures reach the caller instead of yielding Nothing, and that includes a missing
            ' column hit inside AtualizaCampos.
            Throw Ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Must only run after MyDR.Read has returned True. It reads the current row by column name, so
    ''' a renamed or absent column throws.
    ''' </summary>
    Private Function AtualizaCampos() As Object

        Dim cond As New Global.NotaFiscal.Model.CondPagto()

        ' Código and descrição have no DBNull check, unlike every other column read below.
        cond.Código = MyDR("código")
        cond.descrição = MyDR("descrição")

        ' Each prazo column is handled in one of three ways. DBNull sets the property to "". A
        ' value that is blank after Trim leaves the property at whatever the new model holds.
        ' Anything else is assigned as read, without trimming. For a text column, "  " keeps the
        ' default, while " 30" is stored as " 30" with its leading space.
        If IsDBNull(MyDR("prazo1")) Then
            cond.prazo1 = ""
        Else
            If Trim(MyDR("prazo1")) = "" Then
            Else
                cond.prazo1 = MyDR("prazo1")
            End If
        End If

        ' Same three-way handling as prazo1, repeated for prazo2 through prazo24.
        If IsDBNull(MyDR("prazo2")) Then
            cond.prazo2 = ""
        Else
            If Trim(MyDR("prazo2")) = "" Then
            Else
                cond.prazo2 = MyDR("prazo2")
            End If
        End If

        If IsDBNull(MyDR("prazo3")) Then
            cond.prazo3 = ""
        Else
            If Trim(MyDR("prazo3")) = "" Then
            Else
                cond.prazo3 = MyDR("prazo3")
            End If
        End If

        If IsDBNull(MyDR("prazo4")) Then
            cond.prazo4 = ""
        Else
            If Trim(MyDR("prazo4")) = "" Then
            Else
                cond.prazo4 = MyDR("prazo4")
            End If
        End If

        If IsDBNull(MyDR("prazo5")) Then
            cond.prazo5 = ""
        Else
            If Trim(MyDR("prazo5")) = "" Then
            Else
                cond.prazo5 = MyDR("prazo5")
            End If
        End If

        If IsDBNull(MyDR("prazo6")) Then
            cond.prazo6 = ""
        Else
            If Trim(MyDR("prazo6")) = "" Then
            Else
                cond.prazo6 = MyDR("prazo6")
            End If
        End If

        If IsDBNull(MyDR("prazo7")) Then
            cond.prazo7 = ""
        Else
            If Trim(MyDR("prazo7")) = "" Then
            Else
                cond.prazo7 = MyDR("prazo7")
            End If
        End If

        If IsDBNull(MyDR("prazo8")) Then
            cond.prazo8 = ""
        Else
            If Trim(MyDR("prazo8")) = "" Then
            Else
                cond.prazo8 = MyDR("prazo8")
            End If
        End If

        If IsDBNull(MyDR("prazo9")) Then
            cond.prazo9 = ""
        Else
            If Trim(MyDR("prazo9")) = "" Then
            Else
                cond.prazo9 = MyDR("prazo9")
            End If
        End If

        If IsDBNull(MyDR("prazo10")) Then
            cond.prazo10 = ""
        Else
            If Trim(MyDR("prazo10")) = "" Then
            Else
                cond.prazo10 = MyDR("prazo10")
            End If
        End If

        ' The capital P is only spelling, because VB resolves member names without regard to case.
        If IsDBNull(MyDR("prazo11")) Then
            cond.Prazo11 = ""
        Else
            If Trim(MyDR("prazo11")) = "" Then
            Else
                cond.Prazo11 = MyDR("prazo11")
            End If
        End If

        If IsDBNull(MyDR("prazo12")) Then
            cond.Prazo12 = ""
        Else
            If Trim(MyDR("prazo12")) = "" Then
            Else
                cond.Prazo12 = MyDR("prazo12")
            End If
        End If

        If IsDBNull(MyDR("prazo13")) Then
            cond.Prazo13 = ""
        Else
            If Trim(MyDR("prazo13")) = "" Then
            Else
                cond.Prazo13 = MyDR("prazo13")
            End If
        End If

        If IsDBNull(MyDR("prazo14")) Then
            cond.Prazo14 = ""
        Else
            If Trim(MyDR("prazo14")) = "" Then
            Else
                cond.Prazo14 = MyDR("prazo14")
            End If
        End If

        If IsDBNull(MyDR("prazo15")) Then
            cond.Prazo15 = ""
        Else
            If Trim(MyDR("prazo15")) = "" Then
            Else
                cond.Prazo15 = MyDR("prazo15")
            End If
        End If

        If IsDBNull(MyDR("prazo16")) Then
            cond.Prazo16 = ""
        Else
            If Trim(MyDR("prazo16")) = "" Then
            Else
                cond.Prazo16 = MyDR("prazo16")
            End If
        End If

        If IsDBNull(MyDR("prazo17")) Then
            cond.Prazo17 = ""
        Else
            If Trim(MyDR("prazo17")) = "" Then
            Else
                cond.Prazo17 = MyDR("prazo17")
            End If
        End If

        If IsDBNull(MyDR("prazo18")) Then
            cond.prazo18 = ""
        Else
            If Trim(MyDR("prazo18")) = "" Then
            Else
                cond.prazo18 = MyDR("prazo18")
            End If
        End If

        If IsDBNull(MyDR("prazo19")) Then
            cond.Prazo19 = ""
        Else
            If Trim(MyDR("prazo19")) = "" Then
            Else
                cond.Prazo19 = MyDR("prazo19")
            End If
        End If

        If IsDBNull(MyDR("prazo20")) Then
            cond.Prazo20 = ""
        Else
            If Trim(MyDR("prazo20")) = "" Then
            Else
                cond.Prazo20 = MyDR("prazo20")
            End If
        End If

        If IsDBNull(MyDR("prazo21")) Then
            cond.Prazo21 = ""
        Else
            If Trim(MyDR("prazo21")) = "" Then
            Else
                cond.Prazo21 = MyDR("prazo21")
            End If
        End If

        If IsDBNull(MyDR("prazo22")) Then
            cond.Prazo22 = ""
        Else
            If Trim(MyDR("prazo22")) = "" Then
            Else
                cond.Prazo22 = MyDR("prazo22")
            End If
        End If

        If IsDBNull(MyDR("prazo23")) Then
            cond.Prazo23 = ""
        Else
            If Trim(MyDR("prazo23")) = "" Then
            Else
                cond.Prazo23 = MyDR("prazo23")
            End If
        End If

        If IsDBNull(MyDR("prazo24")) Then
            cond.Prazo24 = ""
        Else
            If Trim(MyDR("prazo24")) = "" Then
            Else
                cond.Prazo24 = MyDR("prazo24")
            End If
        End If

        ' Coefficients follow a simpler rule than the prazos. DBNull becomes 0, and any other
        ' value, including a stored 0, is assigned as read, with no blank check.
        If IsDBNull(MyDR("coef1")) Then
            cond.coef1 = 0
        Else
            cond.coef1 = MyDR("coef1")
        End If

        If IsDBNull(MyDR("coef2")) Then
            cond.coef2 = 0
        Else
            cond.coef2 = MyDR("coef2")
        End If

        If IsDBNull(MyDR("coef3")) Then
            cond.coef3 = 0
        Else
            cond.coef3 = MyDR("coef3")
        End If

        If IsDBNull(MyDR("coef4")) Then
            cond.coef4 = 0
        Else
            cond.coef4 = MyDR("coef4")
        End If

        If IsDBNull(MyDR("coef5")) Then
            cond.coef5 = 0
        Else
            cond.coef5 = MyDR("coef5")
        End If

        If IsDBNull(MyDR("coef6")) Then
            cond.coef6 = 0
        Else
            cond.coef6 = MyDR("coef6")
        End If

        If IsDBNull(MyDR("coef7")) Then
            cond.coef7 = 0
        Else
            cond.coef7 = MyDR("coef7")
        End If

        If IsDBNull(MyDR("coef8")) Then
            cond.coef8 = 0
        Else
            cond.coef8 = MyDR("coef8")
        End If

        If IsDBNull(MyDR("coef9")) Then
            cond.coef9 = 0
        Else
            cond.coef9 = MyDR("coef9")
        End If

        If IsDBNull(MyDR("coef10")) Then
            cond.coef10 = 0
        Else
            cond.coef10 = MyDR("coef10")
        End If

        If IsDBNull(MyDR("coef11")) Then
            cond.coef11 = 0
        Else
            cond.coef11 = MyDR("coef11")
        End If

        If IsDBNull(MyDR("coef12")) Then
            cond.coef12 = 0
        Else
            cond.coef12 = MyDR("coef12")
        End If

        If IsDBNull(MyDR("coef13")) Then
            cond.coef13 = 0
        Else
            cond.coef13 = MyDR("coef13")
        End If

        If IsDBNull(MyDR("coef14")) Then
            cond.coef14 = 0
        Else
            cond.coef14 = MyDR("coef14")
        End If

        If IsDBNull(MyDR("coef15")) Then
            cond.coef15 = 0
        Else
            cond.coef15 = MyDR("coef15")
        End If

        If IsDBNull(MyDR("coef16")) Then
            cond.coef16 = 0
        Else
            cond.coef16 = MyDR("coef16")
        End If

        If IsDBNull(MyDR("coef17")) Then
            cond.coef17 = 0
        Else
            cond.coef17 = MyDR("coef17")
        End If

        If IsDBNull(MyDR("coef18")) Then
            cond.coef18 = 0
        Else
            cond.coef18 = MyDR("coef18")
        End If

        If IsDBNull(MyDR("coef19")) Then
            cond.coef19 = 0
        Else
            cond.coef19 = MyDR("coef19")
        End If

        If IsDBNull(MyDR("coef20")) Then
            cond.coef20 = 0
        Else
            cond.coef20 = MyDR("coef20")
        End If

        If IsDBNull(MyDR("coef21")) Then
            cond.coef21 = 0
        Else
            cond.coef21 = MyDR("coef21")
        End If

        If IsDBNull(MyDR("coef22")) Then
            cond.coef22 = 0
        Else
            cond.coef22 = MyDR("coef22")
        End If

        If IsDBNull(MyDR("coef23")) Then
            cond.coef23 = 0
        Else
            cond.coef23 = MyDR("coef23")
        End If

        If IsDBNull(MyDR("coef24")) Then
            cond.coef24 = 0
        Else
            cond.coef24 = MyDR("coef24")
        End If

        ' All 24 prazo and 24 coef properties have been visited by this point, so only the
        ' blank-prazo case leaves a property at its constructor value.
        Return cond

    End Function

End Class
End Namespace
