' Reads rows of the pedidos table through OleDb and turns each row into a Model.Pedidos object,
' and runs update statements supplied by the caller. Each public query builds SQL text into MySql
' and passes it to Consultar. Consultar opens a new connection, binds any positional values, and
' calls AtualizaCampos once per row while the shared reader MyDR is positioned on that row. MySql,
' cmd, MyDR and the connection are not local to any method, so each call overwrites them and calls
' must not overlap. Callers get a list, or Nothing when there are no rows or an error occurred.
Imports System.Data.OleDb
Namespace DAO
Public Class Pedidos
    'daopedidos

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns every line of one order, ordered by lançamento. The value is bound to the single "?"
    ''' placeholder, so quotes in it need no escaping.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where número= ? order by lançamento "
        Return Consultar(MySql, New Object() {NumPedido})
    End Function

    ''' <summary>
    ''' Runs the same SQL as ConsultarPedido, but trims the number first, so " 123 " matches order
    ''' "123".
    ''' </summary>
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        MySql = " select * from pedidos where número= ?  order by lançamento "
        Return Consultar(MySql, New Object() {Trim(NumPedido)})
    End Function

    ''' <summary>
    ''' OleDb binds "?" by position, not by name. The array order must therefore follow the
    ''' placeholders: number first, then product.
    ''' </summary>
    Public Function ConsultarPedidoItensPorProduto(ByVal NumPedido As String, ByVal Produto As String)
        MySql = " select * from pedidos where número= ? and produto = ?"
        Return Consultar(MySql, New Object() {Trim(NumPedido), Trim(Produto)})
    End Function
    ''' <summary>
    ''' Doubles each single quote before putting the value into the SQL text, so O'Neil becomes
    ''' 'O''Neil' and stays one string literal.
    ''' </summary>
    Public Function ConsultarPedidoseupedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where seupedido= '" & Replace(NumPedido, "'", "''") & "' order by lançamento "
        Return Consultar(MySql)
    End Function
    ''' <summary>
    ''' Uses the same quote doubling as the seupedido query, applied to the OrdemdeCompra column.
    ''' </summary>
    Public Function ConsultarPedidoOrdemCompra(ByVal NumPedido As String)
        MySql = "select * from pedidos where OrdemdeCompra= '" & Replace(NumPedido, "'", "''") & "' order by lançamento "
        Return Consultar(MySql)
    End Function

    ''' <summary>
    ''' Keeps only rows with lançamento=0 and cupom=0. Sorting by número descending puts the
    ''' highest-numbered order for the comanda first.
    ''' </summary>
    Public Function ConsultarPedidoComanda(ByVal NumComanda As String)
        MySql = "select * from pedidos where comanda= '" & Replace(NumComanda, "'", "''") & "' and lançamento=0 and cupom=0 order by número desc,lançamento "
        Return Consultar(MySql)
    End Function


    ''' <summary>
    ''' Executes whatever statement text the caller passes, unchanged. The caller is responsible for
    ''' building and escaping that SQL.
    ''' </summary>
    Public Function AtualizarPedido(ByVal mysql As String)
        Return AtualizarConsulta(mysql)
    End Function
    ''' <summary>
    ''' The filter is raw SQL appended after "lançamento=0", so it must start with a connective such
    ''' as " and ". A filter that mentions regiao switches to a comma join with clientes, so that
    ''' filter must also carry the join condition.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorData(ByVal DataInicial As String, DataFinal As String, ByVal filtro As String)
        If filtro.Contains("regiao") Then
            ' The regiao branch always uses #date# delimiters, whatever TipoBcoDados says.
            MySql = "select pedidos.*,clientes.regiao,clientes.codigocliente from pedidos,clientes where   data>= #" & DataInicial & "# and data <= #" & DataFinal & "# and lançamento=0 " & filtro & " order by número  "
        Else
            ' For TipoBcoDados "SQL" the dates are quoted strings; otherwise they use #
            ' delimiters. Either way, the date text goes into the SQL as given, so its format must
            ' be one the database accepts.
            If TipoBcoDados = "SQL" Then
                MySql = "select pedidos.* from pedidos where   data>= '" & DataInicial & "' and data <= '" & DataFinal & "' and lançamento=0 " & filtro & " order by número  "
            Else
                MySql = "select pedidos.* from pedidos where   data>= #" & DataInicial & "# and data <= #" & DataFinal & "# and lançamento=0 " & filtro & " order by número  "
            End If
        End If
        Return Consultar(MySql)
    End Function
    ''' <summary>
    ''' The bounds are bound positionally, but the filter is still concatenated. If the filter ever
    ''' contained a "?", it would shift which values fill the placeholders.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorNúmero(ByVal PedidoInicial As String, PedidoFinal As String, ByVal filtro As String)
        If filtro.Contains("regiao") Then
            MySql = "select pedidos.*,clientes.regiao,clientes.codigocliente from  pedidos,clientes where número>= ? and número <= ? and lançamento=0 " & filtro & " order by número  "
        Else
            MySql = "select * from pedidos where número>= ? and número <= ? and lançamento=0 " & filtro & " order by número  "
        End If
        Return Consultar(MySql, New Object() {PedidoInicial, PedidoFinal})
    End Function

    ''' <summary>
    ''' Opens a fresh connection, runs a non-query, and always closes the connection in Finally.
    ''' Failures are shown in a message box rather than rethrown, and no value is returned either
    ''' way.
    ''' </summary>
    Private Function AtualizarConsulta(ByVal mysql As String)
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()
        Try
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Atualizando Pedido. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            ConexaoGarmevio.Close()
        End Try
    End Function
    ''' <summary>
    ''' Overload for SQL without placeholders; it passes an empty value array.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String) As List(Of Model.Pedidos)
        Return Consultar(mysql, New Object() {})
    End Function
    ''' <summary>
    ''' Core reader. It returns Nothing both when no row matches and when an exception occurs, never
    ''' an empty list, so callers must test for Nothing before iterating.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valores As Object()) As List(Of Model.Pedidos)
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        ' Each value is added with the name "?". Only the order of addition decides which
        ' placeholder it fills.
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block also closes the
            ' connection once the rows have been copied into the list.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim lstPedidos = New List(Of Model.Pedidos)
                While MyDR.Read
                    ' AtualizaCampos reads the current row of MyDR, so it must run only here,
                    ' after Read has returned True.
                    lstPedidos.Add(AtualizaCampos)
                End While
                Return lstPedidos
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description, MsgBoxStyle.OkOnly)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try
    End Function

    ''' <summary>
    ''' Copies one reader row into a new Model.Pedidos. Each column goes through an IsDBNull check
    ''' so a database null becomes a default instead of failing the assignment. Text columns default
    ''' to " " or "", numeric ones to 0 or "0", and dates and some codes to Nothing.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim p As New Model.Pedidos
        ' número, lançamento and produto have no null check, so a null in any of them would make
        ' the assignment throw, and Consultar would then return Nothing.
        p.número = MyDR("número")
        p.lançamento = MyDR("lançamento")
        p.produto = MyDR("produto")
        p.lançamento = MyDR("lançamento")
        If IsDBNull(MyDR("referência")) Then
            p.referência = " "
        Else
            p.referência = MyDR("referência")
        End If

        If IsDBNull(MyDR("descrição")) Then
            p.Descrição = " "
        Else
            p.Descrição = MyDR("descrição")
        End If

        If IsDBNull(MyDR("descrição2")) Then
            p.Descrição2 = " "
        Else
            p.Descrição2 = MyDR("descrição2")
        End If

        ' cliente, vendedor, qte, Valor, desconto and acrescimo default to the string "0" rather
        ' than the number 0.
        If IsDBNull(MyDR("cliente")) Then
            p.cliente = "0"
        Else
            p.cliente = MyDR("cliente")
        End If

        If IsDBNull(MyDR("vendedor")) Then
            p.vendedor = "0"
        Else
            p.vendedor = MyDR("vendedor")
        End If

        If IsDBNull(MyDR("qte")) Then
            p.qte = "0"
        Else
            p.qte = MyDR("qte")
        End If

        If IsDBNull(MyDR("Valor")) Then
            p.valor = "0"
        Else
            p.valor = MyDR("Valor")
        End If

        If IsDBNull(MyDR("desconto")) Then
            p.desconto = "0"
        Else
            p.desconto = MyDR("desconto")
        End If

        If IsDBNull(MyDR("acrescimo")) Then
            p.acrescimo = "0"
        Else
            p.acrescimo = MyDR("acrescimo")
        End If
        If IsDBNull(MyDR("custo")) Then
            p.custo = 0
        Else
            p.custo = MyDR("custo")
        End If
        If IsDBNull(MyDR("Pagto")) Then
            p.Pagto = Nothing
        Else
            p.Pagto = MyDR("Pagto")
        End If
        If IsDBNull(MyDR("Operação")) Then
            p.Operação = Nothing
        Else
            p.Operação = MyDR("Operação")
        End If

        If IsDBNull(MyDR("status")) Then
            p.status = 0
        Else
            p.status = MyDR("status")
        End If

        If IsDBNull(MyDR("nome")) Then
            p.nome = " "
        Else
            ' nome is trimmed, so "  Ana " is stored as "Ana".
            p.nome = Trim(MyDR("nome"))
        End If

        If IsDBNull(MyDR("Transporte")) Then
            p.Transporte = Nothing
        Else
            p.Transporte = Trim(MyDR("Transporte"))
        End If
        If IsDBNull(MyDR("Condição")) Then
            p.Condição = Nothing
        Else
            p.Condição = Trim(MyDR("Condição"))
        End If

        If IsDBNull(MyDR("obs")) Then
            p.obs = " "
        Else
            ' obs is trimmed and then given one trailing space, so "  note  " becomes "note ".
            p.obs = Trim(MyDR("obs")) & " "
        End If

        If IsDBNull(MyDR("SeuPedido")) Then
            p.SeuPedido = " "
        Else
            p.SeuPedido = MyDR("SeuPedido")
        End If

        If IsDBNull(MyDR("ItemCompra")) Then
            p.ItemCompra = " "
        Else
            p.ItemCompra = MyDR("ItemCompra")
        End If

        If IsDBNull(MyDR("flag")) Then
            p.flag = 0
        Else
            p.flag = MyDR("flag")
        End If

        If IsDBNull(MyDR("cupom")) Then
            p.cupom = False
        Else
            p.cupom = MyDR("cupom")
        End If

        If IsDBNull(MyDR("PerIcms")) Then
            p.PerIcms = 0
        Else
            p.PerIcms = MyDR("PerIcms")
        End If

        If IsDBNull(MyDR("ValIcms")) Then
            p.ValIcms = 0
        Else
            p.ValIcms = MyDR("ValIcms")
        End If

        If IsDBNull(MyDR("PerIpi")) Then
            p.PerIpi = 0
        Else
            p.PerIpi = MyDR("PerIpi")
        End If

        If IsDBNull(MyDR("DatadeEntrega")) Then
            p.DatadeEntrega = Nothing
        Else
            ' DatadeEntrega is assigned again further down from the same column, and that later
            ' assignment is the value the object keeps.
            p.DatadeEntrega = MyDR("DatadeEntrega")
        End If

        If IsDBNull(MyDR("comissao")) Then
            p.comissao = 0
        Else
            p.comissao = MyDR("comissao")
        End If

        If IsDBNull(MyDR("tabela")) Then
            p.tabela = 0
        Else
            p.tabela = MyDR("tabela")
        End If

        If IsDBNull(MyDR("ComissRepres")) Then
            p.ComissRepres = 0
        Else
            p.ComissRepres = MyDR("ComissRepres")
        End If
        If IsDBNull(MyDR("TipoPedido")) Then
            p.TipoPedido = 0
        Else
            p.TipoPedido = MyDR("TipoPedido")
        End If
        If IsDBNull(MyDR("StatusPedido")) Then
            p.StatusPedido = 0
        Else
            p.StatusPedido = MyDR("StatusPedido")
        End If

        ' numnota is read twice: here into NumNota with a " " default, and later into NotaFiscal
        ' with an "" default.
        If IsDBNull(MyDR("NumNota")) Then
            p.NumNota = " "
        Else
            p.NumNota = MyDR("NumNota")
        End If

        If IsDBNull(MyDR("Representante")) Then
            p.Representante = 0
        Else
            p.Representante = MyDR("Representante")
        End If

        If IsDBNull(MyDR("Datadeentrega")) Then
            p.DatadeEntrega = Nothing
        Else
            p.DatadeEntrega = MyDR("datadeentrega")
        End If
        If IsDBNull(MyDR("hora")) Then
            p.hora = Nothing
        Else
            ' For the SQL database type, hora is kept as the raw column value. Otherwise it
            ' becomes text such as "14:05:09".
            If TipoBcoDados = "SQL" Then
                p.hora = MyDR("hora")
            Else
                p.hora = Format(MyDR("hora"), "HH:mm:ss")
            End If
        End If

        If IsDBNull(MyDR("data")) Then
            p.data = Nothing
        Else
            ' For the SQL database type, data is kept as returned. Otherwise it becomes day-first
            ' text, for example 3 February gives "03/02/yyyy".
            If TipoBcoDados = "SQL" Then
                p.data = MyDR("data")
            Else
                p.data = Format(MyDR("data"), "dd/MM/yyyy")
            End If
        End If
        If IsDBNull(MyDR("faturar")) Then
            p.Faturar = 0
        Else
            p.Faturar = MyDR("faturar")
        End If
        If IsDBNull(MyDR("Faturado")) Then
            p.Faturado = 0
        Else
            p.Faturado = MyDR("Faturado")
        End If
        If IsDBNull(MyDR("faltas")) Then
            ' The faltas column is stored in the Pendente property.
            p.Pendente = 0
        Else
            p.Pendente = MyDR("faltas")
        End If

        If IsDBNull(MyDR("localização")) Then
            p.localização = ""
        Else
            p.localização = MyDR("localização")
        End If
        If IsDBNull(MyDR("PesoBruto")) Then
            p.PesoBruto = 0
        Else
            p.PesoBruto = MyDR("PesoBruto")
        End If

        If IsDBNull(MyDR("DadosEntrega")) Then
            p.DadosEntrega = ""
        Else
            p.DadosEntrega = MyDR("DadosEntrega")
        End If

        If IsDBNull(MyDR("PesoProduto")) Then
            p.PesoProduto = 0
        Else
            p.PesoProduto = MyDR("PesoProduto")
        End If

        If IsDBNull(MyDR("VolumeAltura")) Then
            p.VolumeAltura = 0
        Else
            p.VolumeAltura = MyDR("VolumeAltura")
        End If
        If IsDBNull(MyDR("VolumeLargura")) Then
            p.VolumeLargura = 0
        Else
            p.VolumeLargura = MyDR("VolumeLargura")
        End If
        If IsDBNull(MyDR("VolumeProfundidade")) Then
            p.VolumeProfundidade = 0
        Else
            p.VolumeProfundidade = MyDR("VolumeProfundidade")
        End If
        If IsDBNull(MyDR("PesoEmbalagem")) Then
            p.PesoEmbalagem = 0
        Else
            p.PesoEmbalagem = MyDR("PesoEmbalagem")
        End If
        If IsDBNull(MyDR("VolumeTotal")) Then
            p.VolumeTotal = 0
        Else
            p.VolumeTotal = MyDR("VolumeTotal")
        End If


        If IsDBNull(MyDR("DataRecebida")) Then
            p.DataRecebida = Nothing
        Else
            p.DataRecebida = MyDR("DataRecebida")
        End If


        If IsDBNull(MyDR("DataRecebidaPor")) Then
            p.DataRecebidaPor = ""
        Else
            p.DataRecebidaPor = MyDR("DataRecebidaPor")
        End If


        If IsDBNull(MyDR("DataRecebidaDoc")) Then
            p.DataRecebidaDoc = ""
        Else
            p.DataRecebidaDoc = MyDR("DataRecebidaDoc")
        End If

        If IsDBNull(MyDR("volume")) Then
            p.Volume = ""
        Else
            p.Volume = MyDR("volume")
        End If
        If IsDBNull(MyDR("numnota")) Then
            p.NotaFiscal = ""
        Else
            p.NotaFiscal = MyDR("numnota")
        End If
        If IsDBNull(MyDR("Emissão")) Then
            p.Emissão = ""
        Else
            p.Emissão = MyDR("Emissão")
        End If
        If IsDBNull(MyDR("Orçamento")) Then
            p.Orçamento = ""
        Else
            p.Orçamento = MyDR("Orçamento")
        End If
        If IsDBNull(MyDR("cancelado")) Then
            ' A null cancelado is treated as not cancelled.
            p.Cancelado = False
        Else
            p.Cancelado = MyDR("cancelado")
        End If
        If IsDBNull(MyDR("Datacancelado")) Then
            p.DataCancelado = Nothing
        Else
            p.DataCancelado = MyDR("Datacancelado")
        End If
        'canceladoObs
        If IsDBNull(MyDR("canceladoObs")) Then
            p.CanceladoObs = Nothing
        Else
            p.CanceladoObs = MyDR("canceladoObs")
        End If

        'CustoPedido
        If IsDBNull(MyDR("CustoPedido")) Then
            p.CustoPedido = 0
        Else
            p.CustoPedido = MyDR("CustoPedido")
        End If

        'formapagto
        If IsDBNull(MyDR("formapagto")) Then
            p.FormaPagto = 0
        Else
            p.FormaPagto = MyDR("formapagto")
        End If

        'alerta
        If IsDBNull(MyDR("alerta")) Then
            p.Alerta = ""
        Else
            p.Alerta = MyDR("alerta")
        End If

        'impresso
        If IsDBNull(MyDR("impresso")) Then
            p.Impresso = ""
        Else
            p.Impresso = MyDR("impresso")
        End If

        'valorembalagem
        If IsDBNull(MyDR("valorembalagem")) Then
            p.ValorEmbalagem = 0
        Else
            p.ValorEmbalagem = MyDR("valorembalagem")
        End If

        'OrdemDeCompra
        If IsDBNull(MyDR("OrdemDeCompra")) Then
            ' A null OrdemDeCompra becomes 0, even though ConsultarPedidoOrdemCompra compares this
            ' column as text.
            p.OrdemDeCompra = 0
        Else
            p.OrdemDeCompra = MyDR("OrdemDeCompra")
        End If

        ' The function is declared As Object, so the caller's Add relies on the value converting
        ' to Model.Pedidos at run time.
        Return p
    End Function

End Class
End Namespace
