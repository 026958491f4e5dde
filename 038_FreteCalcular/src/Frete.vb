' Prices freight for a sales order, a quote or a manual order. It loads the company and opens its
' database, then gathers the merchandise value, volumes, client, delivery address and state, and
' prices each carrier enabled for the destination municipality. CalcularFretePedido is the entry
' point and sets ws_tipo, which every calculator reads to choose between the pedidosvolume rows
' and the quote items, and between the 1,50 and 1,30 multipliers. The calculators share state
' through public and module-level fields such as ValorFaturar, Volumes, Cubagem, PesoTotal,
' ValorDoFrete, FreteParcial, ws_calculo, Conexao and ConexaoTransporte, so they only work after
' the entry point has loaded Clientes, Endereços, Estados and Municípios. Prices are written to
' Municípios rather than returned, each step is logged to LOGwalleg.dat, and the rate tables are
' read from Transporte.mdb under App_Path().
Imports System.IO

Public Class Frete
    'Tipo 1 - cálculo manual
    'Tipo 2 - cálculo de pedidos
    'Tipo 3 - cálculo de orçamentos
    Public ws_PesoExtraTNT As Decimal

    ''' <summary>
    ''' Set by CalcularFretePedido to "Pedido", "Orçamento" or "Manual" before any calculator runs.
    ''' Every calculator switches on it, so any other value skips the volume gathering and reaches a
    ''' Case Else message instead of a multiplier.
    ''' </summary>
    Public ws_tipo As String

    ''' <summary>
    ''' Counts the pedidosvolume rows read by Calculo_Sedex. Only that method sets it, and a count
    ''' above 1 makes the Sedex price zero.
    ''' </summary>
    Public contador As Integer
    ''' <summary>
    ''' Entry point: CarregarEmpresas must run before AbreBancoDados, because the latter builds
    ''' connectionString from Empresas and TipoBcoDados. Each early exit shows a message and leaves
    ''' the shared fields and Municípios as they were at that point. The outcome is read from
    ''' Municípios (VFreteWelranex, VFreteTNT, VFreteSedex, VFreteRodomax, Volumes, Peso) and from
    ''' ws_Prazo, because the function itself never assigns a return value.
    ''' </summary>
    Public Function CalcularFretePedido(ByVal Empresa As String, ByVal númeroPedido As Double, ByVal tipo As String)
        CarregarEmpresas(Empresa)
        AbreBancoDados(Empresa)
        ws_tipo = tipo

        Select Case tipo
            Case "Pedido"
                ' Orders: row 0 of the list supplies the client and the packaging value used
                ' further down.
                ListaDePedidos = OListadePedidos.ConsultarPedido(númeroPedido)
                If ListaDePedidos Is Nothing Then
                    MsgBox("Pedido Não Localizado.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ValorFaturar = 0
                ' The loop starts at index 1, so row 0 never adds to ValorFaturar. Rows whose
                ' Descrição contains "FRETE" are skipped and only rows with Faturar > 0 count.
                ' Example: after row 0, rows (qte 2, valor 10) and (qte 1, valor 5) give 25.
                For i As Integer = 1 To ListaDePedidos.Count - 1
                    If ListaDePedidos(i).Descrição.Contains("FRETE") Then Continue For
                    If ListaDePedidos(i).Faturar > 0 Then ValorFaturar += ListaDePedidos(i).qte * ListaDePedidos(i).valor
                Next
                If ValorFaturar = 0 Then
                    MsgBox("Pedido não tem itens para faturar.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ' Fills the shared Volumes from the order's volume rows. It is also 0 when the
                ' query fails, and either way the order is rejected.
                VerificarVolumes(númeroPedido)
                If Volumes = 0 Then
                    MsgBox("Pedido não possui volumes.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ' This packaging value is added on top of each carrier price below.
                ValorDaEmbalagem = ListaDePedidos(0).ValorEmbalagem
            Case "Orçamento"
                ' Quotes: the header gives the client and the volume count, and the item list
                ' gives value, weight and dimensions for the calculators.
                Orçamentos = oOrçamentos.ConsultarOrçamentoPorNúmero(númeroPedido)
                If Orçamentos Is Nothing Then
                    MsgBox("Orçamento Não Localizado.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                Volumes = Orçamentos.Volumes
                ' A quote with no recorded volumes counts as one, whereas an order with none is
                ' rejected.
                If Volumes = 0 Then Volumes = 1
                ' Quotes carry no packaging, so nothing is added to the carrier prices.
                ValorDaEmbalagem = 0
                ValorFaturar = 0
                ListaOrçamentos = oOrçaitens.ConsultarOrçamentoPorNúmero(númeroPedido)
                If ListaOrçamentos Is Nothing Then
                    MsgBox("Orçamento não possui itens.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ' Every quote item counts, from index 0, with no FRETE or Faturar filter.
                For i As Integer = 0 To ListaOrçamentos.Count - 1
                    ValorFaturar += ListaOrçamentos(i).qte * ListaOrçamentos(i).valor
                Next
            ' Manual: only the first row's valor counts, and it is not multiplied by qte. It
            ' counts only when that row's Faturar is positive.
            Case "Manual"
                ListaDePedidos = OListadePedidos.ConsultarPedido(númeroPedido)
                If ListaDePedidos Is Nothing Then
                    MsgBox("Pedido Não Localizado.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ValorFaturar = 0
                If ListaDePedidos(0).Faturar > 0 Then ValorFaturar += ListaDePedidos(0).valor
                VerificarVolumes(númeroPedido)
                If Volumes = 0 Then
                    MsgBox("Pedido não possui volumes.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ValorDaEmbalagem = ListaDePedidos(0).ValorEmbalagem
        End Select

        ' Orders and manual runs take the client from the first order row, and quotes take it from
        ' the quote header.
        If tipo = "Pedido" Or tipo = "Manual" Then
            Clientes = OClientes.ConsultarClientePorCódigo(ListaDePedidos(0).cliente)
        Else
            Clientes = OClientes.ConsultarClientePorCódigo(Orçamentos.cliente)
        End If

        If Clientes Is Nothing Then
            MsgBox("Cliente não localizado.", MsgBoxStyle.Critical)
        Else
            Endereços = Oendereços.ConsultarEndereçoPorCódigo(Clientes.CodigoCliente, 1)
            If Endereços Is Nothing Then
                MsgBox("Endereço não localizado.", MsgBoxStyle.Critical)
            Else
                ' The state record supplies the Icms rate used later by TNT_VerificarICMS.
                Estados = Oestados.ConsultarEstadoPorsigla(Endereços.Estado.Trim.ToUpper)
                If Estados Is Nothing Then
                    MsgBox("Estado não localizado.", MsgBoxStyle.Critical)
                Else
                    ' When the "CalcularFreteTNT" setting in section "pedido" reads "S" (spaces
                    ' and case ignored), only the web-service quote runs and every table-based
                    ' carrier is skipped.
                    If Fu_le_Meuini("pedido", "CalcularFreteTNT", 3).Trim.ToUpper = "S" Then
                        Calcular_TNT_Web(númeroPedido)
                        ' On this path Municípios is not looked up, so these values are stored on
                        ' whatever object the field already holds.
                        Municípios.Volumes = Volumes
                        Municípios.Peso = PesoTotal
                        Municípios.VFreteTNT = ValorDoFrete
                        MsgBox(ValorDoFrete)
                    Else
                        ' The municipality row is found by the trimmed state and city. Each
                        ' carrier column that is not Nothing enables that carrier's pricing below.
                        Municípios = OMunicípios.ConsultarEstadoCidade(Endereços.Estado.Trim, Endereços.Cidade.Trim)
                        If Municípios Is Nothing Then
                            MsgBox("Estado: " & Endereços.Estado & " Cidade: " & Endereços.Cidade & ", não consta na tabela de Municípios, verificar.", MsgBoxStyle.Critical)
                        Else
                            ' A municipality with a Jamef entry stops here without pricing any
                            ' carrier.
                            If Municípios.Jamef IsNot Nothing Then
                                MsgBox("Verificar Município para Jamef", MsgBoxStyle.Critical)
                            Else
                                ' Both connections are kept in shared fields for the calculators
                                ' and are closed after the last carrier has been priced.
                                Conexao = New OleDb.OleDbConnection(connectionString)
                                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                                ConnectionStringTransporte = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\Transporte.mdb;User Id=admin;Password=;"
                                ConexaoTransporte = New OleDb.OleDbConnection(ConnectionStringTransporte)
                                If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()

                                ' Runs Calculo_TAM twice so the second pass charges its ad valorem
                                ' on merchandise plus first-pass freight. Example: ValorFaturar
                                ' 600 gives 3.996, shown as 4.00; with a table value of 40, (40 +
                                ' 4.00) × 1,50 = 66.00. ValorFaturar becomes 666, and the second
                                ' pass charges 666 × 0.666 / 100 = 4.44, so (40 + 4.44) × 1,50 =
                                ' 66.66, plus packaging.
                                If Municípios.Welranex IsNot Nothing Then
                                    ValorDoFrete = 0
                                    ws_Prazo = Municípios.Welranex_Prazo
                                    ' Calculo_TAM reads FreteParcial as the base for its ad
                                    ' valorem, so it must hold the merchandise value before the
                                    ' call.
                                    FreteParcial = ValorFaturar
                                    Calculo_TAM(númeroPedido)
                                    ' From here on ValorFaturar includes the first-pass freight,
                                    ' and the TNT, Sedex and Rodomax blocks below read this
                                    ' enlarged value.
                                    ValorFaturar += FreteParcial
                                    FreteParcial = ValorFaturar
                                    Calculo_TAM(númeroPedido)
                                    FreteParcial += ValorDaEmbalagem
                                    ValorDoFrete = FreteParcial
                                    ws_Prazo = Municípios.Welranex_Prazo
                                    Municípios.VFreteWelranex = ValorDoFrete
                                    MeuLog.log(String.Format(Now & " - calculo Frete Tam, frete total : " & ValorDoFrete), App_Path() & "LOGwalleg.dat")
                                    MeuLog.log(String.Format(""), App_Path() & "LOGwalleg.dat")
                                End If

                                If Municípios.TNT IsNot Nothing Then
                                    ' calcular_TNT leaves its final price in FreteParcial, not in
                                    ' ValorDoFrete, which is why FreteParcial is stored here.
                                    calcular_TNT(númeroPedido)
                                    ws_Prazo = Municípios.TNT_Prazo
                                    Municípios.VFreteTNT = FreteParcial + ValorDaEmbalagem
                                End If

                                If Municípios.Sedex IsNot Nothing Then
                                    ' TipoDestino picks the rate column "UF-TipoDestino" in the
                                    ' Sedex table.
                                    TipoDestino = Municípios.Sedex
                                    Calculo_Sedex(númeroPedido)
                                    ' ws_Prazo is overwritten by each carrier priced, so after
                                    ' this chain it holds the lead time of the last one.
                                    ws_Prazo = Municípios.Sedex_Prazo
                                    Municípios.VFreteSedex = ValorDoFrete + ValorDaEmbalagem
                                End If

                                If Municípios.Rodomax IsNot Nothing Then
                                    TipoDestino = Municípios.Rodomax
                                    Calculo_Rodomax_SP(númeroPedido)
                                    ws_Prazo = Municípios.Rodomax_Prazo
                                    Municípios.VFreteRodomax = ValorDoFrete + ValorDaEmbalagem
                                End If

                                ' Volumes comes from the order or quote, and Peso is the PesoTotal
                                ' left by the last calculator that ran.
                                Municípios.Volumes = Volumes
                                Municípios.Peso = PesoTotal

                                If Conexao.State = ConnectionState.Open Then Conexao.Close()
                                If ConexaoTransporte.State = ConnectionState.Open Then ConexaoTransporte.Close()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Gathers total volume and weight for the order or quote, then asks the carrier's web service
    ''' for a price and leaves it in ValorDoFrete. Clientes, Endereços and Empresas must already be
    ''' loaded, and ValorFaturar must be set.
    ''' </summary>
    Public Function Calcular_TNT_Web(ByVal número As Double)
        Cubagem = 0
        PesoTotal = 0
        Select Case ws_tipo
            Case "Pedido", "Manual"
                mysql = "Select * from pedidosvolume where número =" & número
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If mydr.HasRows = True Then
                        While mydr.Read = True
                            ' For orders, each pedidosvolume row adds altura × largura ×
                            ' profundidade to Cubagem and its pesototal to PesoTotal.
                            Cubagem = Cubagem + (mydr("altura") * mydr("largura") * mydr("profundidade"))
                            PesoTotal = PesoTotal + mydr("pesototal")
                        End While
                    End If
                Catch ex As Exception
                    MsgBox("erro: " & Err.Description)
                End Try
            Case "Orçamento"
                For i As Integer = 0 To ListaOrçamentos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListaOrçamentos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto não encontrado, lendo orçamento.", MsgBoxStyle.Critical)
                    Else
                        ' For quotes, each item adds its product dimensions and net weight times
                        ' qte. A missing product is reported and skipped, and the loop goes on.
                        Cubagem += CDbl(Produtos.Altura * Produtos.Largura * Produtos.Comprimento * ListaOrçamentos(i).qte)
                        PesoTotal += Produtos.estoque_pesoliq * ListaOrçamentos(i).qte
                    End If
                Next
        End Select
        'Verificar cubagem
        Cubagem = (Cubagem * 300) / 1000000
        ' Converts volume to a weight figure and keeps the larger of that and the real weight.
        ' Example: 50 × 40 × 30 = 60000, and 60000 × 300 / 1000000 = 18. With PesoTotal 12 the
        ' figure stays 18, and with PesoTotal 25 it becomes 25.
        If Cubagem < PesoTotal Then Cubagem = PesoTotal

        ' Sets TLS 1.2 for the whole process before the service call.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Dim serviceWS As New TNT_WebService.cotacaoWebService
        serviceWS.cdDivisaoCliente = "1"
        ' Both CEPs go through EliminaPontoseBarras. The sender data comes from Empresas and the
        ' recipient data from Clientes.
        serviceWS.cepDestino = EliminaPontoseBarras(Endereços.CEP)
        serviceWS.cepOrigem = EliminaPontoseBarras(Empresas.Cep)
        serviceWS.login = "usuario@empresa.example"
        serviceWS.nrIdentifClienteDest = Clientes.CgcCpf
        serviceWS.nrIdentifClienteRem = Empresas.cgc
        serviceWS.nrInscricaoEstadualDestinatario = Clientes.Rg_inscr
        serviceWS.nrInscricaoEstadualRemetente = Empresas.IEstadual
        serviceWS.psReal = PesoTotal
        serviceWS.senha = "SENHA_TNT"
        serviceWS.tpFrete = "C"
        serviceWS.tpPessoaDestinatario = Clientes.Pessoa
        serviceWS.tpPessoaRemetente = "J"
        serviceWS.tpServico = "RNC"
        serviceWS.tpSituacaoTributariaDestinatario = "ME"
        serviceWS.tpSituacaoTributariaRemetente = "ME"
        ' The value is converted to text with the current culture and then any comma is replaced
        ' by a dot, so "1234,5" is sent as "1234.5".
        serviceWS.vlMercadoria = ValorFaturar.ToString.Replace(",", ".")

        Dim ServicoWSCalculando As New TNT_WebService.CalculoFrete
        Dim RetornoWS As TNT_WebService.calculoFreteWebServiceRetorno

        ' No Try surrounds this call, so a service error propagates to the caller of
        ' CalcularFretePedido.
        RetornoWS = ServicoWSCalculando.calculaFrete(serviceWS)
        ' The service answers with a dot as the decimal separator too, so Val reads it whatever the culture.
        ValorDoFrete = Val(RetornoWS.vlTotalFrete)


    End Function
    ''' <summary>
    ''' Loads the company and opens its database, and does nothing else.
    ''' </summary>
    Public Function CalcularFreteOrçamento(ByVal Empresa As String, ByVal númeroOrçamento As Double)
        CarregarEmpresas(Empresa)

        AbreBancoDados(CódigoDaEmpresa)


    End Function

    ''' <summary>
    ''' Each O-prefixed BLL object performs the lookups, and the matching Model field holds the last
    ''' record loaded. The calculators read these shared records, so they must be loaded first.
    ''' </summary>
    Public OEmpresas As New BLL.Empresa
    Public Empresas As New Model.Empresa

    Public Oestados As New BLL.Estados
    Public Estados As New Model.Estados

    Public OClientes As New BLL.Clientes
    Public Clientes As New Model.Clientes

    Public Oendereços As New BLL.Endereços
    Public Endereços As New Model.Endereços

    Public OPedidos As New BLL.Pedidos
    Public Pedidos As New Model.pedidos

    Public OProdutos As New BLL.Produtos
    Public Produtos As New Model.Produtos

    ''' <summary>
    ''' Loads the company record, falling back to company 1 when the code is not found. It also
    ''' records the database kind that AbreBancoDados branches on.
    ''' </summary>
    Private Sub CarregarEmpresas(empresa As String)
        ' connectionStringEmpresa points at empresa.mdb under App_Path() and is set before the
        ' lookup runs.
        connectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(empresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        ' Only "SQL" and "POSTGRESQL" overwrite TipoBcoDados, and any other value keeps the
        ' previous setting.
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
    End Sub
    ''' <summary>
    ''' Builds connectionString for the company database. Only "SQL" takes the SQLOLEDB branch,
    ''' where the password passes through CripSenha and a test open is made. Any other TipoBcoDados,
    ''' "POSTGRESQL" included, builds a Jet connection to Empresas.BancoDeDados. An error in either
    ''' branch exits before ConnectionStringTransporte is set.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ' abrindo a conexão 
                connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
                Conexao = New OleDb.OleDbConnection(connectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                Exit Sub
            End Try
            ' The test connection is closed again, and later methods open Conexao themselves from
            ' connectionString.
            Conexao.Close()
        Else
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresas.BancoDeDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(connectionString)
            ' A missing database file stops here, so NomeDoBancoDados and PastaSistema are not
            ' refreshed.
            If File.Exists(Empresas.BancoDeDados) = False Then
                MsgBox("Atenção! Banco de Dados: " & Empresas.BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                VerificarNomeDoBancoDados()
            End If
        End If

        ConnectionStringTransporte = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\Transporte.mdb;User Id=admin;Password=;"
    End Sub
    ''' <summary>
    ''' Splits Empresas.BancoDeDados at its last backslash. "C:\Dados\base.mdb" gives
    ''' NomeDoBancoDados "base.mdb" and PastaSistema "C:\Dados\". With no backslash the loop ends at
    ''' inx = 0, so the whole path becomes the name and the folder is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim inx As Integer
        Dim wlength As Integer
        wlength = Empresas.BancoDeDados.Length
        For inx = wlength To 1 Step -1
            If Mid$(Empresas.BancoDeDados, inx, 1) = "\" Then Exit For Else NomeDoBancoDados = Mid(Empresas.BancoDeDados, inx, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(Empresas.BancoDeDados, 1, inx)
    End Sub
    ''' <summary>
    ''' Sets the shared Volumes from the order's pedidosvolume rows.
    ''' </summary>
    Private Sub VerificarVolumes(ByVal Pedido As Double)
        Volumes = 0
        ' The highest volume number stored for the order is taken as the count, so rows numbered
        ' 1, 2 and 3 give 3.
        mysql = "Select max(volumes) as Volume from pedidosvolume where número =" & Pedido
        Conexao = New OleDb.OleDbConnection(connectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' A query or conversion error is swallowed and leaves Volumes at 0, which
        ' CalcularFretePedido treats as an order without volumes.
        Try
            cmd = New OleDb.OleDbCommand(mysql, Conexao)
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read = True Then
                Volumes = mydr("volume")
            Else
                Volumes = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Orçamentos As New Model.Orçamentos
    Public oOrçamentos As New BLL.Orçamentos

    Public oOrçaitens As New BLL.Orça_Itens
    Public ListaOrçamentos As New List(Of Model.Orça_itens)

    Public OCliTransp As New BLL.clitransp
    Public CliTransp As New Model.CliTransp

    Public OListadePedidos As New BLL.Pedidos
    Public ListaDePedidos As New List(Of Model.pedidos)

    Public OMunicípios As New BLL.municípios
    Public Municípios As New Model.Municípios

    Public OMunicípiosRodomax As New BLL.municípiosRodomax
    Public MunicípiosRodomax As New Model.MunicípiosRodoMax

    Public OTransportadora As New BLL.Transporte
    Public Transportadora As New Model.Transporte

    ''' <summary>
    ''' Repeats the order-value sum of CalcularFretePedido's Pedido branch: it skips row 0, rows
    ''' containing "FRETE" and rows with Faturar not positive. The result is left in ValorFaturar.
    ''' </summary>
    Private Function VerificarValorFaturar(ByVal Número As Double)

        ListaDePedidos = OListadePedidos.ConsultarPedido(Número)
        If ListaDePedidos Is Nothing Then
            MsgBox("Pedido Não Localizado.", MsgBoxStyle.Critical)
            Exit Function
        Else
            ValorFaturar = 0
            For i As Integer = 1 To ListaDePedidos.Count - 1
                If ListaDePedidos(i).Descrição.Contains("FRETE") Then Continue For
                If ListaDePedidos(i).Faturar > 0 Then ValorFaturar += ListaDePedidos(i).qte * ListaDePedidos(i).valor
            Next
        End If
    End Function
    Private Function VerificarQtdeVolumes(ByVal Número As Double)
        ' This local Volumes hides the shared field, so the shared Volumes is not changed here.
        Dim Volumes As Integer
        mysql = "Select max(volumes) as Volume from pedidosvolume where número =" & Número
        Conexao = New OleDb.OleDbConnection(connectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Try
            cmd = New OleDb.OleDbCommand(mysql, Conexao)
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read = True Then
                Return Volumes
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox("Erro ao verificar número de volumes")
        End Try
    End Function
    Private Function InserirLançamentoFrete()
    End Function

''' <summary>
''' Prices Sedex from the larger of real weight and volume weight. A band lookup in the Sedex table
''' picks the column for the state and TipoDestino. RJ adds a surcharge, a separate charge covers
''' each started unit above 10000, and the total gets the order-type multiplier. Several fields are
''' reset first because the earlier carriers leave their values in them.
''' </summary>
Public Sub Calculo_Sedex(ByVal Número As Double)
        MeuLog.log(String.Format(Now & " - calculo SEDEX, pedido : " & Número), App_Path() & "LOGwalleg.dat")
        Cubagem = 0
        PesoTotal = 0
        ValorDoFrete = 0
        ws_calculo = 0
        FreteParcial = 0
        ws_pesoAdicional = 0

        ' A blocked client is priced only when a linked carrier is registered and has a non-zero
        ' code. The code refused for this method also depends on which marker Empresas.Empresa contains.
        If Clientes.BloquearFrete = True Then
            ' The client code is converted with Val before the carrier-link lookup.
            CliTransp = OCliTransp.ConsultarPorCliente(Val(Clientes.CodigoCliente))
            If CliTransp Is Nothing Then
                MsgBox("Cliente possui bloqueio para cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CliTransp.codTransp = 0 Then
                MsgBox("Cliente possui bloqueio para qualquer cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Transportadora = OTransportadora.ConsultarTransportePorCódigo(CliTransp.codTransp)
            If Transportadora Is Nothing Then
                MsgBox("Transportadora não cadastrada, verificar no cadastro do cliente.", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("ABASTECE") And Transportadora.código = "10" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora Sedex.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("RENOVE") And Transportadora.código = "35" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora Sedex.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        Select Case ws_tipo
            Case "Pedido", "Manual"
                mysql = "Select * from pedidosvolume where número =" & Número
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If mydr.HasRows = True Then
                        ' contador is reset only when volume rows exist. If any Sedex price is
                        ' produced for an order, that order has exactly one volume row.
                        contador = 0
                        While mydr.Read = True
                            Cubagem = Cubagem + mydr("altura") * mydr("largura") * mydr("profundidade")
                            PesoTotal = PesoTotal + mydr("pesototal")
                            contador += 1
                        End While
                    End If
                Catch ex As Exception
                    MsgBox("erro: " & Err.Description)
                End Try
            Case "Orçamento"
                For i As Integer = 0 To ListaOrçamentos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListaOrçamentos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto não encontrado, lendo orçamento.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                    Cubagem += CDbl(Produtos.Altura * Produtos.Largura * Produtos.Comprimento * ListaOrçamentos(i).qte)
                    PesoTotal += Produtos.estoque_pesoliq * ListaOrçamentos(i).qte
                Next
        End Select

        ' An order with more than one volume row gets a Sedex price of zero and skips the table
        ' lookup.
        If contador > 1 Then
            ValorDoFrete = 0
            Exit Sub
        End If
        PesoCúbico = FormatNumber(PesoCúbico * 1.06, 2)

        ' Example: 60000 / 6000 = 10, rounded because it is above 1, and since 10 is not below 5
        ' it becomes PesoCúbico. With 18000 the quotient is 3, so the real weight PesoTotal is
        ' used instead.
        Cubagem = Cubagem / 6000
        If Cubagem > 1 Then Cubagem = Math.Round(Cubagem, 0)
        If Cubagem < 5 Then
            PesoCúbico = PesoTotal
        Else
            PesoCúbico = Cubagem
        End If

        ' The scale by 1000 puts the figure on the Pesode/Pesoaté scale of the Sedex table, so 3.2
        ' becomes 3200.
        PesoCúbico = PesoCúbico * 1000
        MeuLog.log(String.Format(Now & " - calculo SEDEX, peso cubico : " & PesoCúbico), App_Path() & "LOGwalleg.dat")

        ' Above 10000 the base price is the band that contains 10000, and the excess is priced
        ' separately below.
        If PesoCúbico > 10000 Then
            mysql = "Select * from Sedex where 10000 >= Pesode  and 10000 <= Pesoaté "
        Else
            ' The number is turned into text with the current culture and a comma becomes a dot
            ' for SQL, so "3200,5" becomes "3200.5".
            mysql = "Select * from Sedex where " & Replace(PesoCúbico, ",", ".") & " >= Pesode  and " & Replace(PesoCúbico, ",", ".") & " <= Pesoaté "
        End If
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                ' The column name joins the upper-case state, a hyphen and TipoDestino. A missing
                ' band row stops the calculation with ValorDoFrete still 0.
                ValorDoFrete = FormatNumber(MydrTransporte(Endereços.Estado.Trim.ToUpper & "-" & TipoDestino), 2)
            Else

                MsgBox("Estado não localizado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tabela Sedex. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        FreteParcial = ValorDoFrete
        MeuLog.log(String.Format(Now & " - calculo SEDEX, Frete parcial : " & FreteParcial), App_Path() & "LOGwalleg.dat")
        ' RJ destinations add 3,00 before the multiplier, and every other state adds nothing and
        ' zeroes CompSobreNfe.
        If Endereços.Estado.ToUpper = "RJ" Then
            ws_calculo = "3,00"
        Else
            ws_calculo = 0
            CompSobreNfe = 0
        End If

        ' Fator2 is only logged, and the final price is recomputed below.
        Fator2 = FormatNumber(ValorDoFrete + ws_calculo, 2)
        MeuLog.log(String.Format(Now & " - calculo SEDEX, comSobreNFe : " & Fator2), App_Path() & "LOGwalleg.dat")

        If PesoCúbico > 10000 Then
            ' Extra units are counted in started thousands above 10000, so 12300 gives 2.3,
            ' rounded up to 3.
            ws_pesoAdicional = (PesoCúbico - 10000) / 1000
            ws_pesoAdicionalInteiro = Math.Ceiling(ws_pesoAdicional)
            MeuLog.log(String.Format(Now & " - calculo SEDEX, kilo adicional : " & ws_pesoAdicionalInteiro), App_Path() & "LOGwalleg.dat")

            ' The rate per extra unit comes from the first row with Pesode above 10000, in the
            ' same state column.
            mysql = "Select * from Sedex where  Pesode > 10000 "
            Try
                cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
                MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MydrTransporte.Read = True Then
                Else

                    MsgBox("Estado não localizado (Peso).", MsgBoxStyle.Critical)
                    Exit Sub

                End If
            Catch ex As Exception
                MsgBox("Erro Verificando Tabela Sedex (Peso). " & Err.Description, MsgBoxStyle.OkOnly)
            End Try

            ws_pesoAdicional = FormatNumber(ws_pesoAdicionalInteiro * FormatNumber(MydrTransporte(Endereços.Estado.Trim.ToUpper & "-" & TipoDestino), 2), 2)
            MeuLog.log(String.Format(Now & " - calculo SEDEX, kilo adicional : " & ws_pesoAdicional), App_Path() & "LOGwalleg.dat")

        End If

        Select Case ws_tipo
            Case "Pedido", "Orçamento"
                ' The string factor is converted with the current culture, so it reads as 1.5
                ' where the comma is the decimal separator. Example: a base of 40 with the RJ 3,00
                ' and no extra gives 43 × 1,50 = 64.50, while a manual run gives 43 × 1,30 =
                ' 55.90.
                ValorDoFrete = FormatNumber((ValorDoFrete + ws_calculo + ws_pesoAdicional) * "1,50", 2)
            Case "Manual"
                ValorDoFrete = FormatNumber((ValorDoFrete + ws_calculo + ws_pesoAdicional) * "1,30", 2)
            Case Else
                MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
        End Select
        MeuLog.log(String.Format(Now & " - calculo SEDEX, Valor do frete : " & ValorDoFrete), App_Path() & "LOGwalleg.dat")
        MeuLog.log(String.Format(""), App_Path() & "LOGwalleg.dat")

    End Sub
    ''' <summary>
    ''' Prices the carrier behind the Welranex column through the TAM table. It reads FreteParcial
    ''' as the base for the 0.666% ad valorem, so the caller must set it first. ValorDoFrete and
    ''' FreteParcial are not reset on entry, and at the end both hold the same final price.
    ''' </summary>
    Public Sub Calculo_TAM(ByVal número As Double)
        Cubagem = 0
        PesoTotal = 0

        MeuLog.log(String.Format(Now & " - calculo Frete Tam, pedido : " & número), App_Path() & "LOGwalleg.dat")

        ' Uses the same blocked-client gate as Calculo_Sedex, with the carrier codes refused for
        ' this method.
        If Clientes.BloquearFrete = True Then
            CliTransp = OCliTransp.ConsultarPorCliente(Val(Clientes.CodigoCliente))
            If CliTransp Is Nothing Then
                MsgBox("Cliente possui bloqueio para cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CliTransp.codTransp = 0 Then
                MsgBox("Cliente possui bloqueio para qualquer cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Transportadora = OTransportadora.ConsultarTransportePorCódigo(CliTransp.codTransp)
            If Transportadora Is Nothing Then
                MsgBox("Transportadora não cadastrada, verificar no cadastro do cliente.", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("ABASTECE") And Transportadora.código = "20" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora TAM.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("RENOVE") And Transportadora.código = "12" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora TAM.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        'Verificar cubagem
        Select Case ws_tipo
            Case "Pedido", "Manual"
                mysql = "Select * from pedidosvolume where número =" & número
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If mydr.HasRows = True Then
                        While mydr.Read = True
                            Cubagem = Cubagem + mydr("altura") * mydr("largura") * mydr("profundidade")
                            PesoTotal = PesoTotal + mydr("pesototal")
                        End While
                    End If
                Catch ex As Exception
                    MsgBox("erro: " & Err.Description)
                End Try
            Case "Orçamento"
                For i As Integer = 0 To ListaOrçamentos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListaOrçamentos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto não encontrado, lendo orçamento.", MsgBoxStyle.Critical)
                        Exit Sub
                    Else
                        Cubagem += CDbl(Produtos.Altura * Produtos.Largura * Produtos.Comprimento * ListaOrçamentos(i).qte)
                        PesoTotal += Produtos.estoque_pesoliq * ListaOrçamentos(i).qte
                    End If
                Next
            Case Else
                MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
        End Select
        'Verificar cubagem
        Cubagem = Cubagem / 6000
        ' The larger of volume weight and real weight wins. For example, 60000 / 6000 = 10 against
        ' a PesoTotal of 8 gives 10.
        If Cubagem < PesoTotal Then

            PesoCúbico = PesoTotal
        Else
            PesoCúbico = Cubagem
        End If
        ' The winning figure is then raised by 6% and rounded before the band lookup, so 10
        ' becomes 10.60.
        MeuLog.log(String.Format(Now & " - calculo Frete Tam, peso cúbico : " & PesoCúbico), App_Path() & "LOGwalleg.dat")

        'Acrescentar cubagem
        PesoCúbico = FormatNumber(PesoCúbico * 1.06, 2)
        MeuLog.log(String.Format(Now & " - calculo Frete Tam, peso cúbico adicional quebras (1,06%) : " & PesoCúbico), App_Path() & "LOGwalleg.dat")


        ConnectionStringTransporte = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\Transporte.mdb;User Id=admin;Password=;"
        mysql = "Select * from TAM where " & Replace(PesoCúbico, ",", ".") & " >= Pesode  and " & Replace(PesoCúbico, ",", ".") & " <= Pesoaté "
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                ' The column is chosen by state group, and SP reads "Outras". Any state outside
                ' these lists leaves ValorDoFrete as it was, because this method never resets it.
                Select Case Endereços.Estado
                    Case "MG", "PR", "RJ", "SC"
                        ValorDoFrete = MydrTransporte("MG-PR-RJ-SC")
                    Case "DF", "ES", "GO", "MS", "RS"
                        ValorDoFrete = MydrTransporte("DF-ES-GO-MS-RS")
                    Case "BA", "MT", "TO"
                        ValorDoFrete = MydrTransporte("BA-MT-TO")
                    Case "AL", "CE", "PB", "PE", "RN", "SE"
                        ValorDoFrete = MydrTransporte("AL-CE-PB-PE-RN-SE")
                    Case "AC", "AM", "AP", "MA", "PA", "PI", "RO", "RR"
                        ValorDoFrete = MydrTransporte("AC-AM-AP-MA-PA-PI-RO-RR")
                    Case "SP"   'Outros
                        ValorDoFrete = MydrTransporte("Outras")
                End Select
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tabela TAM. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        MeuLog.log(String.Format(Now & " - calculo Frete Tam, valor do frete : " & ValorDoFrete), App_Path() & "LOGwalleg.dat")
        ' The ad valorem is 0.666% of FreteParcial, so a base of 666 gives 4.44.
        ws_calculo = FormatNumber(FreteParcial * 0.666 / 100, 2)
        MeuLog.log(String.Format(Now & " - calculo Frete Tam, ad valores 0,6666 : " & ws_calculo), App_Path() & "LOGwalleg.dat")

        Fator2 = FormatNumber(CDbl(ValorDoFrete) + CDbl(ws_calculo), 2)
        MeuLog.log(String.Format(Now & " - calculo Frete Tam, frete parcial : " & Fator2), App_Path() & "LOGwalleg.dat")

        Select Case ws_tipo
            Case "Pedido", "Orçamento"
                ' Example: a table value of 40 plus 4.44 gives Fator2 44.44, which becomes 66.66
                ' at 1,50 or 57.77 at 1,30.
                FreteParcial = FormatNumber(Fator2 * "1,50", 2)
            Case "Manual"
                FreteParcial = FormatNumber(Fator2 * "1,30", 2)
                '30% (1,30)
            Case Else
                MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
        End Select

        MeuLog.log(String.Format(Now & " - calculo Frete Tam, fator 40l : " & FreteParcial), App_Path() & "LOGwalleg.dat")
        MeuLog.log(String.Format(""), App_Path() & "LOGwalleg.dat")

        ValorDoFrete = FreteParcial


    End Sub
    ''' <summary>
    ''' Prices the Rodomax route from the Rodomax table row for the destination city. It takes the
    ''' larger of a rate on the weight figure and a percentage of ValorFaturar, raises it to the
    ''' band's minimum, divides by the row's icms value and multiplies by 1.4. The table's
    ''' FreteMínimo is logged but does not reach the final price.
    ''' </summary>
    Public Sub Calculo_Rodomax_SP(ByVal número As Double)
        MeuLog.log(String.Format(Now & " - calculo Rodomax, pedido : " & número), App_Path() & "LOGwalleg.dat")

        Cubagem = 0
        PesoTotal = 0
        ValorDoFrete = 0
        ws_calculo = 0
        FreteParcial = 0

        ' Uses the same blocked-client gate as Calculo_Sedex, with the carrier codes refused for
        ' this method.
        If Clientes.BloquearFrete = True Then
            CliTransp = OCliTransp.ConsultarPorCliente(Val(Clientes.CodigoCliente))
            If CliTransp Is Nothing Then
                MsgBox("Cliente possui bloqueio para cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CliTransp.codTransp = 0 Then
                MsgBox("Cliente possui bloqueio para qualquer cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Transportadora = OTransportadora.ConsultarTransportePorCódigo(CliTransp.codTransp)
            If Transportadora Is Nothing Then
                MsgBox("Transportadora não cadastrada, verificar no cadastro do cliente.", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("ABASTECE") And Transportadora.código = "13" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora Rodomax.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("RENOVE") And Transportadora.código = "10" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora Rodomax.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        Select Case ws_tipo
            Case "Pedido", "Manual"
                mysql = "Select * from pedidosvolume where número =" & número
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If mydr.HasRows = True Then
                        While mydr.Read = True
                            Cubagem = Cubagem + (mydr("altura") * mydr("largura") * mydr("profundidade"))
                            PesoTotal = PesoTotal + mydr("pesototal")
                        End While
                    End If
                Catch ex As Exception
                    MsgBox("erro: " & Err.Description)
                End Try
            Case "Orçamento"
                For i As Integer = 0 To ListaOrçamentos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListaOrçamentos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto não encontrado, lendo orçamento.", MsgBoxStyle.Critical)
                        Exit Sub
                    Else
                        Cubagem += CDbl(Produtos.Altura * Produtos.Largura * Produtos.Comprimento * ListaOrçamentos(i).qte)
                        PesoTotal += Produtos.estoque_pesoliq * ListaOrçamentos(i).qte
                    End If
                Next
            Case Else
                MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
        End Select
        'Verificar cubagem
        Cubagem = (Cubagem * 300) / 1000000
        ' Same conversion as the TNT methods: volume × 300 / 1000000, replaced by PesoTotal when
        ' that is larger.
        If Cubagem < PesoTotal Then Cubagem = PesoTotal
        MeuLog.log(String.Format(Now & " - calculo Rodomax, cubagem : " & Cubagem), App_Path() & "LOGwalleg.dat")

        ' The city is passed as a parameter in upper case. The reader stays on the found row, so
        ' the "icms" column is read from it below, and a city not found exits with ValorDoFrete 0.
        mysql = "Select * from Rodomax where cidade=?"
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            cmd.Parameters.AddWithValue("@cidade", Endereços.Cidade.ToUpper)
            If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                ValorDoFrete = MydrTransporte("FreteMínimo")
            Else
                MsgBox("Cidade não Localizada na tabela(Rodomax).", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tabela Rodomax. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        MeuLog.log(String.Format(Now & " - calculo Rodomax, frete tabela : " & ValorDoFrete), App_Path() & "LOGwalleg.dat")
        ws_calculo = 0

        ' The bands are tested in this order, so the first match wins. Example for São Paulo: a
        ' weight figure of 100 gives 46.836, and a ValorFaturar of 5000 gives 60. The larger, 60,
        ' is above the 29.28 floor. With a row icms of 0.88, 60 / 0.88 = 68.18, and 68.18 × 1.4 =
        ' 95.45.
        If SubstituiAcentos(Endereços.Cidade.ToUpper).Contains("SAO PAULO") Then
            MinimoTonelada = Cubagem * 0.46836
            TaxaSobreNfe = ValorFaturar * 1.2 / 100
            If MinimoTonelada > TaxaSobreNfe Then
                ws_calculo = MinimoTonelada
            Else
                ws_calculo = TaxaSobreNfe
            End If
            If ws_calculo < 29.28 Then ws_calculo = 29.28
            CompICMS = FormatNumber(ws_calculo / MydrTransporte("icms"), 2)

            ws_calculo = FormatNumber(CompICMS * 1.4, 2)

        ElseIf _
        SubstituiAcentos(Endereços.Cidade.ToUpper).Contains("CAMPINAS") Or Endereços.Cidade.ToUpper.Contains("SANTOS") Or Endereços.Cidade.ToUpper() _
                      .Contains("SAO JOSE DOS CAMPOS") Or Endereços.Cidade.ToUpper.Contains("SOROCABA") Or Endereços.Cidade.ToUpper.Contains("RIBEIRAO PRETO") Or Endereços.Cidade.ToUpper.Contains("BAURU") Or Endereços.Cidade.ToUpper.Contains("ARARAQUARA") _
                      Then
            'Campinas, Sorocaba, Santos, Ribeirao, São José dos Campos, Bauru, Araraquara
            MinimoTonelada = Cubagem * 0.46836
            ' In this band only "CAMPINAS" is compared after SubstituiAcentos. The other city
            ' names are matched against the raw upper-case text.
            TaxaSobreNfe = ValorFaturar * 1.5 / 100
            If MinimoTonelada > TaxaSobreNfe Then
                ws_calculo = MinimoTonelada
            Else
                ws_calculo = TaxaSobreNfe
            End If
            If ws_calculo < 37.47 Then ws_calculo = 37.47
            CompICMS = FormatNumber(ws_calculo / MydrTransporte("icms"), 2)
            ws_calculo = FormatNumber(CompICMS * 1.4, 2)

        ElseIf SubstituiAcentos(Endereços.Cidade.ToUpper).Contains("SAO JOSE DO RIO PRETO") Then
            'sao jose do rio preto
            MinimoTonelada = Cubagem * 0.51253
            TaxaSobreNfe = ValorFaturar * 1.5 / 100
            If MinimoTonelada > TaxaSobreNfe Then
                ws_calculo = MinimoTonelada
            Else
                ws_calculo = TaxaSobreNfe
            End If
            If ws_calculo < 41 Then ws_calculo = 41
            CompICMS = FormatNumber(ws_calculo / MydrTransporte("icms"), 2)
            ws_calculo = FormatNumber(CompICMS * 1.4, 2)
        Else
            'Outras cidades
            MinimoTonelada = FormatNumber(Cubagem * 0.53862, 2)
            ' Other cities use a 2% share of ValorFaturar and a 45.67 floor, and only this band
            ' rounds MinimoTonelada to two decimals before comparing.
            TaxaSobreNfe = ValorFaturar * 2.0 / 100
            If MinimoTonelada > TaxaSobreNfe Then
                ws_calculo = MinimoTonelada
            Else
                ws_calculo = TaxaSobreNfe
            End If
            If ws_calculo < 45.67 Then ws_calculo = 45.67
            CompICMS = FormatNumber(ws_calculo / MydrTransporte("icms"), 2)

            ws_calculo = FormatNumber(CompICMS * 1.4, 2)
        End If
        ' CompICMS is cleared so the next carrier starts without this value.
        CompICMS = 0
        ValorDoFrete = ws_calculo
        MeuLog.log(String.Format(Now & " - calculo Rodomax, frete parcial : " & ValorDoFrete), App_Path() & "LOGwalleg.dat")
        MeuLog.log(String.Format(""), App_Path() & "LOGwalleg.dat")


    End Sub
    ''' <summary>
    ''' Only tells the user that this calculation is not available.
    ''' </summary>
    Public Sub Calculo_Jamef()
        MsgBox("Cálculo Jamef Não Disponível")
    End Sub
    ''' <summary>
    ''' Prices TNT from the larger of volume weight and real weight, raised by 12%. It adds the band
    ''' or per-unit freight, then a percentage TRT, the dispatch, invoice, Gris, toll and TAS fees.
    ''' It grosses the sum up for the state's ICMS and applies the order-type multiplier. The final
    ''' price is left in FreteParcial.
    ''' </summary>
    Public Sub calcular_TNT(ByVal número As Double)
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, pedido : " & número), App_Path() & "LOGwalleg.dat")

        Cubagem = 0
        PesoTotal = 0
        ValorDoFrete = 0
        ws_calculo = 0
        FreteParcial = 0

        ' Uses the same blocked-client gate as Calculo_Sedex, with the carrier codes refused for
        ' this method.
        If Clientes.BloquearFrete = True Then
            CliTransp = OCliTransp.ConsultarPorCliente(Val(Clientes.CodigoCliente))
            If CliTransp Is Nothing Then
                MsgBox("Cliente possui bloqueio para cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CliTransp.codTransp = 0 Then
                MsgBox("Cliente possui bloqueio para qualquer cálculo de frete.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Transportadora = OTransportadora.ConsultarTransportePorCódigo(CliTransp.codTransp)
            If Transportadora Is Nothing Then
                MsgBox("Transportadora não cadastrada, verificar no cadastro do cliente.", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("ABASTECE") And Transportadora.código = "16" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora TNT.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Empresas.Empresa.ToUpper.Contains("RENOVE") And Transportadora.código = "7" Then
                MsgBox("Cliente possui bloqueio de cálculo de frete para transportadora TNT.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        Select Case ws_tipo
            Case "Pedido", "Manual"
                mysql = "Select * from pedidosvolume where número =" & número
                Try
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If mydr.HasRows = True Then
                        While mydr.Read = True
                            Cubagem = Cubagem + mydr("altura") * mydr("largura") * mydr("profundidade")
                            PesoTotal = PesoTotal + mydr("pesototal")
                        End While
                    End If
                Catch ex As Exception
                    MsgBox("erro: " & Err.Description)
                End Try
            Case "Orçamento"
                For i As Integer = 0 To ListaOrçamentos.Count - 1
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListaOrçamentos(i).produto)
                    If Produtos Is Nothing Then
                        MsgBox("Produto não encontrado, lendo orçamento.", MsgBoxStyle.Critical)
                        Exit Sub
                    Else
                        Cubagem += CDbl(Produtos.Altura * Produtos.Largura * Produtos.Comprimento * ListaOrçamentos(i).qte)
                        PesoTotal += Produtos.estoque_pesoliq * ListaOrçamentos(i).qte
                    End If
                Next
            Case Else
                MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
        End Select
        'Verificar cubagem
        Cubagem = (Cubagem * 300) / 1000000

        If Cubagem < PesoTotal Then Cubagem = PesoTotal
        ' After the larger figure is kept, it is raised by 12% and rounded, so 18 becomes 20.16.
        Cubagem = FormatNumber(Cubagem * 1.12, 2)
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, cubagem 1,12 : " & Cubagem), App_Path() & "LOGwalleg.dat")

        'Qual o ICMS da minha empresa no Estado onde vou embarcar a mercadoria/servico?
        'Me pergunto então , quando vou obter uma boa redução do frete, onde eu realmente consegui um bom preço, ou desconto? Qual é a alíquota correta a ser usada neste caso?
        '-Tomador do serviço/Destinatário 
        'No dados divulgados pelas prestadoras de serviço, é considerada a taxa de ICMS do estado de destino, onde a base geral das transportadoras é de 12%.
        '-Tomador do serviço/Remetente
        'Neste caso é considerada a taxa de ICMS do estado de origem, pois, a empresa que está "pagando" o frete é considerada contribuinte
        TNT_VerificarValorFrete(Endereços.Estado.Trim.ToUpper, Endereços.Cidade.ToUpper, CType(Cubagem, Decimal))

        ' FreteParcial was zeroed on entry, so here it holds just the table or per-unit freight.
        FreteParcial += ValorDoFrete

        ' TRT is a percentage of FreteParcial, so it must run after the freight is added and
        ' before the fees below, which stay outside FreteParcial.
        TNT_VerificarTRT()

        TNT_VerificarTaxaDespacho(Endereços.Estado.Trim.ToUpper, Endereços.Cidade.ToUpper)
        TNT_VerificarTaxaSobreNfe(Endereços.Estado.Trim.ToUpper, Endereços.Cidade.ToUpper)
        TNT_VerificarTaxaGris(Endereços.Estado.Trim.ToUpper, Endereços.Cidade.ToUpper)
        TNT_VerificarPedágio(Cubagem)
        TNT_VerificarTAS()
        ' Fator1 is the freight with TRT plus every fee, rounded to two decimals.
        Fator1 = FormatNumber(FreteParcial + TxDespacho + TaxaSobreNfe + TaxaGris + TaxaPedágio + TaxaTAS, 2)
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, parcial : " & Fator1), App_Path() & "LOGwalleg.dat")


        ' The ICMS gross-up changes Fator1 and must come before the multiplier reads it.
        TNT_VerificarICMS()
        Select Case ws_tipo
            Case "Pedido", "Orçamento"
                FreteParcial = FormatNumber(Fator1 * "1,50", 2)
            Case "Manual"
                FreteParcial = FormatNumber(Fator1 * "1,30", 2) '30% (1,30)
            Case Else
                MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
        End Select
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, fator 40% : " & FreteParcial), App_Path() & "LOGwalleg.dat")

    End Sub
    ''' <summary>
    ''' Grosses Fator1 up so that the state's ICMS is included. With an Icms of 12, 100 / 0.88 =
    ''' 113.64, so CompICMS is 13.64. ws_calculo keeps the pre-tax value only for that difference.
    ''' </summary>
    Private Sub TNT_VerificarICMS()
        TaxaICMS = (100 - Estados.Icms) / 100

        ws_calculo = CDbl(Fator1)
        Fator1 = FormatNumber(Fator1 / TaxaICMS, 2)


        CompICMS = FormatNumber(Fator1 - ws_calculo, 2)
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, ICMS : " & CompICMS), App_Path() & "LOGwalleg.dat")

    End Sub
    ''' <summary>
    ''' A weight up to 100 uses the band table. Above 100 the whole weight is priced at the per-unit
    ''' rate, with no band part. Capitals read the column "UF - City", and other places read "UF - "
    ''' plus the municipality's TNT value.
    ''' </summary>
    Private Sub TNT_VerificarValorFrete(ByVal Estado As String, ByVal Cidade As String, ByVal Peso As Decimal)
        'verificar com peso acima de 100 kl 

        If Peso > 100 Then
            TNTVerificarPesoExtra(Endereços.Estado.ToUpper, Endereços.Cidade.ToUpper, Peso)
        Else


            mysql = "Select * from TNT where " & Replace(Peso, ",", ".") & " >= Pesode  And " & Replace(Peso, ",", ".") & " <= Pesoaté "
            Try
                cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
                MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MydrTransporte.Read = True Then
                    If Municípios.TNT = "Capital" Then
                        ValorDoFrete = MydrTransporte(Estado.Trim & " - " & Cidade)
                    Else
                        ValorDoFrete = MydrTransporte(Estado.Trim & " - " & Municípios.TNT)
                    End If

                Else
                    MsgBox("Faixa de peso não encontrada.", MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                MsgBox("Erro Verificando Tabela TNT. " & Err.Description, MsgBoxStyle.OkOnly)
            End Try
        End If
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, valor frete tabela : " & ValorDoFrete), App_Path() & "LOGwalleg.dat")


    End Sub

    ''' <summary>
    ''' Reads the per-unit rate from the TNT row whose cidadeOrigem is 'PesoExtra', on a new
    ''' Transporte.mdb connection, and multiplies it by the full weight. A rate of 2.10 for 150
    ''' gives 315.00. A missing row keeps the rate left in ws_PesoExtraTNT by an earlier call.
    ''' </summary>
    Private Sub TNTVerificarPesoExtra(ByVal Estado As String, ByVal Cidade As String, ByVal peso As Decimal)
        ConnectionStringTransporte = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\Transporte.mdb;User Id=admin;Password=;"
        mysql = "Select * from TNT where cidadeOrigem='PesoExtra' "
        ConexaoTransporte = New OleDb.OleDbConnection(ConnectionStringTransporte)
        If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                If Municípios.TNT = "Capital" Then
                    ws_PesoExtraTNT = FormatNumber(MydrTransporte(Estado.Trim & " - " & Cidade), 2)
                Else
                    ws_PesoExtraTNT = FormatNumber(MydrTransporte(Estado.Trim & " - " & Municípios.TNT.Trim), 2)
                End If

            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tx Despacho. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        ValorDoFrete = FormatNumber(ws_PesoExtraTNT * peso, 2)

    End Sub
    ''' <summary>
    ''' The dispatch fee is taken as it stands from the 'Tx Despacho' row in the destination column.
    ''' </summary>
    Private Sub TNT_VerificarTaxaDespacho(ByVal Estado As String, ByVal Cidade As String)
        ConnectionStringTransporte = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\Transporte.mdb;User Id=admin;Password=;"
        mysql = "Select * from TNT where cidadeOrigem='Tx Despacho' "
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                If Municípios.TNT = "Capital" Then
                    TxDespacho = MydrTransporte(Estado.Trim & " - " & Cidade)
                Else
                    TxDespacho = MydrTransporte(Estado.Trim & " - " & Municípios.TNT)
                End If

            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tx Despacho. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, taxa despacho : " & TxDespacho), App_Path() & "LOGwalleg.dat")
    End Sub
    ''' <summary>
    ''' The '%Sobre Nfe' row holds a percentage of ValorFaturar, so 0.3 on 2000 gives 6.00.
    ''' ValorFaturar may already include first-pass freight when the Welranex block ran.
    ''' </summary>
    Private Sub TNT_VerificarTaxaSobreNfe(ByVal Estado As String, ByVal Cidade As String)
        mysql = "Select * from TNT where cidadeOrigem='%Sobre Nfe' "
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                If Municípios.TNT = "Capital" Then

                    TaxaSobreNfe = MydrTransporte(Estado.Trim & " - " & Cidade)
                Else
                    TaxaSobreNfe = MydrTransporte(Estado.Trim & " - " & Municípios.TNT)
                End If

                TaxaSobreNfe = FormatNumber(ValorFaturar * TaxaSobreNfe / 100, 2)
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tx Sobre NF-e Sedex. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, taxa sobre nfe : " & TaxaSobreNfe), App_Path() & "LOGwalleg.dat")
    End Sub
    ''' <summary>
    ''' The Gris row holds a percentage of ValorFaturar, and a result below 3,73 is raised to 3,73.
    ''' </summary>
    Private Sub TNT_VerificarTaxaGris(ByVal Estado As String, ByVal Cidade As String)
        mysql = "Select * from TNT where cidadeOrigem='Gris' "
        Try
            cmd = New OleDb.OleDbCommand(mysql, ConexaoTransporte)
            MydrTransporte = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MydrTransporte.Read = True Then
                If Municípios.TNT = "Capital" Then
                    TaxaGris = MydrTransporte(Estado.Trim & " - " & Cidade)
                Else
                    TaxaGris = MydrTransporte(Estado.Trim & " - " & Municípios.TNT)
                End If

                TaxaGris = FormatNumber(TaxaGris * ValorFaturar / 100, 2)
                If TaxaGris < "3,73" Then TaxaGris = "3,73"
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Tx Gris. " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, taxa gris : " & TaxaGris), App_Path() & "LOGwalleg.dat")
    End Sub
    ''' <summary>
    ''' Charges 3,81 per hundred of the weight figure, proportionally and without rounding up. 250
    ''' gives 2.5 × 3,81 = 9.525, while anything under 100 pays a flat 3,81. Fator1 rounds the sum
    ''' later.
    ''' </summary>
    Private Sub TNT_VerificarPedágio(ByVal PesoCubagem)
        TaxaPedágio = PesoCubagem / 100
        If TaxaPedágio >= 1 Then
            TaxaPedágio *= "3,81"
        Else
            TaxaPedágio = "3,81"
        End If
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, pedagio : " & TaxaPedágio), App_Path() & "LOGwalleg.dat")
    End Sub
    ''' <summary>
    ''' Flat TAS fee of 3,23.
    ''' </summary>
    Private Sub TNT_VerificarTAS()
        TaxaTAS = "3,23"
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, TAS : " & TaxaTAS), App_Path() & "LOGwalleg.dat")
    End Sub
    ''' <summary>
    ''' TRT is 10% of FreteParcial for every SP city and for the listed RJ and MG cities, and 0
    ''' elsewhere. City names must match exactly in upper case without accents, so "NITERÓI" falls
    ''' to Case Else.
    ''' </summary>
    Private Sub TNT_VerificarTRT()
        Select Case Endereços.Estado.ToUpper
            Case "SP"
                TaxaTRT = "10"
            Case "RJ"
                Select Case Endereços.Cidade.ToUpper
                    Case "DUQUE DE CAXIAS", "NITEROI", "NOVA FRIBURGO", "NOVA IGUACU", "RIO DE JANEIRO"
                        TaxaTRT = "10"
                    Case Else
                        TaxaTRT = "0"
                End Select
            Case "MG"
                Select Case Endereços.Cidade.ToUpper
                    Case "BELO HORIZONTE", "CONSELHEIRO LAFAIETE", "DIAMANTINA", "OURO PRETO"
                        TaxaTRT = "10"
                    Case Else
                        TaxaTRT = "0"
                End Select
            Case Else
                TaxaTRT = 0
        End Select
        ws_calculo = FormatNumber((FreteParcial * TaxaTRT) / 100, 2)
        ' A positive TRT below 19,10 is raised to 19,10, so a FreteParcial of 120 gives 12 → 19.10
        ' → 139.10. A zero TRT stays zero.
        If ws_calculo > 0 And ws_calculo < "19,10" Then ws_calculo = "19,10"

        FreteParcial = FormatNumber(FreteParcial + ws_calculo, 2)
        MeuLog.log(String.Format(Now & " - calculo Frete TNT, calculo TRT : " & ws_calculo), App_Path() & "LOGwalleg.dat")
    End Sub
    ''' <summary>
    ''' Requires a destination CEP. For each pedidosvolume row it loads the shared Correios request
    ''' fields and adds Fator1 times the order-type multiplier to FreteParcial, using whatever
    ''' Fator1 holds. The packaging value is added at the end.
    ''' </summary>
    Private Sub Calculo_Correios(Número As Double)
        If Endereços.CEP.Trim = "" Then
            MsgBox("Cep do destinatário é obrigatório.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ValorDoFrete = 0
        FreteParcial = 0

        mysql = "Select * from pedidosvolume where número =" & Número
        Conexao = New OleDb.OleDbConnection(connectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Try
            cmd = New OleDb.OleDbCommand(mysql, Conexao)
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If mydr.HasRows = True Then
                While mydr.Read = True

                    Try
                        ' The first character of TipoEmbalagem is taken as the format code, and
                        ' characters 12 to 16 of TipoTransporte give TipoEnvio. A conversion error
                        ' is shown and the row still adds to FreteParcial.
                        CodigoFormatoInt = CInt(Mid(TipoEmbalagem, 1, 1))
                        ComprimentoDecimal = mydr("profundidade")
                        AlturaDecimal = mydr("altura")
                        LarguraDecimal = mydr("largura")
                        DiametroDecimal = 3375

                        ValorDeclaradoDecimal = ValorFaturar
                        TipoEnvio = Mid(TipoTransporte, 12, 5)


                        CepOrigem = Empresas.Cep
                        cepDestino = Endereços.CEP
                        Peso = mydr("pesototal")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    Select Case ws_tipo
                        Case "Pedido", "Orçamento"
                            FreteParcial = FreteParcial + FormatNumber(Fator1 * "1,50", 2)
                        Case "Manual"
                            FreteParcial = FreteParcial + FormatNumber(Fator1 * "1,30", 2) '30% (1,30)
                        Case Else
                            MsgBox("erro ao selecionar tipo de calculo pedidos/orçamento")
                    End Select
                End While
            End If
        Catch ex As Exception
            MsgBox("erro: " & Err.Description)
        End Try

        ValorDoFrete = FreteParcial
        ' Packaging is added once for the whole order, not once per volume row.
        ValorDoFrete += ValorDaEmbalagem
End Sub


End Class
