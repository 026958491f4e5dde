' Checks the freight quote Frete.CalcularFretePedido for one fixed order of customer 10 in
' Campinas/SP. Each test supplies only the carrier rows it needs in Transporte.mdb. A quote reads
' the order, budget or typed value from emp01.mdb, prices each carrier into frete.Municípios and
' adds its warnings to Caixas.Textos. The same Frete instance is quoted again after the data
' changes, which lets a test compare a normal quote with a refused one. The TNT web test points
' the service setting at a local HttpListener and inspects the SOAP requests it receives.
Imports Xunit

<Collection("Serial")>
Public Class FreteTests

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>Order 5 of customer 10 in Campinas/SP: 10 x 100,00 to invoice, one 20x30x40 volume of 10 kg, 2,00 of
    ''' packaging; the city's carriers and price rows are given in Transporte.mdb.</summary>
    Private Function Criar(ParamArray transporte() As String) As Frete
        Dados.Criar()
        ' Lançamento 0 is the order header and carries valorembalagem 2. The web test shows the
        ' goods value sent is 1000, the 10 × 100 of P1 alone, without the header's 30 or the FRETE
        ' item's 50.
        For Each linha As String In {"insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Rg_inscr, pessoa) values (10, 'ALFA LTDA', '12345678000190', '123', 'J')",
                                     "insert into Enderecos (codcli, codigo, cidade, estado, cep) values (10, 1, 'Campinas', 'SP', '13010-000')",
                                     "insert into estados (sigla, estado, icms) values ('SP', 'SAO PAULO', 7)",
                                     "insert into pedidos (número, lançamento, produto, descrição, cliente, qte, valor, faturar, valorembalagem, cupom) values (5, 0, '', 'PEDIDO', 10, 0, 30, 1, 2, 0)",
                                     "insert into pedidos (número, lançamento, produto, descrição, cliente, qte, valor, faturar, cupom) values (5, 1, 'P1', 'PARAFUSO', 10, 10, 100, 10, 0)",
                                     "insert into pedidos (número, lançamento, produto, descrição, cliente, qte, valor, faturar, cupom) values (5, 2, '01000', 'FRETE', 10, 1, 50, 1, 0)",
                                     "insert into pedidosvolume (número, volumes, altura, largura, profundidade, pesototal) values (5, 1, 20, 30, 40, 10)"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        ' Each argument is one statement, run against Transporte.mdb after Dados.Criar has rebuilt
        ' it.
        For Each linha As String In transporte
            Dados.Consultar("Transporte.mdb", linha)
        Next
        Caixas.Responder()
        Return New Frete
    End Function

    <Fact>
    Public Sub CotaOPedidoPelasTabelasDasTransportadoras()
        ' The city row picks the row each carrier uses: Interior for TNT and Sedex, with a TNT
        ' term of '3' that comes back as TNT_Prazo.
        Dim frete = Criar("insert into Municípios (Estado, Município, Welranex, TNT, Sedex, Rodomax, [TNT-Prazo]) values ('SP', 'CAMPINAS', '1', 'Interior', 'Interior', '1', '3')",
                          "insert into TAM (Pesode, Pesoaté, Outras) values (0, 20, 51)",
                          "insert into TNT (ordem, cidadeOrigem, Pesode, Pesoaté, [SP - Interior]) values (1, 'SAO PAULO', 0, 20, 40)",
                          "insert into TNT (ordem, cidadeOrigem, [SP - Interior]) values (10, '%Sobre Nfe', 0.2)",
                          "insert into TNT (ordem, cidadeOrigem, [SP - Interior]) values (11, 'Tx Despacho', 5)",
                          "insert into TNT (ordem, cidadeOrigem, [SP - Interior]) values (12, 'Gris', 0.1)",
                          "insert into Sedex (Pesode, Pesoaté, [SP-Interior]) values (9001, 10000, 30)",
                          "insert into Rodomax (cidade, FreteMínimo, icms) values ('CAMPINAS', 20, 0.88)")
        frete.CalcularFretePedido("1", 5, "Pedido")
        Assert.Empty(Caixas.Textos)
        ' TAM twice (ad valorem on goods, then on goods plus freight), TNT with its fees, ICMS and margin, Sedex by the
        ' kilo band, Rodomax by the Campinas rule; each plus the packaging.
        Assert.Equal(89.36D, frete.Municípios.VFreteWelranex)
        Assert.Equal(126.26D, frete.Municípios.VFreteTNT)
        ' 47,00 is the 30,00 band price with its 50% margin (45,00), plus the 2,00 of packaging.
        Assert.Equal(47D, frete.Municípios.VFreteSedex)
        Assert.Equal(61.61D, frete.Municípios.VFreteRodomax)
        Assert.Equal("3", frete.Municípios.TNT_Prazo)
        Assert.Equal(1, frete.Municípios.Volumes)
        Assert.Equal(10D, frete.Municípios.Peso)
        ' The TNT branch writes its ICMS step to LOGwalleg.dat in Dados.Pasta.
        Assert.Contains("calculo Frete TNT, ICMS : ", IO.File.ReadAllText(Dados.Pasta & "LOGwalleg.dat"))
        ' A city the Rodomax table lacks: its message, and Rodomax priced at the packaging alone.
        Dados.Consultar("Transporte.mdb", "delete from Rodomax")
        frete.CalcularFretePedido("1", 5, "Pedido")
        ' Textos holds exactly this one message, so no other carrier warned on the second quote.
        Assert.Equal({"Cidade não Localizada na tabela(Rodomax)."}, Caixas.Textos)
        Assert.Equal(2D, frete.Municípios.VFreteRodomax)
    End Sub

    <Fact>
    Public Sub CotaUmValorDigitadoComMargemMenor()
        Dim frete = Criar("insert into Municípios (Estado, Município, Sedex) values ('SP', 'CAMPINAS', 'Interior')",
                          "insert into Sedex (Pesode, Pesoaté, [SP-Interior]) values (9001, 10000, 30)")
        frete.CalcularFretePedido("1", 5, "Manual")
        Assert.Empty(Caixas.Textos)
        ' 41,00 against 47,00 for an order: 30,00 with a 30% margin is 39,00, plus the 2,00 of
        ' packaging.
        Assert.Equal(41D, frete.Municípios.VFreteSedex)
    End Sub

    <Fact>
    Public Sub ClienteComBloqueioSóCotaAsTransportadorasLiberadas()
        Dim frete = Criar("insert into Municípios (Estado, Município, Sedex) values ('SP', 'CAMPINAS', 'Interior')",
                          "insert into Sedex (Pesode, Pesoaté, [SP-Interior]) values (9001, 10000, 30)")
        ' The company is renamed before quoting, because the blocking is asserted only under that
        ' company name.
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='ABASTECE PEÇAS LTDA'")
        Dados.Consultar("emp01.mdb", "update clientes set BloquearFrete=True")
        frete.CalcularFretePedido("1", 5, "Pedido")
        ' With no carrier linked to the blocked customer, one general warning is shown.
        Assert.Equal({"Cliente possui bloqueio para cálculo de frete."}, Caixas.Textos)
        ' Linking carrier 10 to customer 10 narrows the block to Sedex, which is then priced at
        ' the 2,00 of packaging alone.
        Dados.Consultar("emp01.mdb", "insert into clitransp (codcli, codtransp) values (10, 10)")
        Dados.Consultar("emp01.mdb", "insert into Transportadora (Código, Empresa) values (10, 'CORREIOS')")
        frete.CalcularFretePedido("1", 5, "Pedido")
        Assert.Equal("Cliente possui bloqueio de cálculo de frete para transportadora Sedex.", Caixas.Textos.Last())
        Assert.Equal(2D, frete.Municípios.VFreteSedex)
    End Sub

    ' A quote weighs its items by their products; a product without the active or commission flag still counts.
    <Fact>
    Public Sub CotaOOrçamentoPeloPesoDosProdutos()
        Dim frete = Criar("insert into Municípios (Estado, Município, Sedex) values ('SP', 'CAMPINAS', 'Interior')",
                          "insert into Sedex (Pesode, Pesoaté, [SP-Interior]) values (9001, 10000, 30)")
        ' A budget carries its own volume count, and orça_itens holds no weight, so the weight
        ' comes from the products row.
        Dados.Consultar("emp01.mdb", "insert into orçamentos (número, cliente, Volumes) values (7, 10, 1)")
        Dados.Consultar("emp01.mdb", "insert into orça_itens (número, lançamento, produto, qte, valor) values (7, 1, 'P1', 2, 100)")
        ' NULL in estoque_ativo and comissionar must not exclude the product from the weight.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_pesoliq, Altura, Largura, Comprimento, estoque_ativo, comissionar) values ('P1', 'PARAFUSO', 5, 10, 10, 10, NULL, NULL)")
        frete.CalcularFretePedido("1", 7, "Orçamento")
        Assert.Empty(Caixas.Textos)
        ' 2 x 5 kg in the 10 kg band, plus the 50% margin.
        Assert.Equal(45D, frete.Municípios.VFreteSedex)
    End Sub

    <Fact>
    Public Sub CotaPelaTNTNoServiçoWeb()
        Dim frete = Criar()
        ' This switch turns on the web-service quote, and no TNT table rows are given, so 123,45
        ' can only come from the response.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[pedido]" & vbCrLf & "CalcularFreteTNT=S" & vbCrLf)
        ' Binding to port 0 lets the system pick a free port; the listener is stopped at once so
        ' HttpListener can take that port.
        Dim livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        livre.Start()
        Dim porta As Integer = CType(livre.LocalEndpoint, Net.IPEndPoint).Port
        livre.Stop()
        Dim servidor As New Net.HttpListener
        servidor.Prefixes.Add("http://127.0.0.1:" & porta & "/")
        servidor.Start()
        Dim pedidos As New List(Of String)
        Dim atender = Task.Run(Sub()
                                   ' Serves exactly the two quotes made below and records each
                                   ' request body in order.
                                   For i As Integer = 1 To 2
                                       Dim c = servidor.GetContext()
                                       pedidos.Add(New IO.StreamReader(c.Request.InputStream).ReadToEnd())
                                       Dim resposta = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                                           "<calculaFreteResponse xmlns=""http://service.calculoFrete.mercurio.com""><out><vlTotalFrete xmlns="""">123.45</vlTotalFrete></out></calculaFreteResponse></soap:Body></soap:Envelope>")
                                       c.Response.ContentType = "text/xml; charset=utf-8"
                                       c.Response.OutputStream.Write(resposta, 0, resposta.Length)
                                       c.Response.Close()
                                   Next
                               End Sub)
        Try
            Dim configuração = Global.Frete_Calcular.My.MySettings.Default
            ' The shipped setting is https. It is overwritten in memory with the local address, so
            ' both quotes reach this listener.
            Assert.StartsWith("https://", configuração.FreteCalcular_TNT_WebService_CalculoFrete)
            configuração("FreteCalcular_TNT_WebService_CalculoFrete") = "http://127.0.0.1:" & porta & "/CalculoFrete"
            ' Quoted twice on one instance, so the second request can be checked for values
            ' carried over from the first.
            frete.CalcularFretePedido("1", 5, "Pedido")
            frete.CalcularFretePedido("1", 5, "Pedido")
        Finally
            ' Closing in Finally releases the port even when a quote throws.
            servidor.Close()
        End Try
        Assert.Equal({"123,45", "123,45"}, Caixas.Textos)
        Assert.Equal(123.45D, frete.Municípios.VFreteTNT)
        ' Each quote sends the order's own weight and goods value, not the sum of earlier quotes.
        Assert.Matches("<psReal[^>]*>10</psReal>", pedidos(1))
        Assert.Matches("<vlMercadoria[^>]*>1000</vlMercadoria>", pedidos(1))
        ' The CEP is sent as digits only, taken from the '13010-000' on address 1.
        Assert.Matches("<cepDestino[^>]*>13010000</cepDestino>", pedidos(1))
    End Sub

End Class
