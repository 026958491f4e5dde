' Looks up SAT order records by order number, by nCFe number or by key, each through
' DAO.PedidosSAT. Before delegating, each method assigns a matching select text to the shared
' MySql variable.
Namespace BLL
Public Class PedidosSAT
    Dim DAOPedidosSAT As New DAO.PedidosSAT
    Public Function ConsultarPorPedido(NúmeroDoPedido As Double)
        MySql = "select * from pedidossat where pedido= " & NúmeroDoPedido

        Return DAOPedidosSAT.ConsultarPorPedido(NúmeroDoPedido)
    End Function

    Public Function ConsultarPorCFe(nCFE As Double)
        MySql = "select * from pedidossat where nCfe= " & nCFE
        Return DAOPedidosSAT.ConsultarPorCFe(nCFE)

    End Function

    Public Function ConsultarPorChave(Chave As String)
        ' Single quotes in Chave are doubled so the key stays one SQL string literal.
        MySql = "select * from pedidossat where chave= '" & Replace(Chave, "'", "''") & "'"
        Return DAOPedidosSAT.ConsultarPorChave(Chave)
    End Function
End Class
End Namespace
