' Passes a product code to a per-instance DAO.kit and returns its kit lookup result unchanged.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class Kit

    Private DAOKit As New DAO.kit

    Public Function ConsultarKitPorCódigo(CódigoProduto As String)
        Return DAOKit.ConsultarKitPorCóodigo(CódigoProduto)
    End Function

End Class
End Namespace
