Imports System.IO
Imports System.Net

''' <summary>A small stand-in of Banco Inter's slip API on this machine, for the slip jobs' tests (039, 056).</summary>
Public NotInheritable Class Inter

    ''' <summary>
    ''' Answers a POST with a slip's number and .../pdf with the slip's PDF in base64; each request (method, path, account
    ''' header, body) goes into pedidos. endereço: where it listens (a free port), ending in "/".
    ''' </summary>
    Public Shared Function Servidor(pedidos As List(Of String), ByRef endereço As String) As HttpListener
        Dim livre As New Sockets.TcpListener(IPAddress.Loopback, 0)
        livre.Start()
        endereço = "http://127.0.0.1:" & CType(livre.LocalEndpoint, IPEndPoint).Port & "/"
        livre.Stop()
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add(endereço)
        ouvinte.Start()
        Dim atender As New Threading.Thread(
            Sub()
                While ouvinte.IsListening
                    Try
                        Dim c = ouvinte.GetContext()
                        pedidos.Add(c.Request.HttpMethod & " " & c.Request.Url.AbsolutePath & " " & c.Request.Headers("x-inter-conta-corrente") & " " &
                                    New StreamReader(c.Request.InputStream).ReadToEnd())
                        Dim resposta = If(c.Request.Url.AbsolutePath.EndsWith("/pdf"), Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF-1.4 INTER")),
                                          "{""nossoNumero"":""00012345678"",""linhaDigitavel"":""07790.00116""}")
                        Dim bytes = Text.Encoding.UTF8.GetBytes(resposta)
                        c.Response.OutputStream.Write(bytes, 0, bytes.Length)
                        c.Response.Close()
                    Catch
                    End Try
                End While
            End Sub) With {.IsBackground = True}
        atender.Start()
        Return ouvinte
    End Function

End Class
