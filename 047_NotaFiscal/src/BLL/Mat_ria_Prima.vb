' Looks up a MatériaPrima record by product code, passing the code straight to a DAO object
' created with the instance.
Namespace BLL
Public Class MatériaPrima
    Private DAOMatériaPrima As Global.NotaFiscal.DAO.MatériaPrima = New Global.NotaFiscal.DAO.MatériaPrima
    Function ConsultarMatériaPrimaPorCódigo(ByVal CódigoProduto As String)
        Return DAOMatériaPrima.ConsultarMátériaPrimaPorCódigo(CódigoProduto)
    End Function
End Class
End Namespace
