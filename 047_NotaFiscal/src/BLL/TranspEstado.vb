Namespace BLL
Public Class TranspEstado
    Private DAOTransEstado As NotaFiscal.DAO.TranspEstado = New NotaFiscal.DAO.TranspEstado
    Function ConsultarTransportePorEstado(ByVal Estado As String)
        Return DAOTransEstado.ConsultarTransportePorEstado(Estado)
    End Function
End Class
End Namespace
