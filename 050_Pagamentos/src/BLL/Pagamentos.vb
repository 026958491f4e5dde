' Payment lookups and raw SQL execution for payments. Each lookup first assigns query text to
' MySql, then passes its own arguments, not that text, to the matching DAO Pagamentos method and
' returns the DAO's result. The three Executar methods hand a caller-built SQL string straight to
' the DAO, so its content and quoting are up to the caller.
Namespace BLL
Public Class Pagamentos
    Private DAOPagamentos As New Global.Pagamentos.DAO.Pagamentos

    Public Function consultarPagamentoPorCódigo(ByVal NumeroTitulo As String)
        MySql = "select * from pagamento_tributos where NumeroTitulo= '" & NumeroTitulo & " "
        Return DAOPagamentos.consultarPagamentoPorCódigo(NumeroTitulo)
    End Function

    Public Function consultarPagamentoPorDocumento(ByVal NumeroTitulo As String)
        MySql = "select * from pagamento where NumeroTitulo= '" & NumeroTitulo & " "
        Return DAOPagamentos.consultarPagamentoPorDocumento(NumeroTitulo)
    End Function

    Public Function consultarPagamentoPorCódigoFornecedor(ByVal NumeroTitulo As String, ByVal CodFornecedor As Long)
        MySql = "select * from pagamento_tributos where NumeroTitulo= '" & NumeroTitulo & "' and idfornecedor='" & CodFornecedor
        Return DAOPagamentos.consultarPagamentoPorCódigoFornecedor(NumeroTitulo, CodFornecedor)
    End Function

    Public Function consultarPagamentoPorCodBarras(ByVal CodBarras As String)
        MySql = "select * from pagamento where CodBarras= '" & CodBarras & "'"
        Return DAOPagamentos.consultarPagamentoPorCodBarras(CodBarras)
    End Function
    ''' <summary>
    ''' No As clause is given, so these functions return Object and callers must cast to whatever
    ''' the DAO returns.
    ''' </summary>
    Public Function ExecutarConsulta(ByVal sql As String)
        Return DAOPagamentos.ExecutarConsulta(sql)
    End Function
    Public Function ExecutarConsultaleitura(ByVal sql As String)
        Return DAOPagamentos.ExecutarconsultaLeitura(sql)
    End Function

    ''' <summary>
    ''' Despite the reading name, this delegates to the DAO's existence check, not its read method.
    ''' </summary>
    Public Function ExecutarConsultaleituraexiste(ByVal sql As String)
        Return DAOPagamentos.ExecutarConsultaExiste(sql)
    End Function
End Class
End Namespace
