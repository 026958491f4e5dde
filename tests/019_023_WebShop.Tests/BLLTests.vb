' Feeds BLL.PedidoSite.LerXML one web-shop order reply and checks the Model.Pedido it builds:
' customer kind and name, cleaned address fields, payment and carrier codes read from the notes,
' and the item lines. Resposta keeps the order, customer and single item fixed and changes only
' the notes, instalment count, freight charge and company, so each test covers one branch of the
' mapping.
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class BLLTests

    ' A reply of the web shop: one order, its customer, addresses and items (numbers and dates as the shop sends them).
    Private Shared Function Resposta(notas As String, parcelas As String, frete As String, empresa As String) As String
        Return "<order><total>112,00</total><ref>1001</ref><payment>2</payment><status>A</status><parcels>" & parcelas & "</parcels>" &
            "<notes><![CDATA[" & notas & "]]></notes><charge>" & frete & "</charge><dtInsert>15/03/2024 10:20:00</dtInsert>" &
            "<user><company>" & empresa & "</company><name>Ana Souza</name><id1>123.456.789-09</id1><id2>12345</id2><email>ana@x.com</email>" &
            "<birthday>01/02/1980</birthday><sex>F</sex><phone1>11 5555-0000</phone1><phone2>11 5555-0001</phone2><address>Rua D'Ouro</address>" &
            "<number>10</number><additional>Apto 1</additional><district>Centro</district><city>São Paulo</city><state> SP </state><zipcode>01001000</zipcode></user>" &
            "<addrShip><contact>Ana</contact><address>Rua B</address><number>20</number><district>Sé</district><city>São Paulo</city><state>SP</state>" &
            "<additional></additional><zipcode>01002000</zipcode></addrShip><addrBill></addrBill>" &
            "<body><totalItems>100,00</totalItems><item><ref>00123</ref><name><B>Caneca</B></name><price>25,00</price><quantity>4</quantity>" &
            "<ncm>6912.00.00</ncm><cst>0</cst></item></body></order>"
    End Function

    <Fact>
    Public Sub LerXML_PedidoComCartao()
        ' Card notes: the brand and the two instalments end up in obs, and the code after the
        ' colon becomes EtiquetaCorreio.
        Dim pedido As Model.Pedido = New BLL.PedidoSite().LerXML(Resposta("Cartão de Crédito Visa - E-Sedex CORREIOS: SS123456789BR", "2", "12,00", "Loja Ana Ltda"))
        Assert.Equal(1001.0, pedido.número)
        Assert.Equal(112D, pedido.TotalDoPedido)
        ' A non-empty company makes the customer "J" and names it after the company; the empty
        ' company in the next test gives "F" and the person's name.
        Assert.Equal("J", pedido.ModelCliente.Pessoa)
        Assert.Equal("Loja Ana Ltda", pedido.ModelCliente.RazaoSocial)
        ' The state arrives as " SP " and the street with an apostrophe, and both come back
        ' cleaned.
        Assert.Equal("SP", pedido.ModelEndereço.Estado)
        Assert.Equal("Rua DOuro", pedido.ModelEndereço.Rua)
        Assert.Equal(740, pedido.Pagto)
        Assert.Equal("CARTAO DE CREDITO - Visa 2 Parcela(s)", pedido.obs)
        Assert.Equal(4, pedido.Transporte)
        Assert.Equal("SS123456789BR", pedido.EtiquetaCorreio)
        Assert.StartsWith("Rua B, 20", pedido.EndEntrega.ToString())
        ' The reply has one item but two lines come back: the second carries the 12,00 freight as
        ' product "00001" with entry number 2.
        Assert.Equal(2, pedido.ModelItensDoPedido.Count)
        Assert.Equal("Caneca ", pedido.ModelItensDoPedido(0).Descrição)
        ' The dots of "6912.00.00" are removed.
        Assert.Equal("69120000", pedido.ModelItensDoPedido(0).NCM)
        Assert.Equal("00001", pedido.ModelItensDoPedido(1).produto)
        Assert.Equal(12D, pedido.ModelItensDoPedido(1).valor)
        Assert.Equal(2, pedido.ModelItensDoPedido(1).lançamento)
    End Sub

    <Fact>
    Public Sub LerXML_BoletoSemFreteEPedidoVazio()
        ' With a zero charge no freight line is added, which is why Assert.Single is used below.
        Dim pedido As Model.Pedido = New BLL.PedidoSite().LerXML(Resposta("Boleto - Sedex", "1", "0", ""))
        Assert.Equal("F", pedido.ModelCliente.Pessoa)
        Assert.Equal("Ana Souza", pedido.ModelCliente.RazaoSocial)
        Assert.Equal(1, pedido.Pagto)
        Assert.Equal("BOLETO ", pedido.obs)
        Assert.Equal(3, pedido.Transporte)
        Assert.Single(pedido.ModelItensDoPedido)
        ' A reply without an order gives Nothing rather than an empty Pedido.
        Assert.Null(New BLL.PedidoSite().LerXML("No record found"))
    End Sub

End Class
