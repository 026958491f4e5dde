' Supplier lookups by numeric code, by CNPJ text or by name. Each is forwarded unchanged to the
' single DAO Fornecedor held by the instance.
Namespace BLL
Public Class Fornecedor
    Private DAOCFornecedor As New Global.Pagamentos.DAO.Fornecedor

    ''' <summary>
    ''' The code is typed Double and passed on as is, so integer codes from callers are widened
    ''' rather than rejected.
    ''' </summary>
    Public Function ConsultarFornecedorPorCódigo(ByVal Código As Double)
        Return DAOCFornecedor.ConsultarFornecedorPorCódigo(Código)
    End Function

    Public Function ConsultarProdutoPorCNPJ(ByVal CNPJ As String)
        Return DAOCFornecedor.ConsultarProdutoPorCNPJ(CNPJ)
    End Function

    Public Function ConsultarProdutoPornome(ByVal nome As String)
        Return DAOCFornecedor.ConsultarProdutoPorNome(nome)
    End Function

End Class
End Namespace
