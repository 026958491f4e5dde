' Loads the item lines of one incoming invoice, picked by invoice number and supplier code, into a
' list of Model.ItensNotaIn ordered by posting sequence. ConsultarItensNota builds the query and
' hands it to Consultar, which opens the connection, runs the reader and calls AtualizaCampos once
' per row. The reader MyDR is shared state: Consultar sets it and AtualizaCampos reads the current
' row from it, so AtualizaCampos only works while Consultar's read loop is running. Callers get
' Nothing, not an empty list, when there are no rows or an error occurs.
Imports System.Data.OleDb

Namespace DAO
Public Class ItensNotaIn

    ''' <summary>
    ''' The invoice number is trimmed and sent as the one positional parameter, while the supplier
    ''' code is written straight into the SQL text.
    ''' </summary>
    Public Function ConsultarItensNota(NúmeroDaNota As String, codfor As Integer)
        ' For example, ("  123 ", 45) gives "... where nfiscal=? and codfor =45 order by
        ' lançamento " with the parameter "123".
        MySql = " select * from Itens_In where nfiscal=? and codfor =" & codfor & " order by lançamento "
        Return Consultar(MySql, Trim(NúmeroDaNota))
    End Function

    'Consulta  generica ao banco de dados
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            ' A Nothing argument is sent as an empty string, so the query still runs and simply
            ' matches no rows with a null key.
            cmd.Parameters.Add(New OleDbParameter("?", If(parametro, "")))
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection closes the connection when the reader is closed. The Finally block
            ' also closes it if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ''verifica se retornou algum valor da tabela
            If MyDR.HasRows Then
                Dim NotasItens As New List(Of Model.ItensNotaIn)

                While MyDR.Read
                    NotasItens.Add(AtualizaCampos())
                End While

                Consultar = NotasItens
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any failure is shown to the user in a message box and reported to the caller as
            ' Nothing, which is the same result as finding no rows.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            'Fecha a conexão com o banco de dados
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds one item from the row MyDR is currently on. It must only be called after a successful
    ''' Read.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim itensNotaFiscal As New Model.ItensNotaIn
        With itensNotaFiscal
            ' The key columns Nfiscal, coditem, lançamento and codfor are copied without a DBNull
            ' check.
            .Nfiscal = CStr(MyDR.Item("Nfiscal"))
            .coditem = CStr(MyDR.Item("coditem"))
            .lançamento = MyDR.Item("lançamento")

            .Codfor = MyDR.Item("codfor")
            ' Each optional column falls back when it is DBNull: text columns become "", numeric
            ' columns become 0, and dataentrada becomes Nothing. Because of this, a stored 0
            ' cannot be told apart from a missing value.
            If IsDBNull(MyDR.Item("referência")) Then .referência = "" Else .referência = MyDR.Item("referência")
            If IsDBNull(MyDR.Item("descrição")) Then .descrição = "" Else .descrição = MyDR.Item("descrição")
            If IsDBNull(MyDR.Item("un")) Then .un = "" Else .un = MyDR.Item("un")
            If IsDBNull(MyDR.Item("qte")) Then .qte = 0 Else .qte = MyDR.Item("qte")
            If IsDBNull(MyDR.Item("unitário")) Then .unitário = 0 Else .unitário = MyDR.Item("unitário")
            If IsDBNull(MyDR.Item("classificação")) Then .classificação = "" Else .classificação = MyDR.Item("classificação")
            If IsDBNull(MyDR.Item("tributado")) Then .tributado = "" Else .tributado = MyDR.Item("tributado")
            If IsDBNull(MyDR.Item("pericm")) Then .pericm = 0 Else .pericm = MyDR.Item("pericm")
            If IsDBNull(MyDR.Item("peripi")) Then .peripi = 0 Else .peripi = MyDR.Item("peripi")
            If IsDBNull(MyDR.Item("valipi")) Then .valipi = 0 Else .valipi = MyDR.Item("valipi")
            If IsDBNull(MyDR.Item("ValIcms")) Then .ValIcms = 0 Else .ValIcms = MyDR.Item("ValIcms")
            If IsDBNull(MyDR.Item("dataentrada")) Then .dataentrada = Nothing Else .dataentrada = MyDR.Item("dataentrada")
            If IsDBNull(MyDR.Item("flag")) Then .flag = 0 Else .flag = MyDR.Item("flag")
            If IsDBNull(MyDR.Item("AVista")) Then .AVista = 0 Else .AVista = MyDR.Item("AVista")
            If IsDBNull(MyDR.Item("Tabela")) Then .Tabela = 0 Else .Tabela = MyDR.Item("Tabela")
            If IsDBNull(MyDR.Item("Promoção")) Then .Promoção = 0 Else .Promoção = MyDR.Item("Promoção")
            If IsDBNull(MyDR.Item("totitem")) Then .totitem = 0 Else .totitem = MyDR.Item("totitem")
            If IsDBNull(MyDR.Item("encargos")) Then .encargos = 0 Else .encargos = MyDR.Item("encargos")
            If IsDBNull(MyDR.Item("atacadoQte")) Then .atacadoQte = 0 Else .atacadoQte = MyDR.Item("atacadoQte")
            If IsDBNull(MyDR.Item("atacadoValor")) Then .atacadoValor = 0 Else .atacadoValor = MyDR.Item("atacadoValor")
            If IsDBNull(MyDR.Item("ValorIcmsSubst")) Then .ValorIcmsSubst = 0 Else .ValorIcmsSubst = MyDR.Item("ValorIcmsSubst")
            If IsDBNull(MyDR.Item("sittributária")) Then .sittributária = 0 Else .sittributária = MyDR.Item("sittributária")
            If IsDBNull(MyDR.Item("IcmsProd")) Then .IcmsProd = 0 Else .IcmsProd = MyDR.Item("IcmsProd")
            If IsDBNull(MyDR.Item("Sittributaria2")) Then .Sittributaria2 = 0 Else .Sittributaria2 = MyDR.Item("Sittributaria2")
            If IsDBNull(MyDR.Item("BaseIcms")) Then .BaseIcms = 0 Else .BaseIcms = MyDR.Item("BaseIcms")
            If IsDBNull(MyDR.Item("BaseIcmsSubst")) Then .BaseIcmsSubst = 0 Else .BaseIcmsSubst = MyDR.Item("BaseIcmsSubst")
            If IsDBNull(MyDR.Item("Cfop")) Then .Cfop = 0 Else .Cfop = MyDR.Item("Cfop")
            If IsDBNull(MyDR.Item("frete")) Then .frete = 0 Else .frete = MyDR.Item("frete")
            If IsDBNull(MyDR.Item("desconto")) Then .desconto = 0 Else .desconto = MyDR.Item("desconto")
            If IsDBNull(MyDR.Item("PercIcmsST")) Then .PercIcmsST = 0 Else .PercIcmsST = MyDR.Item("PercIcmsST")
            If IsDBNull(MyDR.Item("BaseIcmsST")) Then .BaseIcmsST = 0 Else .BaseIcmsST = MyDR.Item("BaseIcmsST")
            If IsDBNull(MyDR.Item("PercRedBCST")) Then .PercRedBCST = 0 Else .PercRedBCST = MyDR.Item("PercRedBCST")
            If IsDBNull(MyDR.Item("CstPis")) Then .CstPis = "" Else .CstPis = MyDR.Item("CstPis")
            If IsDBNull(MyDR.Item("CstCofins")) Then .CstCofins = "" Else .CstCofins = MyDR.Item("CstCofins")
            If IsDBNull(MyDR.Item("BasePis")) Then .BasePis = 0 Else .BasePis = MyDR.Item("BasePis")
            If IsDBNull(MyDR.Item("BaseCofins")) Then .BaseCofins = 0 Else .BaseCofins = MyDR.Item("BaseCofins")
            If IsDBNull(MyDR.Item("ValorPis")) Then .ValorPis = 0 Else .ValorPis = MyDR.Item("ValorPis")
            If IsDBNull(MyDR.Item("ValorCofins")) Then .ValorCofins = 0 Else .ValorCofins = MyDR.Item("ValorCofins")
            If IsDBNull(MyDR.Item("PedidoCompra")) Then .PedidoCompra = 0 Else .PedidoCompra = MyDR.Item("PedidoCompra")
            If IsDBNull(MyDR.Item("ItemPedidoCompra")) Then .ItemPedidoCompra = 0 Else .ItemPedidoCompra = MyDR.Item("ItemPedidoCompra")
            If IsDBNull(MyDR.Item("CodOrigFor")) Then .CodOrigFor = 0 Else .CodOrigFor = MyDR.Item("CodOrigFor")
            If IsDBNull(MyDR.Item("CodBarras")) Then .CodBarras = 0 Else .CodBarras = MyDR.Item("CodBarras")
            If IsDBNull(MyDR.Item("Seguro")) Then .Seguro = 0 Else .Seguro = MyDR.Item("Seguro")
            If IsDBNull(MyDR.Item("vOutro")) Then .VOutro = 0 Else .VOutro = MyDR.Item("vOutro")
        End With
        Return itensNotaFiscal

    End Function
End Class
End Namespace
