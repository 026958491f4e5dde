' Looks up an invoice by its number, passed as text to a DAO.Fatura created in the constructor.
Namespace BLL
Public Class Fatura
    Private DAOFaturas As DAO.Fatura

    Public Sub New()
        DAOFaturas = New DAO.Fatura

    End Sub

    Public Function ConsultarFaturaPorNúmero(ByVal NúmeroDaFatura As String)
        Return DAOFaturas.consultarFaturaPorNúmero(NúmeroDaFatura)
    End Function


End Class
End Namespace
