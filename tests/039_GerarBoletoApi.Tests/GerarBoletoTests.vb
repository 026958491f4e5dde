' Tests slip generation in GerarBoletoClass for several banks, and the BancoInter client. The
' instance constructor rebuilds the data before each test: company 1 gets a CNPJ, customer 10 a
' billing address, title A1 a value of 150,50, and status.duplicata the value 41. Ini then writes
' the bank's section of estoque.ini. Conferir checks what every single-title slip shares: the four
' returned fields, the PDF under nfe/boletos, exactly one opened file, and the number written back
' to the title. The Inter tests send BancoInter to a local HttpListener built by Inter.Servidor,
' with a certificate made by openssl.
Imports System.IO
Imports System.Net
Imports GerarBoletoApi
Imports Newtonsoft.Json.Linq
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class GerarBoletoTests

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ' Company 1 with its CNPJ; customer 10 with address 1; title A1 of 150,50; the last slip number 41.
    Public Sub New()
        ' xUnit creates a new instance for each test, so this setup runs before every one.
        Dados.Criar()
        Caixas.Responder()
        Dados.Consultar("empresa.mdb", "update empresa set cgc='12.345.678/0001-95' where código='1'")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, email, pessoa) values (10, 'ALFA LTDA', '11.222.333/0001-81', 'alfa@x.com', 'J')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, descricao, rua, numero, bairro, cidade, estado, cep) values (10, 1, 'COBRANCA', 'RUA UM', '5', 'CENTRO', 'SANTOS', 'SP', '11000-000')")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento) values ('A1', 10, 1, '01/03/2024', '150,5', '10/04/2024')")
        Dados.Consultar("emp01.mdb", "update status set duplicata=41")
        ' The old PDF and log are removed, so the checks only see files written by this test.
        File.Delete(Dados.Pasta & "nfe/boletos/A1.pdf")
        File.Delete(Dados.Pasta & "visualizador.log")
    End Sub

    Private Shared Sub Ini(seção As String, banco As String, ParamArray outras() As String)
        ' The whole file is rewritten; any extra lines, such as another section header and its
        ' keys, are appended after the bank's keys.
        File.WriteAllLines(Dados.Pasta & "estoque.ini", {"[" & seção & "]", "Banco=" & banco, "Agencia=1234", "DigitoAgencia=5", "Conta=0012345",
                           "DigitoConta=6", "Carteira=09", "PercMulta=2", "PercJurosMora=1", "Instrucao1=NAO RECEBER APOS 30 DIAS"}.Concat(outras))
    End Sub

    ' The result 056 shows (banco, agência, título, nosso número), the slip's PDF, opened as asked, and the number kept on the title.
    Private Shared Sub Conferir(r As List(Of String), banco As String, nossoNúmero As String)
        Assert.Empty(Caixas.Textos)
        Assert.Equal({banco, "1234", "A1", nossoNúmero}, r.ToArray())
        Assert.Equal("%PDF", File.ReadAllText(Dados.Pasta & "nfe/boletos/A1.pdf").Substring(0, 4))
        ' Exactly one file must have been opened, and it must be the slip's PDF.
        Assert.EndsWith("/nfe/boletos/A1.pdf", Dados.Abertos().Single())
        ' The expected ' |' shows that the bank code is stored followed by a space.
        Assert.Equal(banco & " |" & nossoNúmero, CStr(Dados.Consultar("emp01.mdb", "select banco & '|' & numbanco from recebimento where numerotitulo='A1'")))
    End Sub

    <Fact>
    Public Sub BoletoBradesco()
        Ini("Boleto-Bradesco", "237")
        Conferir(New GerarBoletoClass().GerarBoletoBradesco(1, "10", "A1", False, True, False, False, False), "237", "000000000429")
        ' The counter moves from 41 to 42 when a new number is drawn.
        Assert.Equal(42, CInt(Dados.Consultar("emp01.mdb", "select duplicata from status")))
    End Sub

    <Fact>
    Public Sub BoletoJáNumeradoReusaONúmero()
        Ini("Boleto-Bradesco", "237")
        ' A title that already holds a number keeps it, and the counter is not advanced.
        Dados.Consultar("emp01.mdb", "update recebimento set numbanco='000000000399' where numerotitulo='A1'")
        Dim r = New GerarBoletoClass().GerarBoletoBradesco(1, "10", "A1", False, True, False, False, False)
        Assert.Equal("000000000399", r(3))
        Assert.Equal(41, CInt(Dados.Consultar("emp01.mdb", "select duplicata from status")))
    End Sub

    <Fact>
    Public Sub ConfiguraçãoDoBancoEmBrancoCancela()
        Ini("Boleto-Bradesco", "")
        ' A blank Banco makes the call return Nothing after one warning, and the counter stays at
        ' 41.
        Assert.Null(New GerarBoletoClass().GerarBoletoBradesco(1, "10", "A1", False, True, False, False, False))
        Assert.Equal({"Verificar Informações de Configuração do Boleto Padrão, Operação Cancelada."}, Caixas.Textos.ToArray())
        Assert.Equal(41, CInt(Dados.Consultar("emp01.mdb", "select duplicata from status")))
    End Sub

    ' Looked up by the origin order, the slips of its titles go in one PDF named by the invoice, each number kept on its title.
    <Fact>
    Public Sub BoletosDoPedidoNumaSóFolha()
        Ini("Boleto-Bradesco", "237", "[NotaFiscal]", "NumOrigemPedido=S")
        ' With NumOrigemPedido=S the titles are found through numorigem, so 'P7' is passed where
        ' the other tests pass the title number.
        Dados.Consultar("emp01.mdb", "update recebimento set numorigem='P7', notafiscal='123' where numerotitulo='A1'")
        File.Delete(Dados.Pasta & "boletos/123.pdf")
        Call New GerarBoletoClass().GerarBoletoBradescoUnico(1, "10", "P7", False, False, False, False, False)
        Assert.Empty(Caixas.Textos)
        ' The combined PDF goes to boletos/ and is named by invoice 123, not by title.
        Assert.Equal("%PDF", File.ReadAllText(Dados.Pasta & "boletos/123.pdf").Substring(0, 4))
        Assert.Equal("000000000429", CStr(Dados.Consultar("emp01.mdb", "select numbanco from recebimento where numerotitulo='A1'")))
    End Sub

    <Fact>
    Public Sub BoletoBancoDoBrasil()
        Ini("Boleto-Brasil", "001")
        Conferir(New GerarBoletoClass().GerarBoletoBrasil(1, "10", "A1", False, True, False, False, False), "001", "000000000426")
    End Sub

    ' The nosso número's digit is worked out with the configured carteira (09).
    <Fact>
    Public Sub BoletoItau()
        Ini("Boleto-Itau", "341")
        Conferir(New GerarBoletoClass().GerarBoletoItau(1, "10", "A1", False, True, False, False), "341", "000000426")
    End Sub

    <Fact>
    Public Sub BoletoCaixa()
        Ini("Boleto-caixa", "104", "NossoNumero=41")
        Conferir(New GerarBoletoClass().GerarBoletoCaixa(1, "10", "A1", False, True, False, False), "104", "14421")
        ' Caixa's counter is kept in estoque.ini, and it must have moved from 41 to 42 there.
        Assert.Contains("NossoNumero=42", File.ReadAllText(Dados.Pasta & "estoque.ini"))
    End Sub

    <Fact>
    Public Sub BoletoSantander()
        Ini("Boleto-santander", "033")
        Conferir(New GerarBoletoClass().GerarBoletoSantander(1, "10", "A1", False, True, False, False), "033", "000000000426")
    End Sub

    ' A client certificate for the Inter API (the bank's own is the customer's), made by openssl in a form Mono reads.
    Private Shared Function Certificado() As String
        Dim pfx = Dados.Pasta & "certificado.pfx"
        ' The key and certificate files are written in Dados.Pasta, the working directory; only
        ' the .pfx path is returned.
        Dim p = Process.Start(New ProcessStartInfo("bash", "-c ""openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 2 -subj /CN=TESTE && " &
                              "openssl pkcs12 -export -in c.pem -inkey k.pem -out '" & pfx & "' -passout pass:senha -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1""") With
                              {.UseShellExecute = False, .WorkingDirectory = Dados.Pasta, .RedirectStandardError = True})
        ' Standard error is read to the end before waiting, so openssl cannot stall on a full
        ' pipe.
        p.StandardError.ReadToEnd()
        p.WaitForExit()
        Return pfx
    End Function

    ' A small stand-in of the Inter API on this machine: a slip's number for a POST, the slip's PDF in base64 for .../pdf.
    Private Shared Function ServidorInter(pedidos As List(Of String)) As HttpListener
        Dim endereço As String = Nothing
        ' Inter.Servidor returns its base address through endereço. EndereçoApi is then set for
        ' every later BancoInter call.
        Dim servidor As HttpListener = Inter.Servidor(pedidos, endereço)
        BancoInter.EndereçoApi = endereço & "openbanking/v1/certificado/boletos"
        Return servidor
    End Function

    Private Shared Function Conexão(arquivo As String) As String
        ' GerarBoleto takes connection strings, so these point Jet OLEDB at files in Dados.Pasta.
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Dados.Pasta & arquivo
    End Function

    <Fact>
    Public Sub BoletoInter()
        Dim pedidos As New List(Of String)
        Using ServidorInter(pedidos)
            Dim r = New BancoInter(Certificado(), "senha", "12345").GerarBoleto("A1", "10", "1", Conexão("emp01.mdb"), Conexão("empresa.mdb"))
            Assert.Equal("00012345678", r("nossonumero"))
            Assert.Equal("07790.00116", r("linhadigitavel"))
            Dim pedido = pedidos.Single()
            ' Each recorded request reads: method, path, the constructor's third argument, then
            ' the JSON body.
            Assert.StartsWith("POST /openbanking/v1/certificado/boletos 12345 {", pedido)
            Dim corpo = JObject.Parse(pedido.Substring(pedido.IndexOf("{")))
            ' The '150,5' stored as text on the title must reach the API as the number 150.5.
            Assert.Equal(150.5D, CDec(corpo("valorNominal")))
            Assert.Equal("A1", CStr(corpo("seuNumero")))
            ' The payer's CNPJ is sent as digits only, while the beneficiary's keeps the
            ' punctuation stored in empresa.mdb.
            Assert.Equal("11222333000181", CStr(corpo("pagador")("cnpjCpf")))
            Assert.Equal("RUA UM", CStr(corpo("pagador")("endereco")))
            Assert.Equal("12.345.678/0001-95", CStr(corpo("cnpjCPFBeneficiario")))
        End Using
    End Sub

    <Fact>
    Public Sub PdfDoBoletoInter()
        ' Deleted first, so the byte comparison proves that BoletoPDF wrote the file.
        File.Delete(Dados.Pasta & "boleto.pdf")
        Dim pedidos As New List(Of String)
        Using ServidorInter(pedidos)
            Dim pdf As Byte() = New BancoInter(Certificado(), "senha", "12345").BoletoPDF("00012345678")
            Assert.Equal("%PDF-1.4 INTER", Text.Encoding.ASCII.GetString(pdf))
            Assert.Equal(pdf, File.ReadAllBytes(Dados.Pasta & "boleto.pdf"))
            ' The recorded GET has nothing after the trailing space because it carries no body.
            Assert.Equal("GET /openbanking/v1/certificado/boletos/00012345678/pdf 12345 ", pedidos.Single())
        End Using
    End Sub
End Class
