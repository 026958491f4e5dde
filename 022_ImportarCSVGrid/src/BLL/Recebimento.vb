' Looks up a receivable title by its bank number through DAO.Recebimento and returns the DAO's
' result unchanged.
Namespace BLL
Public Class Recebimento
    Private DAORecebimento As New DAO.Recebimento

    Public Function ConsultarTítuloPorNúmerobanco(ByVal NúmeroBanco As String)

        Dim dados = DAORecebimento.ConsultarTituloPorNúmeroBanco(NúmeroBanco)

        Return dados

    End Function
End Class
End Namespace
