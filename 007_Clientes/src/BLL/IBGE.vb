' Looks up an IBGE record by municipality name and state code, passing both unchanged to DAO.IBGE.
Namespace BLL
Public Class IBGE
    Private DAOIbge As DAO.IBGE

    Public Sub New()
        DAOIbge = New DAO.IBGE

    End Sub

    Public Function ConsultarIbgePorNomeMunic(ByVal NomeMunic As String, ByVal UF As String)
        Return DAOIbge.ConsultarIbgePorNomeMunic(NomeMunic, UF)
    End Function
End Class
End Namespace
