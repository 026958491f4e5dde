' Reads and writes rows of the pedidos table through OleDb. Each query method builds a SQL string
' with positional ? placeholders, converts its arguments with ValorNumero or ValorData, and passes
' them to Consultar. Consultar opens a new connection, reads the rows and turns each one into a
' Model.Pedidos through AtualizaCampos. The update methods instead run caller-supplied SQL
' unchanged and signal failure either as False or through ws_erro. MySql, Conexao, cmd and MyDR
' are shared variables rather than locals, so one query has to finish before the next starts, and
' AtualizaCampos only works while Consultar's reader is positioned on a row.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbCommand
Imports System.Data.OleDb.OleDbParameter
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Globalization

Namespace DAO

''' <summary>
''' Every public query returns a List(Of Model.Pedidos), or Nothing when no row matched or the query
''' failed, so callers must test for Nothing before iterating.
''' </summary>
Public Class Pedidos

#Region "Metodos DAO"

    ''' <summary>
    ''' The order number goes through ValorNumero so it is compared as a number; the rows of one
    ''' order come back sorted by lançamento.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where número= ? order by lançamento "
        Return Consultar(MySql, ValorNumero(NumPedido))
    End Function
    ''' <summary>
    ''' Runs the same statement and parameter conversion as ConsultarPedido.
    ''' </summary>
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        MySql = " select * from pedidos where número= ?  order by lançamento "
        Return Consultar(MySql, ValorNumero(NumPedido))
    End Function
    ''' <summary>
    ''' Produto is trimmed before binding, so a code padded with spaces still matches; Trim turns
    ''' Nothing into an empty string.
    ''' </summary>
    Public Function ConsultarPedidoItensPorProduto(ByVal NumPedido As String, ByVal Produto As String)
        MySql = " select * from pedidos where número= ? and produto = ?"
        Return Consultar(MySql, ValorNumero(NumPedido), Trim(Produto))
    End Function

    Public Function ConsultarPedidoseupedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where seupedido= ? order by lançamento "
        ' If(NumPedido, "") swaps Nothing for an empty string so a value is always bound;
        ' seupedido is compared as text and is not passed through ValorNumero.
        Return Consultar(MySql, If(NumPedido, ""))
    End Function
    Public Function ConsultarPedidoComanda(ByVal NumComanda As String)
        ' Only rows with lançamento 0 and cupom 0 qualify, and the highest número comes first, so
        ' the first element of the result is the latest matching order for the comanda.
        MySql = "select * from pedidos where comanda= ? and lançamento=0 and cupom=0 order by número desc,lançamento "
        Return Consultar(MySql, If(NumComanda, ""))
    End Function

    ''' <summary>
    ''' The statement is executed exactly as given, with no parameters; the result is True on
    ''' success and False after an error message.
    ''' </summary>
    Public Function AtualizarPedido(ByVal mysql As String)
        Return AtualizarConsulta(mysql)
    End Function
    ''' <summary>
    ''' filtro is appended after "lançamento=0" as raw SQL, so it must be empty or begin with a
    ''' connector such as " and ..."; it cannot be Nothing, because Contains is called on it first.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorData(ByVal DataInicial As String, ByVal DataFinal As String, ByVal filtro As String)

        Dim valorInicial As Object
        Dim valorFinal As Object

        ' The two tables are listed without a join condition in the base WHERE clause, so the
        ' filtro text containing "regiao" is what relates pedidos to clientes.
        If filtro.Contains("regiao") Then
            MySql = "select pedidos.*,clientes.regiao,clientes.codigocliente from pedidos,clientes where   data>= ? and data <= ? and lançamento=0 " & filtro & " order by número  "
            valorInicial = ValorData(DataInicial)
            valorFinal = ValorData(DataFinal)
        Else
            ' Both inner branches use identical SQL and differ only in parameter types. When
            ' TipoBcoDados is "SQL", the date strings are bound unchanged and the server converts
            ' them; otherwise they are turned into Date values first.
            If TipoBcoDados = "SQL" Then
                MySql = "select pedidos.* from pedidos where   data>= ? and data <= ? and lançamento=0 " & filtro & " order by número  "
                valorInicial = DataInicial
                valorFinal = DataFinal
            Else
                MySql = "select pedidos.* from pedidos where   data>= ? and data <= ? and lançamento=0 " & filtro & " order by número  "
                valorInicial = ValorData(DataInicial)
                valorFinal = ValorData(DataFinal)
            End If
        End If

        ' The start value must come before the end value to match the order of the two ?
        ' placeholders.
        Return Consultar(MySql, valorInicial, valorFinal)
    End Function


    ''' <summary>
    ''' Same filtro rules as the date query; the bounds are inclusive on both ends and go through
    ''' ValorNumero, so "10" to "20" compares numerically and includes 10 and 20.
    ''' </summary>
    Public Function ConsultarListaDePedidosPorNúmero(ByVal PedidoInicial As String, ByVal PedidoFinal As String, ByVal filtro As String)
        If filtro.Contains("regiao") Then
            MySql = "select pedidos.*,clientes.regiao,clientes.codigocliente from  pedidos,clientes where número>= ? and número <= ? and lançamento=0 " & filtro & " order by número  "
        Else
            MySql = "select * from pedidos where número>= ? and número <= ? and lançamento=0 " & filtro & " order by número  "
        End If

        Return Consultar(MySql, ValorNumero(PedidoInicial), ValorNumero(PedidoFinal))
    End Function

    ''' <summary>
    ''' Parses with the invariant culture, so only "." counts as the decimal separator: " 123 "
    ''' gives 123 and "12.5" gives 12.5. Input that fails, such as "1,5", is returned unchanged and
    ''' bound as text.
    ''' </summary>
    Private Function ValorNumero(ByVal numero As String) As Object
        Dim valor As Decimal
        If Decimal.TryParse(Trim(numero), NumberStyles.Float, CultureInfo.InvariantCulture, valor) Then
            Return valor
        End If
        Return numero
    End Function

    ''' <summary>
    ''' Tries a day-first pattern before anything else, so "5/3/yyyy"-style input is read as the 5th
    ''' day of month 3. Only when that fails does it fall back to a general invariant-culture parse,
    ''' which reads ambiguous slash dates month-first. Unparsable input is returned unchanged.
    ''' </summary>
    Private Function ValorData(ByVal data As String) As Object
        Dim valor As Date
        If Date.TryParseExact(Trim(data), "d/M/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, valor) OrElse Date.TryParse(data, CultureInfo.InvariantCulture, DateTimeStyles.None, valor) Then
            Return valor
        End If
        Return data
    End Function

    ''' <summary>
    ''' Each call creates its own connection from ConnectionString and closes it in Finally, so no
    ''' connection is held between calls.
    ''' </summary>
    Private Function AtualizarConsulta(ByVal mysql As String)
        Conexao = New OleDbConnection(ConnectionString)

        ' Open sits before the Try, so a failure to connect reaches the caller as an exception
        ' instead of the message box and False.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            cmd = New OleDbCommand(mysql, Conexao)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox("Erro Atualizando Pedido. " + Err.Description, MsgBoxStyle.Critical)
            Return False
        Finally
            Conexao.Close()
        End Try
    End Function
    Public Function ExecutarConsulta(ByVal Mysql As String)
        Return Atualizar(Mysql)
    End Function
    ''' <summary>
    ''' Exit Function leaves the return value as Nothing, so success and failure both return
    ''' Nothing; the only failure signal is ws_erro, which is set to "1" in the Catch and is not
    ''' reset here on success.
    ''' </summary>
    Private Function Atualizar(ByVal mysql As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            cmd.ExecuteNonQuery()
            Exit Function

        Catch ex As Exception
            MsgBox(Err.Description)
            ws_erro = "1"
            Return Nothing
        Finally
            ' checa para ver se a conexao deve ser fechada
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object) As Generic.List(Of Model.Pedidos)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            ' OleDb binds parameters by position, not by name, so every parameter gets the name
            ' "?" and the ParamArray order must match the placeholders in the SQL from left to
            ' right.
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try

            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader; the Finally block also
            ' closes it if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' With no rows the result is Nothing rather than an empty list.
            If MyDR.HasRows Then

                Dim pedido As New Generic.List(Of Model.Pedidos)
                Do While MyDR.Read
                    pedido.Add(CType(AtualizaCampos(), Model.Pedidos))
                Loop
                Return pedido
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Any failure, including one raised while AtualizaCampos maps a row, produces a
            ' message box and Nothing. Callers cannot tell a failure apart from an empty result,
            ' and rows already read are discarded.
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            ' checa para ver se a conexao deve ser fechada
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Maps the current row of MyDR into a new Model.Pedidos. Every column named here must be
    ''' present in the result set, or Item throws and Consultar aborts the whole query. Null columns
    ''' get fixed defaults: " " or "" for text, "0" or 0 for numbers, Nothing for dates.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Pedido As New Model.Pedidos

        ' número, lançamento and produto are read without a DBNull check, so a null in any of them
        ' makes the cast throw and the whole query fails.
        Pedido.número = CInt(MyDR.Item("número"))
        Pedido.lançamento = CInt(MyDR.Item("lançamento"))
        Pedido.produto = CStr(MyDR.Item("produto"))

        Pedido.lançamento = MyDR.Item("lançamento")
        If IsDBNull(MyDR.Item("referência")) = True Then
            Pedido.referência = " "
        Else
            Pedido.referência = MyDR.Item("referência")
        End If

        If IsDBNull(MyDR.Item("descrição")) = True Then
            Pedido.Descrição = " "
        Else
            Pedido.Descrição = MyDR.Item("descrição")
        End If

        If IsDBNull(MyDR.Item("descrição2")) = True Then
            Pedido.Descrição2 = " "
        Else
            Pedido.Descrição2 = MyDR.Item("descrição2")
        End If

        If IsDBNull(MyDR.Item("cliente")) = True Then
            Pedido.cliente = "0"
        Else
            Pedido.cliente = MyDR.Item("cliente")
        End If

        If IsDBNull(MyDR.Item("vendedor")) = True Then
            Pedido.vendedor = "0"
        Else
            Pedido.vendedor = MyDR.Item("vendedor")
        End If
        If IsDBNull(MyDR.Item("qte")) = True Then
            Pedido.qte = "0"
        Else
            Pedido.qte = MyDR.Item("qte")
        End If
        If IsDBNull(MyDR.Item("Valor")) = True Then
            Pedido.valor = "0"
        Else
            Pedido.valor = MyDR.Item("Valor")
        End If

        If IsDBNull(MyDR.Item("desconto")) = True Then
            Pedido.desconto = "0"
        Else
            Pedido.desconto = MyDR.Item("desconto")
        End If
        If IsDBNull(MyDR.Item("acrescimo")) = True Then
            Pedido.acrescimo = "0"
        Else
            Pedido.acrescimo = MyDR.Item("acrescimo")
        End If
        If IsDBNull(MyDR.Item("custo")) = True Then
            Pedido.custo = 0
        Else
            Pedido.custo = MyDR.Item("custo")
        End If

        If IsDBNull(MyDR.Item("Pagto")) = True Then
            Pedido.Pagto = 0
        Else
            Pedido.Pagto = MyDR.Item("Pagto")
        End If

        If IsDBNull(MyDR.Item("Operação")) = True Then
            Pedido.Operação = 0
        Else
            Pedido.Operação = MyDR.Item("Operação")
        End If

        If IsDBNull(MyDR.Item("status")) = True Then
            Pedido.status = 0
        Else
            Pedido.status = MyDR.Item("status")
        End If

        If IsDBNull(MyDR.Item("nome")) = True Then
            Pedido.nome = " "
        Else
            ' nome, Transporte and Condição are trimmed, so padding from fixed-width columns does
            ' not reach the model.
            Pedido.nome = Trim(MyDR.Item("nome"))
        End If

        If IsDBNull(MyDR.Item("Transporte")) = True Then
            Pedido.Transporte = 0
        Else
            Pedido.Transporte = Trim(MyDR.Item("Transporte"))
        End If
        If IsDBNull(MyDR.Item("Condição")) = True Then
            Pedido.Condição = 0
        Else
            Pedido.Condição = Trim(MyDR.Item("Condição"))
        End If

        If IsDBNull(MyDR.Item("obs")) = True Then
            Pedido.obs = " "
        Else
            ' A non-null obs is trimmed and then always ends with one space, matching the " " used
            ' when it is null.
            Pedido.obs = Trim(MyDR.Item("obs")) & " "
        End If

        If IsDBNull(MyDR.Item("SeuPedido")) = True Then
            Pedido.SeuPedido = " "
        Else
            Pedido.SeuPedido = MyDR.Item("SeuPedido")
        End If

        If IsDBNull(MyDR.Item("ItemCompra")) = True Then
            Pedido.ItemCompra = " "
        Else
            Pedido.ItemCompra = MyDR.Item("ItemCompra")
        End If

        If IsDBNull(MyDR.Item("flag")) = True Then
            Pedido.flag = 0
        Else
            Pedido.flag = MyDR.Item("flag")
        End If
        ' cupom also has no DBNull check; a null here fails the query like the key columns above.
        Pedido.cupom = MyDR.Item("cupom")
        If IsDBNull(MyDR.Item("PerIcms")) = True Then
            Pedido.PerIcms = 0
        Else
            Pedido.PerIcms = MyDR.Item("PerIcms")
        End If

        If IsDBNull(MyDR.Item("ValIcms")) = True Then
            Pedido.ValIcms = 0
        Else
            Pedido.ValIcms = MyDR.Item("ValIcms")
        End If

        If IsDBNull(MyDR.Item("PerIpi")) = True Then
            Pedido.PerIpi = 0
        Else
            Pedido.PerIpi = MyDR.Item("PerIpi")
        End If

        If IsDBNull(MyDR.Item("DatadeEntrega")) = True Then
            Pedido.DatadeEntrega = Nothing
        Else
            Pedido.DatadeEntrega = MyDR.Item("DatadeEntrega")
        End If
        If IsDBNull(MyDR.Item("comissao")) = True Then
            Pedido.comissao = 0
        Else
            Pedido.comissao = MyDR.Item("comissao")
        End If

        If IsDBNull(MyDR.Item("tabela")) = True Then
            Pedido.tabela = 0
        Else
            Pedido.tabela = MyDR.Item("tabela")
        End If
        If IsDBNull(MyDR.Item("ComissRepres")) = True Then
            Pedido.ComissRepres = 0
        Else
            Pedido.ComissRepres = MyDR.Item("ComissRepres")
        End If

        If IsDBNull(MyDR.Item("TipoPedido")) = True Then
            Pedido.TipoPedido = 0
        Else
            Pedido.TipoPedido = MyDR.Item("TipoPedido")
        End If
        If IsDBNull(MyDR.Item("StatusPedido")) = True Then
            Pedido.StatusPedido = 0
        Else
            Pedido.StatusPedido = MyDR.Item("StatusPedido")
        End If

        If IsDBNull(MyDR.Item("NumNota")) = True Then
            Pedido.NumNota = " "
        Else
            Pedido.NumNota = MyDR.Item("NumNota")
        End If

        If IsDBNull(MyDR.Item("Representante")) = True Then
            Pedido.Representante = 0
        Else
            Pedido.Representante = MyDR.Item("Representante")
        End If

        If IsDBNull(MyDR.Item("Datadeentrega")) = True Then
            Pedido.DatadeEntrega = Nothing
        Else
            Pedido.DatadeEntrega = MyDR.Item("datadeentrega")
        End If
        'data
        If IsDBNull(MyDR.Item("hora")) = True Then
            Pedido.hora = Nothing
        Else
            ' With SQL the raw value is kept; for the other backend hora becomes text in
            ' "HH:mm:ss" form, so its type in the model depends on TipoBcoDados.
            If TipoBcoDados = "SQL" Then
                Pedido.hora = MyDR.Item("hora")
            Else
                Pedido.hora = Format(MyDR.Item("hora"), "HH:mm:ss")
            End If
        End If


        If IsDBNull(MyDR.Item("data")) = True Then
            Pedido.data = Nothing
        Else

            If TipoBcoDados = "SQL" Then
                Pedido.data = MyDR.Item("data")
            Else
                ' The non-SQL backend stores data as day-first "dd/MM/yyyy" text, the same order
                ' that ValorData tries first when converting dates back into parameters.
                Pedido.data = Format(MyDR.Item("data"), "dd/MM/yyyy")
            End If
        End If

        If IsDBNull(MyDR.Item("faturar")) = True Then
            Pedido.Faturar = "0"
        Else
            Pedido.Faturar = MyDR.Item("faturar")
        End If
        If IsDBNull(MyDR.Item("Faturado")) = True Then
            Pedido.Faturado = "0"
        Else
            Pedido.Faturado = MyDR.Item("Faturado")
        End If
        If IsDBNull(MyDR.Item("faltas")) = True Then
            Pedido.Pendente = "0"
        Else
            ' The faltas column fills the Pendente property.
            Pedido.Pendente = MyDR.Item("faltas")
        End If
        If IsDBNull(MyDR.Item("localização")) = True Then
            Pedido.localização = ""
        Else
            Pedido.localização = MyDR.Item("localização")
        End If

        If IsDBNull(MyDR.Item("PesoBruto")) = True Then
            Pedido.PesoBruto = "0"
        Else
            Pedido.PesoBruto = MyDR.Item("PesoBruto")
        End If
        If IsDBNull(MyDR.Item("DadosEntrega")) = True Then
            Pedido.DadosEntrega = ""
        Else
            Pedido.DadosEntrega = MyDR.Item("DadosEntrega")
        End If

        If IsDBNull(MyDR.Item("PesoProduto")) = True Then
            Pedido.PesoProduto = "0"
        Else
            Pedido.PesoProduto = MyDR.Item("PesoProduto")
        End If
        If IsDBNull(MyDR.Item("VolumeAltura")) = True Then
            Pedido.VolumeAltura = "0"
        Else
            Pedido.VolumeAltura = MyDR.Item("VolumeAltura")
        End If
        If IsDBNull(MyDR.Item("VolumeLargura")) = True Then
            Pedido.VolumeLargura = "0"
        Else
            Pedido.VolumeLargura = MyDR.Item("VolumeLargura")
        End If
        If IsDBNull(MyDR.Item("VolumeProfundidade")) = True Then
            Pedido.VolumeProfundidade = "0"
        Else
            Pedido.VolumeProfundidade = MyDR.Item("VolumeProfundidade")
        End If
        If IsDBNull(MyDR.Item("PesoEmbalagem")) = True Then
            Pedido.PesoEmbalagem = "0"
        Else
            Pedido.PesoEmbalagem = MyDR.Item("PesoEmbalagem")
        End If
        If IsDBNull(MyDR.Item("VolumeTotal")) = True Then
            Pedido.VolumeTotal = "0"
        Else
            Pedido.VolumeTotal = MyDR.Item("VolumeTotal")
        End If

        If IsDBNull(MyDR.Item("DataRecebida")) = True Then
            Pedido.DataRecebida = Nothing
        Else
            Pedido.DataRecebida = MyDR.Item("DataRecebida")
        End If

        If IsDBNull(MyDR.Item("DataRecebidaPor")) = True Then
            Pedido.DataRecebidaPor = ""
        Else
            Pedido.DataRecebidaPor = MyDR.Item("DataRecebidaPor")
        End If

        If IsDBNull(MyDR.Item("DataRecebidaDoc")) = True Then
            Pedido.DataRecebidaDoc = ""
        Else
            Pedido.DataRecebidaDoc = MyDR.Item("DataRecebidaDoc")
        End If
        If IsDBNull(MyDR.Item("volume")) = True Then
            Pedido.Volume = ""
        Else
            Pedido.Volume = MyDR.Item("volume")
        End If
        If IsDBNull(MyDR.Item("numnota")) = True Then
            Pedido.NotaFiscal = ""
        Else
            ' NotaFiscal is filled from the same numnota column as NumNota, but a null leaves ""
            ' here instead of " ".
            Pedido.NotaFiscal = MyDR.Item("numnota")
        End If

        If IsDBNull(MyDR.Item("Emissão")) = True Then
            Pedido.Emissão = ""
        Else
            Pedido.Emissão = MyDR.Item("Emissão")
        End If

        If IsDBNull(MyDR.Item("Orçamento")) = True Then
            Pedido.Orçamento = ""
        Else
            Pedido.Orçamento = MyDR.Item("Orçamento")
        End If
        If IsDBNull(MyDR.Item("cancelado")) = True Then
            Pedido.Cancelado = False
        Else
            ' A null cancelado is treated as not cancelled.
            Pedido.Cancelado = MyDR.Item("cancelado")
        End If
        If IsDBNull(MyDR.Item("Datacancelado")) = True Then
            Pedido.DataCancelado = Nothing
        Else
            Pedido.DataCancelado = MyDR.Item("Datacancelado")
        End If

        If IsDBNull(MyDR.Item("canceladoObs")) = True Then
            Pedido.CanceladoObs = Nothing
        Else
            Pedido.CanceladoObs = MyDR.Item("canceladoObs")
        End If
        If IsDBNull(MyDR.Item("CustoPedido")) = True Then
            Pedido.CustoPedido = 0
        Else
            Pedido.CustoPedido = MyDR.Item("CustoPedido")
        End If
        If IsDBNull(MyDR.Item("formapagto")) = True Then
            Pedido.FormaPagto = 0
        Else
            Pedido.FormaPagto = MyDR.Item("formapagto")
        End If
        If IsDBNull(MyDR.Item("alerta")) = True Then
            Pedido.Alerta = ""
        Else
            Pedido.Alerta = MyDR.Item("alerta")
        End If
        If IsDBNull(MyDR.Item("impresso")) = True Then
            Pedido.Impresso = ""
        Else
            Pedido.Impresso = MyDR.Item("impresso")
        End If
        If IsDBNull(MyDR.Item("valorembalagem")) = True Then
            Pedido.ValorEmbalagem = 0
        Else
            Pedido.ValorEmbalagem = MyDR.Item("valorembalagem")
        End If

        Return Pedido
    End Function

#End Region
End Class
End Namespace
