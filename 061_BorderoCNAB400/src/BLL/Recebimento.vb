' Takes the client code as an Integer and the title number as text, and forwards both to
' DAO.Recebimento.
Namespace BLL
Public Class Recebimento
    Private DAORecebimento As New DAO.Recebimento
    Public Function ConsultarTítuloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)
        Return DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function
End Class
End Namespace
