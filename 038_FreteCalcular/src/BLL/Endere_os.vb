' Forwards address lookups by customer and address code unchanged to a DAO.Endereços created with
' each instance.
Namespace BLL
Public Class Endereços

    Private DAOEndereços As DAO.Endereços

    Sub New()
        DAOEndereços = New DAO.Endereços
    End Sub

    Public Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String, ByVal código As String)
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, código)
    End Function

End Class
End Namespace
