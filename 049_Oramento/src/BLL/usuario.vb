' Delegates user lookups by Integer code or by name to a DAO.Usuario instance, which is held in
' the field named DAOFormaPagto.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class usuario

    Private DAOFormaPagto As New DAO.Usuario

    Public Function ConsultarUsuarioPorCódigo(código As Integer)
        Return DAOFormaPagto.ConsultarUsuarioPorCódigo(código)
    End Function
    Public Function ConsultarUsuarioPorNome(Nome As String)
        Return DAOFormaPagto.ConsultarUsuarioPorNome(Nome)
    End Function
End Class
End Namespace
