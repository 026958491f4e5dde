' Forwards state lookups by abbreviation unchanged to a DAO.Estados created with each instance.
Namespace BLL
Public Class Estados

    Private DAOEstados As DAO.Estados

    Sub New()
        DAOEstados = New DAO.Estados
    End Sub

    Public Function ConsultarEstadoPorsigla(ByVal SigladoEstado As String)
        Return DAOEstados.ConsultarEstadoPorSigla(SigladoEstado)
    End Function

End Class
End Namespace
