Namespace BLL
Public Class Kit
    Private DAOKit As NotaFiscal.DAO.kit = New NotaFiscal.DAO.kit
    Function ConsultarKitPorCódigo(ByVal CódigoProduto As String)
        Return DAOKit.ConsultarKitPorCóodigo(CódigoProduto)
    End Function
End Class
End Namespace
