' Fetches every row of the Pedidos table with a given order number and turns each one into a
' Model.Pedido. ConsultarPedidoNúmero sets the SQL, Consultar opens a connection from the public
' connectionString field, binds the number and loops over the reader, and AtualizaCampos maps
' whichever row the reader is on. The caller must fill connectionString first, because nothing in
' this class sets it. Unlike the Movimento lookup, an error is only shown in a message box and is
' not rethrown.
Imports System.Data.OleDb
Imports System.Data

Public Class PedidoSite

    Public MyDr As OleDbDataReader
    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public connectionString As String
    Public MySql As String


    Public Function ConsultarPedidoNúmero(ByVal NúmeroDoPedido As String)
        ' Every row with this número is returned, so one number can give several Pedido objects.
        MySql = "select * from Pedidos where número= ?"
        Return Consultar(MySql, NúmeroDoPedido)
    End Function

    Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal numero As String)

        'chama conexão com o Banco de Dados
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' The text number goes into a Double parameter, so the provider converts it when the
        ' command runs. Text that isn't numeric makes the query fail, and that failure lands in
        ' the Catch below.
        cmd.Parameters.Add("@numero", OleDbType.Double).Value = numero

        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When no order matches, the result is an empty list, not Nothing.
            Dim lstPedidos As New List(Of Model.Pedido)
            While MyDr.Read()
                lstPedidos.Add(AtualizaCampos())
            End While
            Return lstPedidos
        Catch ex As Exception
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Maps the row MyDr is currently on. Consultar calls it once for each successful Read.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim pedido As New Model.Pedido
        If IsDBNull(MyDr("acrescimo")) Then pedido.acrescimo = 0 Else pedido.acrescimo = MyDr("acrescimo")
        ' Concatenating with " " turns a null text column into a single space and adds a trailing
        ' space to real values; with "" a null one is empty. A null number is 0, a null date stays empty.
        pedido.Anotações = MyDr("anotações") & " "
        pedido.BairroEntrega = MyDr("bairroEntrega") & " "
        pedido.CepEntrega = MyDr("cepentrega") & ""
        pedido.CidadeEntrega = MyDr("cidadeentrega") & " "
        pedido.cliente = MyDr("cliente")
        pedido.ComplementoEntrega = MyDr("complementoentrega") & " "
        pedido.Condição = MyDr("condição")
        pedido.CPFEntrega = MyDr("cpfentrega") & " "
        pedido.cupom = MyDr("cupom")
        If IsDBNull(MyDr("custo")) Then pedido.custo = 0 Else pedido.custo = MyDr("custo")
        pedido.data = MyDr("data")
        If Not IsDBNull(MyDr("dataalteração")) Then pedido.DataAlteração = MyDr("dataalteração")
        If Not IsDBNull(MyDr("dataentrega")) Then pedido.DatadeEntrega = MyDr("dataentrega")
        pedido.desconto = MyDr("desconto")
        pedido.Descrição = MyDr("descrição") & " "
        pedido.email = MyDr("email") & " "
        ' The address text is appended to the object EndEntrega already holds rather than
        ' assigned. A new Model.Pedido must therefore come with that object already in place.
        pedido.EndEntrega.Append(MyDr("endentrega") & " ")
        pedido.EstadoEntrega = MyDr("estadoentrega") & ""
        pedido.EstoqueFalta = MyDr("estoquefalta") & " "
        ' EstoqueGarmevio is filled from the estoquewalleg column.
        pedido.EstoqueGarmevio = MyDr("estoquewalleg") & " "
        pedido.EtiquetaCorreio = MyDr("etiquetacorreio") & ""
        pedido.faltaspedidas = MyDr("faltaspedidas") & " "
        pedido.flag = MyDr("flag") & ""
        pedido.Fone2 = MyDr("fone2") & " "
        If Not IsDBNull(MyDr("hora")) Then pedido.hora = MyDr("hora")
        pedido.lançamento = MyDr("lançamento")
        pedido.Lote = MyDr("lote") & ""
        pedido.nome = MyDr("nome") & " "
        pedido.NomeEntrega = MyDr("nomeentrega") & " "
        pedido.número = MyDr("número")
        pedido.NumeroEntrega = MyDr("númeroentrega") & ""
        pedido.obs = MyDr("obs")
        If IsDBNull(MyDr("operação")) Then pedido.Operação = 0 Else pedido.Operação = MyDr("operação")
        If IsDBNull(MyDr("pagto")) Then pedido.Pagto = 0 Else pedido.Pagto = MyDr("pagto")
        pedido.Parcelas = MyDr("parcelas") & " "
        If IsDBNull(MyDr("percicms")) Then pedido.PerIcms = 0 Else pedido.PerIcms = MyDr("percicms")
        If IsDBNull(MyDr("peripi")) Then pedido.PerIpi = 0 Else pedido.PerIpi = MyDr("peripi")
        pedido.produto = MyDr("produto")
        pedido.qte = MyDr("qte")
        pedido.referência = MyDr("referência") & ""
        If IsDBNull(MyDr("requisição")) Then pedido.Requisição = 0 Else pedido.Requisição = MyDr("requisição")
        pedido.RgEntrega = MyDr("rgEntrega") & " "
        pedido.RuaEntrega = MyDr("ruaentrega") & " "
        pedido.SeuPedido = MyDr("seupedido")
        pedido.Situação = MyDr("situação") & " "
        pedido.status = MyDr("status")
        pedido.Transporte = MyDr("transporte")
        If IsDBNull(MyDr("valicms")) Then pedido.ValIcms = 0 Else pedido.ValIcms = MyDr("valicms")
        If IsDBNull(MyDr("valipi")) Then pedido.ValIpi = 0 Else pedido.ValIpi = MyDr("valipi")
        pedido.valor = MyDr("valor")
        pedido.vendedor = MyDr("vendedor")

        Return pedido


    End Function


End Class
