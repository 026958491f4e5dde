' Relays raw SQL text to DAO Comando, either to run a statement and report success or to ask
' whether a query returns any row.
Namespace BLL
Public Class Comando
    Private DAOComando As Global.NotaFiscal.DAO.Comando = New Global.NotaFiscal.DAO.Comando
    Function ExecutarComando(ByVal Instrução As String)
        Return DAOComando.ExecutarComando(Instrução)
    End Function
    Function ExecutarExisteRegistro(ByVal Instrução As String)
        Return DAOComando.ConsultarExisteRegistro(Instrução)
    End Function
End Class
End Namespace
