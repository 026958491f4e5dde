Namespace BLL
Public Class MatériaPrima
    Private DAOMatériaPrima As NotaFiscal.DAO.MatériaPrima = New NotaFiscal.DAO.MatériaPrima
    Function ConsultarMatériaPrimaPorCódigo(ByVal CódigoProduto As String)
        Return DAOMatériaPrima.ConsultarMátériaPrimaPorCódigo(CódigoProduto)
    End Function
End Class
End Namespace
