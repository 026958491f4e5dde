' Passes raw SQL text to a DAO.Comando made in the constructor, either to execute it or to ask
' whether it finds a record.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Comando

    Dim DAOComando As DAO.Comando

    Public Sub New()

        DAOComando = New DAO.Comando()

    End Sub

    Public Function ExecutarComando(Instrução As String)
        Return DAOComando.ExecutarComando(Instrução)
    End Function

    Public Function ExecutarExisteRegistro(Instrução As String)
        Return DAOComando.ConsultarExisteRegistro(Instrução)
    End Function

End Class
End Namespace
