' Thin business-layer wrapper that builds a DAO.Recebimento from the given connection string and
' passes each title lookup straight to it, returning whatever it returns.
Namespace BLL
Public Class Recebimento
    ''' <summary>
    ''' Declared without a type, so it is Object and its calls are late-bound; the constructor must
    ''' set it before any lookup.
    ''' </summary>
    Private DAORecebimento
    Private connectionString As String


    Sub New(ByVal conn As String)
        DAORecebimento = New DAO.Recebimento(conn)

    End Sub
    Function ConsultarTítuloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)
        Return DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function
    Function ConsultarTítuloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NúmeroOrigem As String)
        Return DAORecebimento.ConsultarTituloPorNúmeroOrigem(CódigoDoCliente, NúmeroOrigem)
    End Function
    Function ConsultarTítuloPorNúmerobanco(ByVal CódigoDoCliente As Integer, ByVal NúmeroBanco As String)
        Return DAORecebimento.ConsultarTituloPorNúmeroBanco(CódigoDoCliente, NúmeroBanco)
    End Function

End Class
End Namespace
