' Plain record of three text codes: CodCli, CodPro and CodOriginal.
Namespace Model
Public Class CódigoOriginalCliente
    Public CodCli As String
    Public CodPro As String
    Public CodOriginal As String
End Class
End Namespace
