' Both lookups put the customer code into the SQL text and bind one ? for the title value.
' Consultar then returns every matching row as a list built by AtualizaCampos. The two reading
' helpers create a DAO.Pagamentos and run its methods, so they use the same connection string,
' shared reader and Resultado as the payables side.
Imports System.Data.OleDb

Namespace DAO
''' <summary>
''' Data access for the recebimento table on this part's Model.Recebimento: a customer's titles by
''' number or origin number (a list, or Nothing when none match) and the plain reads of the ledger
''' and the statement import.
''' </summary>
Public Class Recebimento

    Public Function ConsultarTituloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)
        ' The customer code is an Integer placed in the text, so only the title number needs
        ' binding. For customer 7 and number "A10", the text ends in "idcliente=7 and
        ' NumeroTitulo= ?" with the ? bound to "A10".
        MySql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumeroTitulo= ?"
        Return Consultar(MySql, NúmeroDoTítulo)
    End Function

    Public Function ConsultarTituloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NumOrigem As String)
        MySql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumOrigem = ?"
        ' Only the passed origin number is trimmed, so " 55 " matches a stored "55" but not a
        ' stored value that itself has spaces.
        Return Consultar(MySql, Trim(NumOrigem))
    End Function

    Public Function ExecutarconsultaLeitura(ByVal sql As String) As Boolean
        ' A new DAO.Pagamentos is made for each call, and the value it reads lands in the same
        ' shared Resultado that the caller reads afterwards.
        Return New Pagamentos().ExecutarconsultaLeitura(sql)
    End Function

    Public Function ExecutarconsultaExiste(ByVal sql As String) As Boolean
        Return New Pagamentos().ExecutarConsultaExiste(sql)
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' No match yields Nothing rather than an empty list, so callers must check for Nothing
            ' before counting titles.
            If MyDR.HasRows Then
                Dim Titulos As New List(Of Model.Recebimento)
                ' Every matching row is kept, in the order the reader gives them, so a number
                ' repeated under one customer returns several titles.
                While MyDR.Read()
                    Titulos.Add(AtualizaCampos())
                End While
                Return Titulos
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' AtualizaCampos runs in the loop inside this Try, so one bad row discards the whole
            ' list and the caller gets Nothing.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim rec As New Model.Recebimento
        ' numerotitulo and idcliente have no null check, so a null in either throws inside
        ' Consultar's Try.
        rec.NumeroTitulo = MyDR("numerotitulo")
        rec.IdCliente = MyDR("idcliente")
        ' A null tipo becomes 0 here, while DAO.Pagamentos maps a null Tipo to empty text.
        If IsDBNull(MyDR("tipo")) Then rec.Tipo = 0 Else rec.Tipo = MyDR("tipo")
        If IsDBNull(MyDR("emissao")) Then rec.Emissao = Nothing Else rec.Emissao = MyDR("emissao")
        If IsDBNull(MyDR("valor")) Then rec.Valor = 0 Else rec.Valor = MyDR("valor")
        If IsDBNull(MyDR("vencimento")) Then rec.Vencimento = Nothing Else rec.Vencimento = MyDR("vencimento")
        If IsDBNull(MyDR("pagamento")) Then rec.Pagamento = Nothing Else rec.Pagamento = MyDR("pagamento")
        If IsDBNull(MyDR("valorpago")) Then rec.ValorPago = 0 Else rec.ValorPago = MyDR("valorpago")
        If IsDBNull(MyDR("desconto")) Then rec.Desconto = 0 Else rec.Desconto = MyDR("desconto")
        If IsDBNull(MyDR("validadedesconto")) Then rec.ValidadeDesconto = Nothing Else rec.ValidadeDesconto = MyDR("validadedesconto")
        If IsDBNull(MyDR("acrescimo")) Then rec.Acrescimo = 0 Else rec.Acrescimo = MyDR("acrescimo")
        If IsDBNull(MyDR("obs")) Then rec.Obs = "" Else rec.Obs = MyDR("obs")
        If IsDBNull(MyDR("banco")) Then rec.banco = "" Else rec.banco = MyDR("banco")
        If IsDBNull(MyDR("agencia")) Then rec.Agencia = "" Else rec.Agencia = MyDR("agencia")
        If IsDBNull(MyDR("conta")) Then rec.conta = "" Else rec.conta = MyDR("conta")
        If IsDBNull(MyDR("numbanco")) Then rec.NumBanco = "" Else rec.NumBanco = MyDR("numbanco")
        If IsDBNull(MyDR("numorigem")) Then rec.NumOrigem = "" Else rec.NumOrigem = MyDR("numorigem")
        If IsDBNull(MyDR("flag")) Then rec.flag = "" Else rec.flag = MyDR("flag")
        If IsDBNull(MyDR("ccusto")) Then rec.CCusto = "" Else rec.CCusto = MyDR("ccusto")
        If IsDBNull(MyDR("contábil")) Then rec.Contábil = "" Else rec.Contábil = MyDR("contábil")
        If IsDBNull(MyDR("comissrepres")) Then rec.comissRepres = 0 Else rec.comissRepres = MyDR("comissrepres")
        If IsDBNull(MyDR("comissvend")) Then rec.comissVend = 0 Else rec.comissVend = MyDR("comissvend")
        If IsDBNull(MyDR("bordero")) Then rec.bordero = "" Else rec.bordero = MyDR("bordero")
        If IsDBNull(MyDR("vendedor")) Then rec.vendedor = 0 Else rec.vendedor = MyDR("vendedor")
        If IsDBNull(MyDR("codrepres")) Then rec.CodRepres = 0 Else rec.CodRepres = MyDR("codrepres")
        Return rec
    End Function
End Class
End Namespace
