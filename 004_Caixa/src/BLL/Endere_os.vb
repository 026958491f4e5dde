' Passes a client code and a Descrição unchanged to DAO.Endereços and returns its result.
Namespace BLL
Public Class Endereços
    Dim DAOEndereços As New DAO.Endereços
    Public Function ConsultarEndereçoPorCódigo(CódigoDoCliente As String, Descrição As String)
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, Descrição)
    End Function
End Class
End Namespace
