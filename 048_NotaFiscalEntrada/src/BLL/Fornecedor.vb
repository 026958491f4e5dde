' Forwards a supplier lookup by numeric code (a Double) to a DAO.Fornecedor created in the
' constructor.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Fornecedor

    Dim DAOFornecedor As DAO.Fornecedor

    Public Sub New()

        DAOFornecedor = New DAO.Fornecedor()

    End Sub

    Public Function ConsultarFornecedorPorCódigo(Código As Double)
        Return DAOFornecedor.ConsultarFornecedorPorCódigo(Código)
    End Function

End Class
End Namespace
