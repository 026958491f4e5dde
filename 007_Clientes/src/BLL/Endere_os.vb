' Forwards address lookups, by client or by client plus address code, to a DAO.Endereços instance.
Namespace BLL
Public Class Endereços
    Private DAOEndereços As DAO.Endereços

    Public Sub New()
        DAOEndereços = New DAO.Endereços

    End Sub

    Public Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String, ByVal código As Integer)
        ' CStr passes the code on as text, for example 12 as "12".
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, CStr(código))
    End Function

    Public Function ConsultarEndereçosPorcliente(ByVal CódigoDoCliente As String)
        Return DAOEndereços.consultarEndereçosPorCliente(CódigoDoCliente)
    End Function
End Class
End Namespace
