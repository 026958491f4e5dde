' Forwards an ncm and estado pair to DAO.Syneza and returns its Mva lookup result unchanged.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class Syneza

    Private DAOSyneza As New DAO.Syneza

    Public Function ConsultarMvaPorNCM(ncm As String, estado As String)
        Return DAOSyneza.ConsultarMvaPorNCM(ncm, estado)
    End Function

End Class
End Namespace
