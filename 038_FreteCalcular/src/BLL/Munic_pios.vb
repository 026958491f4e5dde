' Forwards lookups by state abbreviation and city name unchanged to a DAO.Municípios created with
' each instance.
Namespace BLL
Public Class municípios

    Private DAOmunicípios As DAO.Municípios

    Sub New()
        DAOmunicípios = New DAO.Municípios
    End Sub

    Public Function ConsultarEstadoCidade(ByVal SiglaDoEstado As String, ByVal Cidade As String)
        Return DAOmunicípios.ConsultarEstadoCidade(SiglaDoEstado, Cidade)
    End Function

End Class
End Namespace
