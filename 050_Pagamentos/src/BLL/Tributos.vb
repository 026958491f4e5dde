' Tax payment records keyed by title number and supplier id. Each method assigns query text to
' MySql, then returns what DAO Tributos yields for those two values.
Namespace BLL
Public Class Tributos

    Private DAOTributos As New Global.Pagamentos.DAO.Tributos

    Public Function consultarTributoPorCódigo(ByVal NumeroTitulo As String, ByVal IdFornecedor As Long)
        ' The title number is quoted as text while IdFornecedor is appended bare, so 123 and 45
        ' give NumeroTitulo= '123' and IdFornecedor =45.
        MySql = "select * from pagamento_tributos where NumeroTitulo= '" & NumeroTitulo & "' and IdFornecedor =" & IdFornecedor
        Return DAOTributos.consultarTributoPorCódigo(NumeroTitulo, IdFornecedor)
    End Function
    Public Function IncluirTributoDARF(ByVal NumeroTitulo As String, ByVal IdFornecedor As Long)
        MySql = " insert into pagamento_tributos( where NumeroTitulo= '" & NumeroTitulo & "' and IdFornecedor =" & IdFornecedor
        Return DAOTributos.consultarTributoPorCódigo(NumeroTitulo, IdFornecedor)
    End Function

End Class
End Namespace
