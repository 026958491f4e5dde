' Links client and product codes to an original code, all as strings.
Namespace Model
Public Class CódigoOriginalCliente
    Public CodCli As String
    Public CodPro As String
    Public CodOriginal As String
End Class
End Namespace
