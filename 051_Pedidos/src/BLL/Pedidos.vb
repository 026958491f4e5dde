' Business-layer façade for orders: each method hands its arguments unchanged to one shared
' DAO.Pedidos instance created in the constructor and returns that call's result. Only
' ConsultarPedido declares a typed return, List(Of Model.Pedidos); the others return Object. Order
' numbers and dates arrive as strings, so any parsing or format checks happen in the data layer.
Imports Pedidos.Model


Namespace BLL
Public Class Pedidos


    Private DAOPedidos As DAO.Pedidos

    Sub New()

        DAOPedidos = New DAO.Pedidos


    End Sub


    Public Function ConsultarPedido(ByVal NúmeroDoPedido As String) As List(Of Model.Pedidos)

        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)


    End Function

    Public Function ConsultarPedidoItens(ByVal NúmeroDoPedido As String)

        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)

    End Function

    Public Function ConsultarPedidoItensPorProduto(ByVal NúmeroDoPedido As String, produto As String)

        Return DAOPedidos.ConsultarPedidoItensPorProduto(NúmeroDoPedido, produto)

    End Function



    Public Function ConsultarPedidoSeuPedido(ByVal NúmeroDoPedido As String)

        Return DAOPedidos.ConsultarPedidoseupedido(NúmeroDoPedido)

    End Function


    Public Function ConsultarPedidoordemCompra(ByVal NúmeroDoPedido As String)

        Return DAOPedidos.ConsultarPedidoOrdemCompra(NúmeroDoPedido)

    End Function

    Public Function ConsultarPedidoComanda(ByVal NumComanda As String)

        Return DAOPedidos.ConsultarPedidoComanda(NumComanda)

    End Function

    ' função que trará a minha consulta Simples da DAO


    Public Function ConsultarListaDePedidosPorData(ByVal DataInicial As String, ByVal DataFinal As String, ByVal filtro As String)

        ' Start, end and free filter text are passed in that order, so swapping start and end here
        ' would swap them in the query.
        Return DAOPedidos.ConsultarListaDePedidosPorData(DataInicial, DataFinal, filtro)

    End Function

    Public Function ConsultarListaDePedidosPorNúmero(ByVal PedidoInicial As String, ByVal PedidoFinal As String, ByVal filtro As String)

        Return DAOPedidos.ConsultarListaDePedidosPorNúmero(PedidoInicial, PedidoFinal, filtro)

    End Function


    ''' <summary>
    ''' Takes a complete SQL statement rather than order fields; the text reaches
    ''' DAOPedidos.AtualizarPedido exactly as given.
    ''' </summary>
    Public Function AtualizarPedido(Mysql As String)


        Return DAOPedidos.AtualizarPedido(Mysql)

    End Function
End Class
End Namespace
