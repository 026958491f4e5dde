' Looks up users by integer code or by name through the DAO.Usuario instance held in the field
' DAOFormaPagto.
Namespace BLL
Public Class usuario
    Dim DAOFormaPagto As New DAO.Usuario
    Public Function ConsultarUsuarioPorCódigo(código As Integer)
        Return DAOFormaPagto.ConsultarUsuarioPorCódigo(código)
    End Function
    Public Function ConsultarUsuarioPorNome(Nome As String)
        Return DAOFormaPagto.ConsultarUsuarioPorNome(Nome)
    End Function

End Class
End Namespace
