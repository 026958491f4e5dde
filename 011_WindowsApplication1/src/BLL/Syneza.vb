' Passes the ncm and estado pair to DAO.Syneza.ConsultarMvaPorNCM and returns that result
' untouched, as Object.
Namespace BLL
Public Class Syneza
    Private DAOSyneza As DAO.Syneza

    Public Sub New()
        DAOSyneza = New DAO.Syneza
    End Sub

    Public Function ConsultarMvaPorNCM(ByVal ncm As String, ByVal estado As String)
        Return DAOSyneza.ConsultarMvaPorNCM(ncm, estado)
    End Function
End Class
End Namespace
