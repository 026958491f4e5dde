Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports MX = Mono.Security.X509

''' <summary>
''' A self-made signing certificate with its key in Mono's CurrentUser\MY store, trusted for the test run in Mono's
''' ~/.config/.mono/new-certs/Trust (X509Certificate2.Verify checks there), all removed at the end.
''' </summary>
Public Class Certificado
    Implements IDisposable

    Public ReadOnly Cert As X509Certificate2
    Private ReadOnly Meu As MX.X509Certificate
    Private ReadOnly Chave As New RSACryptoServiceProvider(2048)

    Public Sub New()
        Dim serie As Byte() = Guid.NewGuid().ToByteArray()
        serie(0) = serie(0) And &H7F
        Dim b As New MX.X509CertificateBuilder(3) With {.SerialNumber = serie, .IssuerName = "CN=EMPRESA TESTE NFSE",
            .SubjectName = "CN=EMPRESA TESTE NFSE", .NotBefore = Date.Now.AddDays(-1), .NotAfter = Date.Now.AddYears(1), .SubjectPublicKey = Chave, .Hash = "SHA1"}
        b.Extensions.Add(New MX.Extensions.BasicConstraintsExtension With {.CertificateAuthority = True})
        Dim bruto As Byte() = b.Sign(Chave)
        Meu = New MX.X509Certificate(bruto) With {.RSA = Chave}
        MX.X509StoreManager.CurrentUser.Open("MY", True).Import(Meu)
        ' Trust files are named by subject: one left by a run stopped before Dispose (run.sh runs a crashed runner again)
        ' would be kept in place of this one, and Verify would fail.
        MX.X509StoreManager.NewCurrentUser.TrustedRoot.Remove(Meu)
        MX.X509StoreManager.NewCurrentUser.TrustedRoot.Import(Meu)
        Cert = New X509Certificate2(bruto)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MX.X509StoreManager.CurrentUser.Open("MY", False).Remove(Meu)
        MX.X509StoreManager.NewCurrentUser.TrustedRoot.Remove(Meu)
        Dim recipiente As New CspParameters With {.KeyContainerName = Mono.Security.Cryptography.CryptoConvert.ToHex(Meu.Hash)}
        Call New RSACryptoServiceProvider(recipiente) With {.PersistKeyInCsp = False}.Clear()
    End Sub
End Class

''' <summary>
''' Stands in for the city's LoteNFe web service (SOAP 1.2) on 127.0.0.1: answers each operation with Retorno(op) as
''' its RetornoXML and keeps the messages received.
''' </summary>
Public Class Prefeitura
    Implements IDisposable

    Public ReadOnly Endereco As String
    Public ReadOnly Recebidos As New List(Of String)
    Public Retorno As Func(Of String, String)
    Private ReadOnly Ouvinte As New HttpListener

    Public Sub New()
        Dim livre As New Sockets.TcpListener(IPAddress.Loopback, 0)
        livre.Start()
        Dim porta As Integer = CType(livre.LocalEndpoint, IPEndPoint).Port
        livre.Stop()
        Endereco = "http://127.0.0.1:" & porta & "/ws/lotenfe.asmx"
        Ouvinte.Prefixes.Add("http://127.0.0.1:" & porta & "/")
        Ouvinte.Start()
        Dim t As New Threading.Thread(AddressOf Atender) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Atender()
        While Ouvinte.IsListening
            Dim c As HttpListenerContext
            Try
                c = Ouvinte.GetContext()
            Catch ex As Exception
                Return
            End Try
            Dim pedido As String = New StreamReader(c.Request.InputStream).ReadToEnd()
            Dim corpo = XDocument.Parse(pedido).Descendants().First(Function(x) x.Name.LocalName = "Body").Elements().First()
            Dim op As String = corpo.Name.LocalName.Replace("Request", "")
            SyncLock Recebidos
                Recebidos.Add(corpo.ToString())
            End SyncLock
            Dim resposta As New XElement(XName.Get(op & "Response", "http://www.prefeitura.sp.gov.br/nfe"),
                New XElement(XName.Get("RetornoXML", "http://www.prefeitura.sp.gov.br/nfe"), Retorno(op)))
            Dim texto As String = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://www.w3.org/2003/05/soap-envelope""><soap:Body>" &
                resposta.ToString(SaveOptions.DisableFormatting) & "</soap:Body></soap:Envelope>"
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(texto)
            ' Each answer closes its connection: Mono's client, reusing a kept-alive one with Mono's HttpListener, at times
            ' waited its whole 60 s timeout for an answer that never came.
            c.Response.KeepAlive = False
            c.Response.ContentType = "application/soap+xml; charset=utf-8"
            c.Response.ContentLength64 = bytes.Length
            c.Response.OutputStream.Write(bytes, 0, bytes.Length)
            c.Response.Close()
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ouvinte.Close()
    End Sub
End Class
