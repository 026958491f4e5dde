Namespace BLL
Public Class Wduplicatas
    Private DAOWduplicatas As NotaFiscal.DAO.WDuplicatas = New NotaFiscal.DAO.WDuplicatas
    Function consultasWDuplicatasPorNotaFiscal(ByVal NotaFiscal As Integer)
        Return DAOWduplicatas.ConsultarDuplicatasPorNotaFiscal(NotaFiscal)
    End Function
    Function ConsultarWDuplicatasPorCliente(ByVal Cliente As String, ByVal notafiscal As String)
        Return DAOWduplicatas.ConsultarDuplicatasPorCliente(Cliente, notafiscal)
    End Function
End Class
End Namespace
