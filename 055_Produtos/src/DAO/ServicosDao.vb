' Fetches every service row in servicos that matches a product code or a service description and
' returns them as a List(Of Model.Serviços). Unlike the single-row lookups, this Consultar loops
' over all matching rows. It also rethrows errors to the caller instead of showing a message box.
Imports Produtos.Model
Namespace DAO
Public Class Serviços
    Public Function ConsultarServiçoPorProduto(ByVal CódigoProduto As String)
        MySql = "select * from servicos where codpro= ?"
        Return Consultar(MySql, CódigoProduto)
    End Function
    Public Function ConsultarServiçoPorDescrição(ByVal DescriçãoDoServiço As String)
        MySql = "select * from servicos where servico= ?"
        Return Consultar(MySql, DescriçãoDoServiço)
    End Function
    Private Function Consultar(ByVal sql As String, ByVal valor As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(sql, Conexao)
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' HasRows is checked first, so no match returns Nothing rather than an empty list;
            ' callers must test for Nothing before iterating.
            If MyDR.HasRows Then
                Dim Lista As New List(Of Model.Serviços)
                Do While MyDR.Read
                    Lista.Add(AtualizaCampos())
                Loop
                Return Lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Entidade As New Model.Serviços
        With Entidade
            .Codpro = CType(MyDR("codpro"), String)
            ' Trim drops surrounding spaces, so "  Limpeza " becomes "Limpeza". codpro, servico
            ' and the three valor columns have no DBNull check, so a null in any of them makes the
            ' conversion throw.
            .Servico = Trim(CType(MyDR("servico"), String))
            .Valor1 = CType(MyDR("valor1"), Decimal)
            .Valor2 = CType(MyDR("valor2"), Decimal)
            .Valor3 = CType(MyDR("valor3"), Decimal)
            If IsDBNull(MyDR("obs")) Then
                .obs = ""
            Else
                .obs = CType(MyDR("obs"), String)
            End If
        End With
        Return Entidade
    End Function

End Class
End Namespace
