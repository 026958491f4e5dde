' Finds a status by its description through a DAO.Situação instance built in the constructor.
Namespace BLL
Public Class Situação

    Private DAOSituação As DAO.Situação

    Public Sub New()
        DAOSituação = New DAO.Situação

    End Sub

    Public Function ConsultarsituaçãoPOrDescrição(ByVal Descrição As String)
        Return DAOSituação.ConsultarSituaçãoPorDescrição(Descrição)

    End Function

End Class
End Namespace
