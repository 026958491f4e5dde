' Loads one customer address from the Enderecos table into a Model.Endereços object.
' consultarEndereçoPorCódigo picks the SQL and Consultar runs it through OleDb. When a row is
' found, AtualizaCampos copies the current reader row into the model. The methods share the MySql,
' Conexao, cmd and MyDR variables rather than passing them, so AtualizaCampos is only valid while
' MyDR sits on the row Consultar just read.
Namespace DAO
Public Class Endereços

    ''' <summary>
    ''' Returns the first matching address. When descrição is "ENTREGA" (case and surrounding spaces
    ''' ignored) only the delivery row qualifies; otherwise the row with the lowest codigo &gt;= 1. On no
    ''' match or error it sets ws_erro = 1, shows a message and returns Nothing.
    ''' </summary>
    Public Function consultarEndereçoPorCódigo(ByVal códigodoCliente As String, ByVal descrição As String)
        ' A null descrição throws here, outside any Try, before a query is built.
        If Trim(descrição.ToUpper) = "ENTREGA" Then
            MySql = "select * from Enderecos where codcli= ? and descricao='ENTREGA'"
        Else
            MySql = "select * from Enderecos where codcli= ? and codigo>=1 order by codigo"
        End If

        ' Val parses leading digits, so "12A" gives 12 and an empty string gives 0. Only the first
        ' row of the result is used, which in the ordered query is the lowest codigo.
        Return Consultar(MySql, Val(códigodoCliente))
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' OleDb binds ? placeholders by position, so the name passed here is ignored and the
        ' single value fills the only ?.
        cmd.Parameters.AddWithValue("?", valor)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                ws_erro = 1
                MsgBox("Endereço não localizado.")
            End If
        Catch ex As Exception
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura da Tabela de Endereços. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim MyModel As New Global.NotaFiscal.Model.Endereços

        MyModel.CodCli = MyDR("codcli")
        MyModel.Codigo = MyDR("codigo")
        ' A null bairro becomes a single space, while every other null text column below becomes
        ' an empty string.
        If IsDBNull(MyDR("bairro")) Then MyModel.Bairro = " " Else MyModel.Bairro = MyDR("bairro")
        If IsDBNull(MyDR("cep")) Then MyModel.CEP = "" Else MyModel.CEP = MyDR("cep")
        If IsDBNull(MyDR("cidade")) Then MyModel.Cidade = "" Else MyModel.Cidade = MyDR("cidade")
        If IsDBNull(MyDR("codmunicípio")) Then MyModel.CodMunicípio = "" Else MyModel.CodMunicípio = MyDR("codmunicípio")
        If IsDBNull(MyDR("complemento")) Then MyModel.Complemento = "" Else MyModel.Complemento = MyDR("complemento")
        If IsDBNull(MyDR("descricao")) Then MyModel.Descricao = "" Else MyModel.Descricao = MyDR("descricao")
        If IsDBNull(MyDR("estado")) Then MyModel.Estado = "" Else MyModel.Estado = MyDR("estado")
        If IsDBNull(MyDR("numero")) Then MyModel.Numero = "" Else MyModel.Numero = MyDR("numero")
        If IsDBNull(MyDR("rua")) Then MyModel.Rua = "" Else MyModel.Rua = MyDR("rua")

        Return MyModel
    End Function

End Class
End Namespace
