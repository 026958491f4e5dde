' Forwards customer-code lookups, by customer alone or by customer and product, to a DAO object
' that each instance creates once and reuses; results come back untyped, as Object.
Namespace BLL
Public Class CódigoOriginalCliente
    Private DAOCódigoOriginalCliente As Global.NotaFiscal.DAO.CódigoOriginalCliente = New Global.NotaFiscal.DAO.CódigoOriginalCliente
    Function ConsultarPorCliente(CodCli As String)
        Return DAOCódigoOriginalCliente.ConsultarPoCódigoCliente(CodCli)
    End Function
    Function ConsultarPorCodCliCodPro(ByVal codcli As String, ByVal codpro As String)
        Return DAOCódigoOriginalCliente.ConsultarPorCodCliCodPro(codcli, codpro)
    End Function
End Class
End Namespace
