Namespace BLL
Public Class IBGE
    Private DAOIbge As Global.NotaFiscal.DAO.IBGE = New Global.NotaFiscal.DAO.IBGE
    Function ConsultarIbgePorNomeMunic(ByVal NomeMunic As String, ByVal UF As String)
        Return DAOIbge.ConsultarIbgePorNomeMunic(NomeMunic, UF)
    End Function
End Class
End Namespace
