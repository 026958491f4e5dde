Imports System.Data.OleDb
Imports Frete_Calcular.Model


Namespace DAO
''' <summary>
''' The class keeps no state of its own; the connection, command and reader it works through are
''' Conexao, cmd and mydr, which each query reassigns.
''' </summary>
Public Class Pedidos
 

    ''' <summary>
    ''' Returns every line of one order in posting order by lançamento; the number is bound as
    ''' given, while ConsultarPedidoItens trims it first.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where número= ? order by lançamento "
        Return Consultar(MySql, NumPedido)

    End Function

    ''' <summary>
    ''' Same query as ConsultarPedido, but the number is trimmed so leading or trailing spaces from
    ''' an input field do not reach the parameter.
    ''' </summary>
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        MySql = " select * from pedidos where número=?  order by lançamento "
        Return Consultar(MySql, NumPedido.Trim)
    End Function

    ''' <summary>
    ''' Two placeholders, filled in order: the first ? takes NumPedido and the second takes Produto,
    ''' because OleDb binds by position, not by name. There is no ORDER BY, so the database decides
    ''' row order.
    ''' </summary>
    Public Function ConsultarPedidoItensPorProduto(ByVal NumPedido As String, Produto As String)
        MySql = " select * from pedidos where número=? and produto =?"
        Return Consultar(MySql, NumPedido, Produto)
    End Function

    ''' <summary>
    ''' Matches on the seupedido column instead of número; the argument keeps the name NumPedido but
    ''' carries that other reference.
    ''' </summary>
    Public Function ConsultarPedidoseupedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where seupedido= ? order by lançamento "
        Return Consultar(MySql, NumPedido)
    End Function

    ''' <summary>
    ''' Only lines with both lançamento=0 and cupom=0 are returned for the comanda, with the highest
    ''' order number first and posting order within each order.
    ''' </summary>
    Public Function ConsultarPedidoComanda(ByVal NumComanda As String)
        MySql = "select * from pedidos where comanda= ? and lançamento=0 and cupom=0 order by número desc,lançamento "
        Return Consultar(MySql, NumComanda)
    End Function

    ''' <summary>
    ''' Lists lines with lançamento=0 whose data lies between the two bounds, both inclusive. filtro
    ''' is spliced into the SQL right after lançamento=0, so it must be empty or begin with a
    ''' connective such as " and ". It must also hold no ? of its own, because only the two date
    ''' values are bound.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorData(ByVal DataInicial As String, DataFinal As String, filtro As String)
        ' When filtro mentions regiao, clientes is added to the FROM list with a comma, which
        ' pairs every order line with every client unless filtro supplies the join condition. The
        ' extra regiao and codigocliente columns are not read by AtualizaCampos.
        If filtro.Contains("regiao") Then
            MySql = "select pedidos.*,clientes.regiao,clientes.codigocliente from pedidos,clientes where   data>= ? and data <= ? and lançamento=0 " & filtro & " order by número  "
        Else
            If TipoBcoDados = "SQL" Then
                MySql = "select pedidos.* from pedidos where   data>= ? and data <= ? and lançamento=0 " & filtro & " order by número  "

            Else
                MySql = "select pedidos.* from pedidos where   data>= ? and data <= ? and lançamento=0 " & filtro & " order by número  "
            End If
        End If
        Return Consultar(MySql, DataInicial, DataFinal)
    End Function


    ''' <summary>
    ''' Same shape as the date query, bounded on número instead, inclusive at both ends, with the
    ''' same rules for filtro and the regiao join.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorNúmero(ByVal PedidoInicial As String, PedidoFinal As String, filtro As String)
        'sem lançamento

        If filtro.Contains("regiao") Then
            MySql = "select pedidos.*,clientes.regiao,clientes.codigocliente from  pedidos,clientes where número>= ? and número <= ? and lançamento=0 " & filtro & " order by número  "
        Else
            MySql = "select * from pedidos where número>= ? and número <= ? and lançamento=0 " & filtro & " order by número  "
        End If
        Return Consultar(MySql, PedidoInicial, PedidoFinal)
    End Function


    ''' <summary>
    ''' Each value in valores becomes a parameter named "?", added in the order given, since OleDb
    ''' matches placeholders by position. For example, ConsultarListaDePedidosPorData passes
    ''' DataInicial then DataFinal to fill the first and second ?. When nothing matches, the
    ''' function returns Nothing rather than an empty list, so callers must test for Nothing before
    ''' iterating.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object) As List(Of Model.pedidos)
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection makes closing the reader also close Conexao.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' An empty result never builds a list and falls through to Return Nothing.
            If mydr.HasRows Then
                Dim mylista As New List(Of Model.pedidos)
                While mydr.Read
                    mylista.Add(AtualizaCampos())
                End While
                Return mylista
            End If
            Return Nothing
        Catch ex As Exception
            ' Any exception ends the whole query: a message box shows the error text and any rows
            ' already read are discarded. That includes a column missing from the result or a
            ' value that will not convert inside AtualizaCampos.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Finally runs after every Return as well, so the connection is closed on success, on
            ' an empty result and on error alike.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Copies the columns of mydr's current row into a new Model.pedidos. Columns are looked up by
    ''' name, so each name used here must exist in the query's result; every caller selects
    ''' pedidos.*, which supplies them. A NULL becomes a default chosen per field: " " or "" for
    ''' text, "0", 0 or 0.0 for numbers, and "00:00:00" for dates and times. DataRecebida,
    ''' DataCancelado and CanceladoObs instead get Nothing.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim clPedidos As New Model.pedidos()
        ' número, lançamento and produto are read with no DBNull check, so these columns are
        ' expected never to be NULL; cupom further down is read the same way.
        clPedidos.número = mydr.Item("número")
        clPedidos.lançamento = mydr.Item("lançamento")
        clPedidos.produto = mydr.Item("produto")
        clPedidos.lançamento = mydr.Item("lançamento")

        If IsDBNull(mydr.Item("referência")) Then
            clPedidos.referência = " "
        Else
            clPedidos.referência = mydr.Item("referência")
        End If


        If IsDBNull(mydr.Item("descrição")) Then
            clPedidos.Descrição = " "
        Else
            clPedidos.Descrição = mydr.Item("descrição")
        End If
        If IsDBNull(mydr.Item("descrição2")) Then
            clPedidos.Descrição2 = " "
        Else
            clPedidos.Descrição2 = mydr.Item("descrição2")
        End If
        If IsDBNull(mydr.Item("cliente")) Then
            clPedidos.cliente = "0"
        Else
            clPedidos.cliente = mydr.Item("cliente")
        End If
        If IsDBNull(mydr.Item("vendedor")) Then
            clPedidos.vendedor = "0"
        Else
            clPedidos.vendedor = mydr.Item("vendedor")
        End If
        If IsDBNull(mydr.Item("qte")) Then
            clPedidos.qte = "0"
        Else
            clPedidos.qte = mydr.Item("qte")
        End If
        If IsDBNull(mydr.Item("Valor")) Then
            clPedidos.valor = "0"
        Else
            clPedidos.valor = mydr.Item("Valor")
        End If
        If IsDBNull(mydr.Item("desconto")) Then
            clPedidos.desconto = "0"
        Else
            clPedidos.desconto = mydr.Item("desconto")
        End If
        If IsDBNull(mydr.Item("acrescimo")) Then
            clPedidos.acrescimo = "0"
        Else
            clPedidos.acrescimo = mydr.Item("acrescimo")
        End If
        If IsDBNull(mydr.Item("custo")) Then
            clPedidos.custo = 0.0
        Else
            clPedidos.custo = mydr.Item("custo")
        End If
        If IsDBNull(mydr.Item("Pagto")) Then
            clPedidos.Pagto = 0
        Else
            clPedidos.Pagto = mydr.Item("Pagto")
        End If
        If IsDBNull(mydr.Item("Operação")) Then
            clPedidos.Operação = 0
        Else
            clPedidos.Operação = mydr.Item("Operação")
        End If
        If IsDBNull(mydr.Item("status")) Then
            clPedidos.status = 0
        Else
            clPedidos.status = mydr.Item("status")
        End If
        If IsDBNull(mydr.Item("nome")) Then
            clPedidos.nome = " "
        Else
            ' nome, Transporte and Condição are trimmed of surrounding spaces before being stored.
            clPedidos.nome = Trim(mydr.Item("nome"))
        End If
        If IsDBNull(mydr.Item("Transporte")) Then
            clPedidos.Transporte = 0
        Else
            clPedidos.Transporte = Trim(mydr.Item("Transporte"))
        End If
        If IsDBNull(mydr.Item("Condição")) Then
            clPedidos.Condição = 0
        Else
            clPedidos.Condição = Trim(mydr.Item("Condição"))
        End If

        If IsDBNull(mydr.Item("obs")) Then
            clPedidos.obs = " "
        Else
            ' obs is trimmed and then given one trailing space, so "  frágil  " is stored as
            ' "frágil ", and a NULL becomes a single space.
            clPedidos.obs = Trim(mydr.Item("obs")) & " "
        End If

        If IsDBNull(mydr.Item("SeuPedido")) Then
            clPedidos.SeuPedido = " "
        Else
            clPedidos.SeuPedido = mydr.Item("SeuPedido")
        End If
        If IsDBNull(mydr.Item("flag")) Then
            clPedidos.flag = 0
        Else
            clPedidos.flag = mydr.Item("flag")
        End If
        clPedidos.cupom = mydr.Item("cupom")


        If IsDBNull(mydr.Item("PerIcms")) Then
            clPedidos.PerIcms = 0.0
        Else
            clPedidos.PerIcms = mydr.Item("PerIcms")
        End If

        If IsDBNull(mydr.Item("ValIcms")) Then
            clPedidos.ValIcms = 0.0
        Else
            clPedidos.ValIcms = mydr.Item("ValIcms")
        End If

        If IsDBNull(mydr.Item("PerIpi")) Then
            clPedidos.PerIpi = 0.0
        Else
            clPedidos.PerIpi = mydr.Item("PerIpi")
        End If

        If IsDBNull(mydr.Item("DatadeEntrega")) Then
            clPedidos.DatadeEntrega = "00:00:00"
        Else
            clPedidos.DatadeEntrega = mydr.Item("DatadeEntrega")
        End If


        If IsDBNull(mydr.Item("comissao")) Then
            clPedidos.comissao = "0"
        Else
            clPedidos.comissao = mydr.Item("comissao")
        End If

        If IsDBNull(mydr.Item("tabela")) Then
            clPedidos.tabela = "0"
        Else
            clPedidos.tabela = mydr.Item("tabela")
        End If

        If IsDBNull(mydr.Item("ComissRepres")) Then
            clPedidos.ComissRepres = "0"
        Else
            clPedidos.ComissRepres = mydr.Item("ComissRepres")
        End If

        If IsDBNull(mydr.Item("TipoPedido")) Then
            clPedidos.TipoPedido = "0"
        Else
            clPedidos.TipoPedido = mydr.Item("TipoPedido")
        End If

        If IsDBNull(mydr.Item("StatusPedido")) Then
            clPedidos.StatusPedido = "0"
        Else
            clPedidos.StatusPedido = mydr.Item("StatusPedido")
        End If

        If IsDBNull(mydr.Item("NumNota")) Then
            clPedidos.NumNota = " "
        Else
            clPedidos.NumNota = mydr.Item("NumNota")
        End If

        If IsDBNull(mydr.Item("Representante")) Then
            clPedidos.Representante = 0
        Else
            clPedidos.Representante = mydr.Item("Representante")
        End If

        ' DatadeEntrega is assigned again here from the same column, and this block's value is the
        ' one that remains. The reader matches the column name regardless of letter case.
        If IsDBNull(mydr.Item("Datadeentrega")) Then
            clPedidos.DatadeEntrega = "00:00:00"
        Else
            clPedidos.DatadeEntrega = mydr.Item("datadeentrega")
        End If
        If IsDBNull(mydr.Item("hora")) Then
            clPedidos.hora = "00:00:00"
        Else
            ' When TipoBcoDados is "SQL", hora is stored as returned. Otherwise it is formatted
            ' with the 24-hour pattern HH:mm:ss, so a time of 2:07:09 PM becomes "14:07:09".
            If TipoBcoDados = "SQL" Then
                clPedidos.hora = mydr.Item("hora")
            Else
                clPedidos.hora = Format(mydr.Item("hora"), "HH:mm:ss")
            End If
        End If
        If IsDBNull(mydr.Item("data")) Then
            clPedidos.data = "00:00:00"
        Else
            ' data follows the same split: with TipoBcoDados "SQL" the raw value is kept, and
            ' otherwise it is formatted day-first as dd/MM/yyyy.
            If TipoBcoDados = "SQL" Then
                clPedidos.data = mydr.Item("data")

            Else
                clPedidos.data = Format(mydr.Item("data"), "dd/MM/yyyy")
            End If
        End If
        If IsDBNull(mydr.Item("faturar")) Then
            clPedidos.Faturar = 0.0
        Else
            clPedidos.Faturar = mydr.Item("faturar")
        End If

        If IsDBNull(mydr.Item("Faturado")) Then
            clPedidos.Faturado = 0.0
        Else
            clPedidos.Faturado = mydr.Item("Faturado")
        End If

        ' The faltas column is stored in the Pendente field, not under its own name.
        If IsDBNull(mydr.Item("faltas")) Then
            clPedidos.Pendente = 0.0
        Else
            clPedidos.Pendente = mydr.Item("faltas")
        End If

        If IsDBNull(mydr.Item("localização")) Then
            clPedidos.localização = ""
        Else
            clPedidos.localização = mydr.Item("localização")
        End If

        If IsDBNull(mydr.Item("PesoBruto")) Then
            clPedidos.PesoBruto = 0.0
        Else
            clPedidos.PesoBruto = mydr.Item("PesoBruto")
        End If

        If IsDBNull(mydr.Item("DadosEntrega")) Then
            clPedidos.DadosEntrega = ""
        Else
            clPedidos.DadosEntrega = mydr.Item("DadosEntrega")
        End If

        If IsDBNull(mydr.Item("PesoProduto")) Then
            clPedidos.PesoProduto = 0.0
        Else
            clPedidos.PesoProduto = mydr.Item("PesoProduto")
        End If


        If IsDBNull(mydr.Item("VolumeAltura")) Then
            clPedidos.VolumeAltura = 0.0
        Else
            clPedidos.VolumeAltura = mydr.Item("VolumeAltura")
        End If

        If IsDBNull(mydr.Item("VolumeLargura")) Then
            clPedidos.VolumeLargura = 0.0
        Else
            clPedidos.VolumeLargura = mydr.Item("VolumeLargura")
        End If

        If IsDBNull(mydr.Item("VolumeProfundidade")) Then
            clPedidos.VolumeProfundidade = 0.0
        Else
            clPedidos.VolumeProfundidade = mydr.Item("VolumeProfundidade")
        End If

        If IsDBNull(mydr.Item("PesoEmbalagem")) Then
            clPedidos.PesoEmbalagem = 0.0
        Else
            clPedidos.PesoEmbalagem = mydr.Item("PesoEmbalagem")
        End If

        If IsDBNull(mydr.Item("VolumeTotal")) Then
            clPedidos.VolumeTotal = 0.0
        Else
            clPedidos.VolumeTotal = mydr.Item("VolumeTotal")
        End If

        If IsDBNull(mydr.Item("DataRecebida")) Then
            clPedidos.DataRecebida = Nothing
        Else
            clPedidos.DataRecebida = mydr.Item("DataRecebida")
        End If

        If IsDBNull(mydr.Item("DataRecebidaPor")) Then
            clPedidos.DataRecebidaPor = ""
        Else
            clPedidos.DataRecebidaPor = mydr.Item("DataRecebidaPor")
        End If

        If IsDBNull(mydr.Item("DataRecebidaDoc")) Then
            clPedidos.DataRecebidaDoc = ""
        Else
            clPedidos.DataRecebidaDoc = mydr.Item("DataRecebidaDoc")
        End If
        If IsDBNull(mydr.Item("volume")) Then
            clPedidos.Volume = ""
        Else
            clPedidos.Volume = mydr.Item("volume")
        End If


        ' numnota is read a second time into NotaFiscal, with "" as its NULL default instead of
        ' the " " used for NumNota above.
        If IsDBNull(mydr.Item("numnota")) Then
            clPedidos.NotaFiscal = ""
        Else
            clPedidos.NotaFiscal = mydr.Item("numnota")
        End If


        If IsDBNull(mydr.Item("Emissão")) Then
            clPedidos.Emissão = ""
        Else
            clPedidos.Emissão = mydr.Item("Emissão")
        End If
        If IsDBNull(mydr.Item("Orçamento")) Then
            clPedidos.Orçamento = ""
        Else
            clPedidos.Orçamento = mydr.Item("Orçamento")
        End If

        ' A NULL in cancelado counts as not cancelled.
        If IsDBNull(mydr.Item("cancelado")) Then
            clPedidos.Cancelado = False
        Else
            clPedidos.Cancelado = mydr.Item("cancelado")
        End If


        If IsDBNull(mydr.Item("Datacancelado")) Then
            clPedidos.DataCancelado = Nothing
        Else
            clPedidos.DataCancelado = mydr.Item("Datacancelado")
        End If

        If IsDBNull(mydr.Item("canceladoObs")) Then
            clPedidos.CanceladoObs = Nothing
        Else
            clPedidos.CanceladoObs = mydr.Item("canceladoObs")
        End If

        If IsDBNull(mydr.Item("CustoPedido")) Then
            clPedidos.CustoPedido = 0
        Else
            clPedidos.CustoPedido = mydr.Item("CustoPedido")
        End If

        If IsDBNull(mydr.Item("formapagto")) Then
            clPedidos.FormaPagto = 0
        Else
            clPedidos.FormaPagto = mydr.Item("formapagto")
        End If

        If IsDBNull(mydr.Item("valorembalagem")) Then
            clPedidos.ValorEmbalagem = 0
        Else
            clPedidos.ValorEmbalagem = mydr.Item("valorembalagem")

        End If

        Return clPedidos
    End Function


End Class
End Namespace
