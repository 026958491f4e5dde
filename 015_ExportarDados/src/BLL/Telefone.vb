' Fetches a customer's phone by customer code and numeric phone code through DAO.Telefone.
Namespace BLL
Public Class Telefone
    Private DAOTelefone As New DAO.Telefone

    Public Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As String, ByVal Código As Integer)
        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente, Código)
    End Function
End Class
End Namespace
