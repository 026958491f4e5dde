' Forwards title lookups to DAO.Recebimento. Each lookup takes an Int32 client code plus either
' the title number or its origin number, both passed as text.
Namespace BLL
Public Class Recebimento
    Private DAORecebimento As DAO.Recebimento

    Public Sub New()
        DAORecebimento = New DAO.Recebimento

    End Sub

    Public Function ConsultarTítuloPorNúmero(ByVal CódigoDoCliente As Int32, ByVal NúmeroDoTítulo As String)
        Return DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function

    Public Function ConsultarTítuloPorNúmeroOrigem(ByVal CódigoDoCliente As Int32, ByVal NúmeroOrigem As String)
        Return DAORecebimento.ConsultarTituloPorNúmeroOrigem(CódigoDoCliente, NúmeroOrigem)
    End Function

End Class
End Namespace
