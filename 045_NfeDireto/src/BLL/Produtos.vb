' Finds the first product whose estoque_codigo equals the code, or Nothing.
Namespace BLL
Public Class Produtos
    Function ConsultarProdutoPorCódigo(ByVal Código As String) As Model.Produtos
        Return LerUm(Of Model.Produtos)(ConnectionString, "select * from produtos where estoque_codigo = ?", "", Código)
    End Function
End Class
End Namespace
