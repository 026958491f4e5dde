' Fetches duplicatas either by fiscal-note number, taken as Integer, or by customer together with
' a note number passed as text; both go to one per-instance DAO object.
Namespace BLL
Public Class Wduplicatas
    Private DAOWduplicatas As Global.NotaFiscal.DAO.WDuplicatas = New Global.NotaFiscal.DAO.WDuplicatas
    Function consultasWDuplicatasPorNotaFiscal(ByVal NotaFiscal As Integer)
        Return DAOWduplicatas.ConsultarDuplicatasPorNotaFiscal(NotaFiscal)
    End Function
    Function ConsultarWDuplicatasPorCliente(ByVal Cliente As String, ByVal notafiscal As String)
        Return DAOWduplicatas.ConsultarDuplicatasPorCliente(Cliente, notafiscal)
    End Function
End Class
End Namespace
