' Forwards customer lookups unchanged to a DAO.CliTransp created with each instance, and adds no
' logic of its own.
Namespace BLL
Public Class clitransp

    Private DAOclitransp As DAO.CliTransp

    Sub New()
        DAOclitransp = New DAO.CliTransp
    End Sub

    Public Function ConsultarPorCliente(ByVal Códigocliente As String)
        Return DAOclitransp.ConsultarPorCliente(Códigocliente)
    End Function

End Class
End Namespace
