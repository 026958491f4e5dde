' Fetches retira records for an order number by forwarding it to DAO.retira.consultarPorPedido.
Namespace BLL
Public Class Retira

    Private DAORetira As DAO.retira


    Sub New()

        DAORetira = New DAO.retira


    End Sub


    Public Function ConsultarRetiraPorPedido(ByVal NumPedido As String)

        Return DAORetira.consultarPorPedido(NumPedido)


    End Function

End Class
End Namespace
