' Queries the IBPT web service for the tax rates of one NCM code and state, and deserializes a 200
' response into an ImpostoIBPT. Any other status returns Nothing.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Partial Public Class ApiIBPT

    Async Function GetIbptPorNcm(Estado As String, ncm As String, codigointerno As String, nome As String, unidade As String,
                           tabela As Decimal, importacao As String) As Task(Of ImpostoIBPT)

        Using http As New HttpClient()

            ' Null text arguments become empty strings before escaping, and ex is fixed at 0.
            ' Tabela uses the invariant culture, so 12.5 is sent as 12.5 rather than 12,5 under a
            ' comma-decimal locale.
            Dim url As String = String.Format("http://iws.ibpt.org.br/api/Produtos?token={0}&cnpj={1}&codigo={2}&uf={3}&ex={4}&codigoInterno={5}&descricao={6}&unidadeMedida={7}&valor={8}&gtin={9}",
                                      "IBPT_TOKEN_PLACEHOLDER", "CNPJ_PLACEHOLDER", Uri.EscapeDataString(If(ncm, "")), Uri.EscapeDataString(If(Estado, "")), 0, Uri.EscapeDataString(If(codigointerno, "")), Uri.EscapeDataString(If(nome, "")), Uri.EscapeDataString(If(unidade, "")), tabela.ToString(System.Globalization.CultureInfo.InvariantCulture), Uri.EscapeDataString(If(importacao, "")))

            Dim response = Await http.GetAsync(url)

            ' ReadAsAsync comes from System.Net.Http.Formatting and maps the response body onto
            ' ImpostoIBPT.
            If response.StatusCode = HttpStatusCode.OK Then
                Return Await response.Content.ReadAsAsync(Of ImpostoIBPT)()
            End If
        End Using

        Return Nothing

    End Function

End Class
