' Fetches one budget header from the orçamentos table by its number and maps it to an
' Orçamento.Model.Orçamentos object. The public method builds the SQL, Consultar executes it on
' the shared Conexao, cmd and MyDR variables, and AtualizaCampos copies the reader's current row
' field by field. Only the first matching row is used; any further rows with the same number are
' ignored.
Imports System.Data.OleDb
Imports Orçamento.Model

Namespace DAO
Public Class Orçamentos

    ''' <summary>
    ''' Número goes straight into the SQL text, so 152 gives "select * from orçamentos where número=
    ''' 152". No ordering is applied, so if several rows match, the database decides which one comes
    ''' first.
    ''' </summary>
    Function ConsultarOrçamentoPorNúmero(Número As Double)

        MySql = "select * " &
                "from orçamentos " &
                "where número= " & Número
        Return Consultar(MySql)

    End Function

    Private Function Consultar(mysql As String)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' A single Read moves to the first row. If it returns False, the caller gets Nothing
            ' instead of an object.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Exceptions go back to the caller, while the Finally block still closes the
            ' connection whenever it was left open.
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Must run while MyDR sits on a row. DBNull handling differs by column: data becomes
    ''' Date.MinValue, cliente, Valor1 to Valor6 and Frete become Nothing, and the other text
    ''' columns become "". número is read without a DBNull check.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim ocs As New Orçamento.Model.Orçamentos
        ocs.número = MyDR("número")
        If IsDBNull(MyDR("data")) Then ocs.data = Date.MinValue Else ocs.data = MyDR("data")
        If IsDBNull(MyDR("cliente")) Then ocs.cliente = Nothing Else ocs.cliente = MyDR("cliente")
        If IsDBNull(MyDR("objeto")) Then ocs.objeto = "" Else ocs.objeto = MyDR("objeto")
        If IsDBNull(MyDR("marca")) Then ocs.marca = "" Else ocs.marca = MyDR("marca")
        If IsDBNull(MyDR("modêlo")) Then ocs.modêlo = "" Else ocs.modêlo = MyDR("modêlo")
        If IsDBNull(MyDR("côr")) Then ocs.côr = "" Else ocs.côr = MyDR("côr")
        If IsDBNull(MyDR("série")) Then ocs.série = "" Else ocs.série = MyDR("série")
        If IsDBNull(MyDR("ano")) Then ocs.ano = "" Else ocs.ano = MyDR("ano")
        If IsDBNull(MyDR("obs")) Then ocs.obs = "" Else ocs.obs = MyDR("obs")
        If IsDBNull(MyDR("vendedor")) Then ocs.vendedor = "" Else ocs.vendedor = MyDR("vendedor")
        If IsDBNull(MyDR("flag")) Then ocs.flag = "" Else ocs.flag = MyDR("flag")
        If IsDBNull(MyDR("prazo")) Then ocs.prazo = "" Else ocs.prazo = MyDR("prazo")
        If IsDBNull(MyDR("condições")) Then ocs.condições = "" Else ocs.condições = MyDR("condições")
        If IsDBNull(MyDR("Anotação1")) Then ocs.Anotação1 = "" Else ocs.Anotação1 = MyDR("Anotação1")
        If IsDBNull(MyDR("Anotação2")) Then ocs.Anotação2 = "" Else ocs.Anotação2 = MyDR("Anotação2")
        If IsDBNull(MyDR("Anotação3")) Then ocs.Anotação3 = "" Else ocs.Anotação3 = MyDR("Anotação3")
        If IsDBNull(MyDR("Anotação4")) Then ocs.Anotação4 = "" Else ocs.Anotação4 = MyDR("Anotação4")
        If IsDBNull(MyDR("Anotação5")) Then ocs.Anotação5 = "" Else ocs.Anotação5 = MyDR("Anotação5")
        If IsDBNull(MyDR("Anotação6")) Then ocs.Anotação6 = "" Else ocs.Anotação6 = MyDR("Anotação6")
        If IsDBNull(MyDR("Label14")) Then ocs.Label14 = "" Else ocs.Label14 = MyDR("Label14")
        If IsDBNull(MyDR("Label15")) Then ocs.Label15 = "" Else ocs.Label15 = MyDR("Label15")
        If IsDBNull(MyDR("Label22")) Then ocs.Label22 = "" Else ocs.Label22 = MyDR("Label22")
        If IsDBNull(MyDR("Valor1")) Then ocs.Valor1 = Nothing Else ocs.Valor1 = MyDR("Valor1")
        ' The column is read as "valor2" while the property is Valor2. OleDbDataReader falls back
        ' to a case-insensitive name match, so a column that differs only in case is still found.
        If IsDBNull(MyDR("valor2")) Then ocs.Valor2 = Nothing Else ocs.Valor2 = MyDR("valor2")
        If IsDBNull(MyDR("Valor3")) Then ocs.Valor3 = Nothing Else ocs.Valor3 = MyDR("Valor3")
        If IsDBNull(MyDR("Valor4")) Then ocs.Valor4 = Nothing Else ocs.Valor4 = MyDR("Valor4")
        If IsDBNull(MyDR("Valor5")) Then ocs.Valor5 = Nothing Else ocs.Valor5 = MyDR("Valor5")
        If IsDBNull(MyDR("Valor6")) Then ocs.Valor6 = Nothing Else ocs.Valor6 = MyDR("Valor6")
        If IsDBNull(MyDR("Frete")) Then ocs.frete = Nothing Else ocs.frete = MyDR("Frete")
        Return ocs
    End Function

End Class
End Namespace
