' Subclasses the generated web service proxy so every request it builds carries an extra
' LAN-ApplicationName header.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Net

Public Class WebserviceWelranexWrapper
    Inherits Pedidos.WebServiceWelranex.DisplayQuotationByClient300

    Protected Overrides Function GetWebRequest(ByVal uri As Uri) As WebRequest
        Dim usr As String = ""
        Dim pwd As String = ""

        ' The base class builds the request first, so the proxy's own settings are kept and only
        ' the header is added.
        Dim request As WebRequest = MyBase.GetWebRequest(uri)

        request.Headers.Add("LAN-ApplicationName", "1")
        Return request
    End Function
End Class
