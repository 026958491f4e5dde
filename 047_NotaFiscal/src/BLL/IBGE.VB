Namespace BLL
Public Class IBGE
    Private DAOIbge As NotaFiscal.DAO.IBGE = New NotaFiscal.DAO.IBGE
    Function ConsultarIbgePorNomeMunic(ByVal NomeMunic As String, ByVal UF As String)
        Return DAOIbge.ConsultarIbgePorNomeMunic(NomeMunic, UF)
    End Function
End Class
End Namespace
