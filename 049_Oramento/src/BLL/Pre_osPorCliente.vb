' Delegates price lookups for a client, either all of them or narrowed to one product code, to a
' DAO.PreçosPorCliente owned by the instance.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class PreçosPorCliente

    Private DAOPreçosPorCliente As New DAO.PreçosPorCliente

    ''' <summary>
    ''' The client code is an Integer here, while Clientes and Telefone take client codes as String.
    ''' </summary>
    Public Function ConsultarPreçoPorCódigoCliente(codigocliente As Integer)
        Return DAOPreçosPorCliente.ConsultarPreçoPorCódigoCliente(codigocliente)
    End Function
    Public Function ConsultarPreçoPorCódigoClienteProduto(codigocliente As Integer, códigoProduto As String)
        Return DAOPreçosPorCliente.ConsultarPreçoPorCódigoClienteProduto(codigocliente, códigoProduto)
    End Function
End Class
End Namespace
