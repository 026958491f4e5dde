' Looks up an address by customer code together with a description, delegating entirely to a
' per-instance DAO object.
Namespace BLL
Public Class Endereços
    Private DAOEndereços As Global.NotaFiscal.DAO.Endereços = New Global.NotaFiscal.DAO.Endereços
    Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String, ByVal Descrição As String)
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, Descrição)
    End Function
End Class
End Namespace
