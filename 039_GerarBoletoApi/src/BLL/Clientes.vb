' Forwards customer lookups by code or by name to a DAO created from the given connection string,
' returning its results as Object.
Imports GerarBoletoApi.DTO.Clientes
Namespace BLL
Public Class Clientes
    ''' <summary>
    ''' Held as Object, so DAO calls bind late, at run time.
    ''' </summary>
    Private DAOclientes As Object
    Dim connectionString As String
    Public Sub New(conn As String)

        DAOclientes = New GerarBoletoApi.DAO.clientes(conn)
    End Sub
    Public Function ConsultarClientePorCódigo(CódigoDoCliente As String)
        Return DAOclientes.ConsultarClientePorCódigo(CódigoDoCliente)
    End Function
    Public Function ConsultarClientePorNome(CódigoDoCliente As String)
        Return DAOclientes.ConsultarClientePorNome(CódigoDoCliente)

    End Function
End Class
End Namespace
