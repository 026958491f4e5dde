' Forwards lookups by integer code unchanged to a DAO.Transporte created with each instance.
Namespace BLL
Public Class Transporte

    Private DAOTransporte As DAO.Transporte

    Sub New()
        DAOTransporte = New DAO.Transporte
    End Sub

    Public Function ConsultarTransportePorCódigo(ByVal código As Integer)
        Return DAOTransporte.ConsultarTransportePorCódigo(código)
    End Function

End Class
End Namespace
