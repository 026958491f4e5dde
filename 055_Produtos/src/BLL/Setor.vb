' Looks up sectors by code or by name, passing each argument unchanged to a data-access Setores
' object.
Namespace BLL
Public Class Setor
    Dim DAOSetor As New Global.Produtos.DAO.Setores
    Public Function ConsultarSetorPorCódigo(código As String)
        Return DAOSetor.ConsultarSetorPorCódigo(código)
    End Function
    Public Function ConsultarSetorPorNome(Nome As String)
        Return DAOSetor.ConsultarSetorPorNome(Nome)
    End Function
End Class
End Namespace
