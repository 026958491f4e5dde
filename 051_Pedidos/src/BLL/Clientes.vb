Namespace BLL
Public Class Clientes

    ' nesta camada teremos a regra de negócio.

    Private DAOClientes As DAO.clientes

    Sub New()

        DAOClientes = New DAO.clientes

    End Sub

    ''' <summary>
    ''' No return type, so callers receive Object and must cast.
    ''' </summary>
    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)


    End Function

    ''' <summary>
    ''' Whatever text is given goes to consultarClientePorNome as is.
    ''' </summary>
    Public Function ConsultarClientePorNome(ByVal CódigoDoCliente As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOClientes.consultarClientePorNome(CódigoDoCliente)


    End Function


End Class
End Namespace
