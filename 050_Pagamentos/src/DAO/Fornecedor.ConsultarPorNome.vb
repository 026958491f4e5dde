Namespace DAO
''' <summary>
''' The rest of DAO.Fornecedor (DAO/Fornecedor.vb, after 048's): the
''' look-up by company name that BLL.Fornecedor calls.
''' </summary>
Partial Public Class Fornecedor

    Public Function ConsultarProdutoPorNome(ByVal nome As String)
        MySql = "select * from fornecedores  where forn_razao = ?"
        Return Consultar(MySql, If(nome, ""))
    End Function

End Class
End Namespace
