' Finds transport entries for a given state by forwarding the state string to a per-instance DAO
' object.
Namespace BLL
Public Class TranspEstado
    Private DAOTransEstado As Global.NotaFiscal.DAO.TranspEstado = New Global.NotaFiscal.DAO.TranspEstado
    Function ConsultarTransportePorEstado(ByVal Estado As String)
        Return DAOTransEstado.ConsultarTransportePorEstado(Estado)
    End Function
End Class
End Namespace
