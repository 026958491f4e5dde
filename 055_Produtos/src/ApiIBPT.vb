' Looks up IBPT tax data for one NCM code in one state by sending product details as query
' parameters to the IBPT products API, then deserializes the reply into an ImpostoIBPT. The client
' is disposed when the call ends.
Imports System.Net.Http
Imports System.Net.Http.Formatting

Partial Public Class ApiIBPT
    Public Async Function GetIbptPorNcm(estado As String, ncm As String, Optional codigoInterno As String = "", Optional descricao As String = "", Optional unidadeMedida As String = "", Optional valor As Decimal = 0, Optional gtin As String = "", Optional vigenciainicio As String = "", Optional vigenciafim As String = "", Optional tipo As String = "", Optional chave As String = "", Optional Versao As String = "", Optional Fonte As String = "") As Task(Of ImpostoIBPT)
        Dim url As String
        ' Text arguments are turned into empty strings before escaping, so Nothing never reaches
        ' Uri.EscapeDataString. The ex parameter is always sent as 0.
        Using httpClient As New HttpClient
            ' valor is formatted with the invariant culture, so 10.5 is always sent as "10.5".
            url = String.Format("https://apidoni.ibpt.org.br/api/v1/produtos?token={0}&cnpj={1}&codigo={2}&uf={3}&ex={4}&codigoInterno={5}&descricao={6}&unidadeMedida={7}&valor={8}&gtin={9}", "YOUR_IBPT_TOKEN", "00000000000000", Uri.EscapeDataString(If(ncm, "")), Uri.EscapeDataString(If(estado, "")), 0, Uri.EscapeDataString(If(codigoInterno, "")), Uri.EscapeDataString(If(descricao, "")), Uri.EscapeDataString(If(unidadeMedida, "")), valor.ToString(System.Globalization.CultureInfo.InvariantCulture), Uri.EscapeDataString(If(gtin, "")))
            Dim resposta As HttpResponseMessage = Await httpClient.GetAsync(url)
            ' Blocks the calling thread for three seconds after the response arrives and before
            ' the status is checked.
            System.Threading.Thread.Sleep(3000)
            ' Any status other than OK skips the Return, so the function yields Nothing.
            If resposta.StatusCode = Net.HttpStatusCode.OK Then
                Dim impostos As Object = Await resposta.Content.ReadAsAsync(Of ImpostoIBPT)
                Return impostos
            End If
        End Using
    End Function
End Class
