Namespace BLL
Public Class Retira

    Private DAORetira As New DAO.Retira

    ''' <summary>The pickup items of an order (List(Of Model.Retira)), or Nothing when it has none.</summary>
    Public Function ConsultarRetiraporPedido(ByVal NumPedido As String)
        Return DAORetira.ConsultarPorPedido(NumPedido)
    End Function

    ''' <summary>A customer's pickup items that meet the conditions the caller appends (" and ..."), or Nothing.</summary>
    Public Function ConsultarRetiraPorPeríodo(ByVal Cliente As String, ByVal Condições As String)
        Return DAORetira.ConsultarPorPeríodo(Cliente, Condições)
    End Function

End Class
End Namespace
