Namespace BLL
Public Class Endereços
    Private DAOEndereços As NotaFiscal.DAO.Endereços = New NotaFiscal.DAO.Endereços
    Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String, ByVal Descrição As String)
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, Descrição)
    End Function
End Class
End Namespace
