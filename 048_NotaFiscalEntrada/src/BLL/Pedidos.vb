' Runs whatever query text the caller builds through a DAO.Pedidos created once in the
' constructor.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Pedidos

    Dim DAOPedidos As DAO.Pedidos

    Public Sub New()

        DAOPedidos = New DAO.Pedidos()

    End Sub

    Public Function ExecutarConsulta(Mysql As String)
        Return DAOPedidos.ExecutarConsulta(Mysql)
    End Function

End Class
End Namespace
