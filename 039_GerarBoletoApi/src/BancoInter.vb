' Wraps a bank's boleto (payment slip) HTTP API, which uses client-certificate authentication
' through RestSharp. Each public operation builds a URL from EndereçoApi and a parameter list,
' then sends them through Acesso, which returns the raw response for JSON calls, or
' AcessoDownload, which decodes a base64 PDF. The account number and certificate set in the
' constructor go with every request. GerarBoleto reads the title, customer, address and company
' from the BLL layer and posts a hand-built JSON body. It returns the nossoNumero that the query,
' PDF and write-off methods then take.
Imports System.Security.Cryptography.X509Certificates
Imports RestSharp
Imports System.Net
Imports System.Text
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports GerarBoletoApi.BLL
Public Class BancoInter
    ''' <summary>
    ''' Sent as the x-inter-conta-corrente header by both request helpers, so every call acts on
    ''' this account.
    ''' </summary>
    Private ContaCorrente As String
    ''' <summary>
    ''' Loaded once in the constructor and attached to each new RestClient as its TLS client
    ''' certificate.
    ''' </summary>
    Private certificado As X509Certificate2
    ''' <summary>The address of the bank's slip API (a setting, so it can point at another server).</summary>
    Public Shared Property EndereçoApi As String = "https://mag.bancointer.com.br:8443/openbanking/v1/certificado/boletos"
    ''' <summary>
    ''' pfx is the path to a PKCS#12 file and segredo its password; a wrong path or password makes
    ''' the X509Certificate2 constructor throw, so no instance is created.
    ''' </summary>
    Sub New(pfx As String, segredo As String, conta As String)
        ContaCorrente = conta
        certificado = New X509Certificate2(pfx, segredo)
    End Sub
    ''' <summary>
    ''' Returns the response without checking its status, so each caller decides what counts as
    ''' success; a Timeout of -1 sets no time limit.
    ''' </summary>
    Function Acesso(url As String, método As Method, parametros As List(Of Parameter)) As IRestResponse
        Dim client As New RestClient(url)
        client.Timeout = -1
        Dim request As New RestRequest(método)
        request.AddHeader("accept", "application/json")
        request.AddHeader("content-type", "application/json")
        request.AddHeader("x-inter-conta-corrente", ContaCorrente)
        ' A RequestBody parameter's name is used as its content type, which is how callers supply
        ' a JSON body under the name "application/json".
        request.Parameters.AddRange(parametros)
        client.ClientCertificates = New X509CertificateCollection
        client.ClientCertificates.Add(certificado)
        ' These ServicePointManager settings are process-wide, so they also affect other HTTP
        ' traffic in the application; they are set before Execute so that this connection
        ' negotiates TLS 1.2.
        ServicePointManager.Expect100Continue = True
        ServicePointManager.DefaultConnectionLimit = 999
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim resposta As IRestResponse = client.Execute(request)
        Return resposta
    End Function
    ''' <summary>
    ''' Expects the response body to be base64 text, decodes it to PDF bytes, saves them and returns
    ''' them; a body that is not valid base64 makes Convert.FromBase64String throw.
    ''' </summary>
    Function AcessoDownload(url As String, método As Method, parametros As List(Of Parameter)) As Byte()
        Dim client As New RestClient(url)
        client.Timeout = -1
        Dim request As New RestRequest(método)
        request.AddHeader("Connection", "keep-alive")
        request.AddHeader("Accept", "*/*")
        request.AddHeader("Accept-Encoding", "gzip, deflate, br")
        request.AddHeader("content-type", "application/base64")
        request.AddHeader("x-inter-conta-corrente", ContaCorrente)
        request.Parameters.AddRange(parametros)
        client.ClientCertificates = New X509CertificateCollection
        client.ClientCertificates.Add(certificado)
        ServicePointManager.Expect100Continue = True
        ServicePointManager.DefaultConnectionLimit = 999
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim resposta As Byte() = client.DownloadData(request)
        Dim pdfBase64 As String = Encoding.UTF8.GetString(resposta)
        Dim respostaBytes As Byte() = Convert.FromBase64String(pdfBase64)
        ' The file name is fixed, so each download overwrites the previous boleto.pdf in App_Path.
        File.WriteAllBytes(GerarBoletoApi.GerarBoletoModulo.App_Path & "\boleto.pdf", respostaBytes)
        Return respostaBytes
    End Function
    ''' <summary>
    ''' Dates are sent as yyyy-MM-dd query values together with the filter; the loop walks the
    ''' "content" array and reads each slip's numbers, status, payment date, fine and interest.
    ''' </summary>
    Public Function ListarBoletos(DataInicial As Date, DataFinal As Date, Filtro As String)
        Dim url As String = EndereçoApi
        Dim parametros As New List(Of Parameter)
        parametros.Add(New Parameter("dataInicial", Format(DataInicial, "yyyy-MM-dd"), ParameterType.QueryString))
        parametros.Add(New Parameter("dataFinal", Format(DataFinal, "yyyy-MM-dd"), ParameterType.QueryString))
        parametros.Add(New Parameter("filtrarPor", Filtro, ParameterType.QueryString))
        Dim resposta As IRestResponse = Acesso(url, Method.GET, parametros)
        Dim Léxico As JObject = JObject.Parse(resposta.Content)
        Dim objetos As JToken = Léxico("content")
        For c As Integer = 0 To objetos.Count - 1
            Dim content As JToken = objetos(c)
            Dim nossonumero As JToken = content("nossoNumero")
            Dim seunumero As JToken = content("seuNumero")
            Dim situacao As JToken = content("situacao")
            Dim dataPagtoBaixa As JToken = content("dataPagtoBaixa")
            Dim valorMulta As JToken = content("valorMulta")
            Dim valorjuros As JToken = content("valorJuros")
        Next
    End Function
    ''' <summary>
    ''' Returns the slip's "situacao" text; any status other than 200 raises an exception carrying
    ''' the status code.
    ''' </summary>
    Public Function ConsultarBoleto(NossoNúmero As String) As String
        Dim url As String = EndereçoApi & "/" & NossoNúmero
        Dim parametros As New List(Of Parameter)
        Dim resposta As IRestResponse = Acesso(url, Method.GET, parametros)
        Dim jsonLexico As JObject = JObject.Parse(resposta.Content)
        Dim situacaobol As String = jsonLexico("situacao").ToString
        If resposta.StatusCode <> "200" Then Throw New Exception("erro: " & resposta.StatusCode)
        Return situacaobol
    End Function
    ''' <summary>
    ''' Appends /pdf to the slip's address and returns the decoded bytes, which AcessoDownload has
    ''' also written to disk.
    ''' </summary>
    Public Function BoletoPDF(NossoNúmero As String)
        Dim url As String = EndereçoApi & "/" & NossoNúmero & "/pdf"
        Dim parametros As New List(Of Parameter)
        Dim resposta As Byte() = AcessoDownload(url, Method.GET, parametros)
        Return resposta
    End Function
    ''' <summary>
    ''' Returns True only for HTTP 204; any other status, including 200, gives False.
    ''' </summary>
    Public Function BaixarBoletos(NossoNumero As String, TipoBaixa As String) As Boolean
        Dim url As String = EndereçoApi & "/" & NossoNumero & "/baixas"
        Dim parametros As New List(Of Parameter)
        ' TipoBaixa is inserted into the JSON text without escaping, so it must not contain quotes
        ' or backslashes.
        parametros.Add(New Parameter("application/json", "{ ""codigoBaixa"": """ & TipoBaixa & """}", ParameterType.RequestBody))
        Dim resposta As IRestResponse = Acesso(url, Method.POST, parametros)
        If resposta.StatusCode = 204 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Throws if the title, customer or address lookup returns Nothing; only the first title in Doc
    ''' is used.
    ''' </summary>
    Public Function GerarBoleto(Documento As String, codcli As Double, códigoEmpresa As String, conn As String, connempresa As String) As Dictionary(Of String, String)
        Dim Cliente As New BLL.Clientes(conn)
        Dim Endereços As New BLL.Endereços(conn)
        Dim Recebimento As New BLL.Recebimento(conn)
        Dim Empresa As New BLL.Empresa(connempresa)
        Dim DadosEmpresa = Empresa.ConsultarEmpresaPorCódigo(códigoEmpresa)
        Dim Doc As List(Of Model.Recebimento) = Recebimento.ConsultarTítuloPorNúmero(codcli, Documento)
        If Doc Is Nothing Then Throw New Exception("erro na leitura do documento.")
        Dim DadosClientes = Cliente.ConsultarClientePorCódigo(codcli)
        If DadosClientes Is Nothing Then Throw New Exception("Cliente não localizado.")
        Dim Endereço = Endereços.ConsultarEndereçoPorCódigo(codcli, 1)
        If Endereço Is Nothing Then Throw New Exception("erro na leitura do endereço.")

        ' The body is assembled as text, and its values are not escaped. CPF/CNPJ loses dots,
        ' slashes and dashes ("123.456.789-09" becomes "12345678909"), CEP loses dashes and
        ' spaces, and "&" is removed from the name. Pessoa "F" maps to FISICA and any other value
        ' to JURIDICA. valorNominal uses InvariantCulture, so 1234,5 is written as 1234.5. Fine (5
        ' percent) and monthly interest (1) both start two days after the due date, so a due date
        ' on the 10th gives the 12th.
        Dim corpobol As Object = "{" &
        "        ""pagador"": { " &
        "    ""cnpjCpf"": """ & DadosClientes.CgcCpf.Replace(".", "").Replace("/", "").Replace("-", "") & """,     " &
        "     ""nome"": """ & DadosClientes.RazaoSocial.replace("&", "") & """,     " &
        "     ""email"": """ & DadosClientes.Email.Trim & """,     " &
        "     ""telefone"": """ & "999999999" & """,     " &
        "     ""cep"": """ & Endereço.CEP.Replace("-", "").Replace(" ", "") & """,     " &
        "     ""numero"": """ & Endereço.Numero & """,     " &
        "     ""complemento"": """ & Endereço.Complemento & """,     " &
        "     ""bairro"": """ & Endereço.Bairro & """,     " &
        "     ""cidade"": """ & Endereço.Cidade & """,     " &
        "     ""uf"": """ & Endereço.Estado & """,     " &
        "     ""endereco"": """ & Endereço.Rua & """,     " &
        "     ""ddd"": """ & "11" & """,     " &
        "     ""tipoPessoa"": """ & IIf(DadosClientes.Pessoa = "F", "FISICA", "JURIDICA") & """     " &
        "}," &
        "     ""dataEmissao"": """ & Format(Today, "yyyy-MM-dd") & """,     " &
        "     ""seuNumero"": """ & Doc(0).NumeroTitulo & """,     " &
        "     ""dataLimite"": ""SESSENTA"",     " &
        "     ""dataVencimento"": """ & Format(Doc(0).Vencimento, "yyyy-MM-dd") & """,     " &
        "     ""mensagem""     : {" &
        "     ""linha1"": ""TEXTO 1"" " &
        "}," &
        "     ""desconto1""     : {" &
        "     ""codigoDesconto"": ""NAOTEMDESCONTO"",     " &
        "     ""taxa""     : 0," &
        "     ""valor""     : 0," &
        "     ""data"": """"     " &
        "}," &
        "     ""desconto2""     : {" &
        "     ""codigoDesconto"": ""NAOTEMDESCONTO"",     " &
        "     ""taxa""     : 0," &
        "     ""valor""     : 0," &
        "     ""data"": """"     " &
        "}," &
        "     ""desconto3""     : {" &
        "     ""codigoDesconto"": ""NAOTEMDESCONTO"",     " &
        "     ""taxa""     : 0," &
        "     ""valor""     : 0," &
        "     ""data"": """"     " &
        "}," &
        "     ""valorNominal""     : " & Doc(0).Valor.ToString(Globalization.CultureInfo.InvariantCulture) & "," &
        "     ""valorAbatimento""     : 0," &
        "     ""multa""     : {" &
        "     ""codigoMulta"": ""PERCENTUAL"",     " &
        "     ""data"": """ & Format(Doc(0).Vencimento.AddDays(2), "yyyy-MM-dd") & """,     " &
        "     ""valor""     : 0," &
        "     ""taxa""     : 5" &
        "}," &
        "     ""mora""     : {" &
        "     ""codigoMora"": ""TAXAMENSAL"",     " &
        "     ""data"": """ & Format(Doc(0).Vencimento.AddDays(2), "yyyy-MM-dd") & """,     " &
        "     ""valor""     : 0," &
        "     ""taxa""     : 1" &
        "}," &
        "     ""cnpjCPFBeneficiario"": """ & DadosEmpresa.cgc & """,     " &
        "     ""numDiasAgenda"": ""SESSENTA""     " &
        "}"

        Dim url As String = EndereçoApi
        Dim parametros As New List(Of Parameter)
        parametros.Add(New Parameter("application/json", corpobol, ParameterType.RequestBody))
        Dim resposta As IRestResponse = Acesso(url, Method.POST, parametros)
        Dim jsonLexico As JObject = JObject.Parse(resposta.Content)
        ' The response is parsed before the status check, so on any status other than 200 the
        ' exception message holds the bank's full JSON reply.
        If resposta.StatusCode <> "200" Then Throw New Exception("erro: " & jsonLexico.ToString)
        ' Callers must read the exact lowercase keys "nossonumero" and "linhadigitavel".
        Dim Dados As New Dictionary(Of String, String)
        Dados.Add("nossonumero", jsonLexico("nossoNumero"))
        Dados.Add("linhadigitavel", jsonLexico("linhaDigitavel"))
        Return Dados
    End Function
End Class
