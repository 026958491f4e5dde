' Forwards lookups by state abbreviation and city name unchanged to a DAO.MunicípiosRodomax
' created with each instance.
Namespace BLL
Public Class municípiosRodomax

    Private DAOmunicípiosRodomax As DAO.MunicípiosRodomax

    Sub New()
        DAOmunicípiosRodomax = New DAO.MunicípiosRodomax
    End Sub

    Public Function ConsultarEstadoCidade(ByVal SiglaDoEstado As String, ByVal Cidade As String)
        Return DAOmunicípiosRodomax.ConsultarEstadoCidade(SiglaDoEstado, Cidade)
    End Function

End Class
End Namespace
