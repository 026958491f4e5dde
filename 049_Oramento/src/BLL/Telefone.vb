' Passes a client code to a per-instance DAO.Telefone and returns its phone lookup result as
' Object.
Imports FreteCalcular


Namespace BLL
Public Class Telefone

    Private DAOTelefone As New DAO.Telefone

    Function ConsultarTelefonePorCódigo(CódigoDoCliente As String)
        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente)

    End Function
End Class
End Namespace
