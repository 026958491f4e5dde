' Forwards product-line lookups by code or by name, unchanged, to the DAO.Linha object each
' instance creates.
Namespace BLL
Public Class Linhas
    Dim DAOLinha As New Global.Produtos.DAO.Linha
    Public Function ConsultarLinhaPorCódigo(código As String)
        Return DAOLinha.ConsultarLinhaPorCódigo(código)
    End Function
    Public Function ConsultarLinhaPorNome(Nome As String)
        Return DAOLinha.ConsultarLinhaPorNome(Nome)
    End Function
End Class
End Namespace
