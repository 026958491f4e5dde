' Looks up a product's kit by product code through a DAO object created with each instance.
Namespace BLL
Public Class Kit
    Private DAOKit As Global.NotaFiscal.DAO.kit = New Global.NotaFiscal.DAO.kit
    Function ConsultarKitPorCódigo(ByVal CódigoProduto As String)
        Return DAOKit.ConsultarKitPorCóodigo(CódigoProduto)
    End Function
End Class
End Namespace
