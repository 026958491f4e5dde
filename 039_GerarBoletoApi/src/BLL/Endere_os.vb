' Forwards address lookups, by code or description and scoped to a customer code, to a DAO built
' from the connection string.
Imports GerarBoletoApi.DTO.Clientes
Namespace BLL
Public Class Endereços
    Private DAOendereços As Object
    Dim connectionString As String
    Public Sub New(conn As String)

        DAOendereços = New GerarBoletoApi.DAO.Endereços(conn)
    End Sub
    Public Function ConsultarEndereçoPorCódigo(CódigoDoCliente As String, código As String)
        ' Late-bound; VB matches the name ignoring case.
        Return DAOendereços.consultarEndereçoPorCódigo(CódigoDoCliente, código)
    End Function
    Public Function ConsultarEndereçoPorDescrição(CódigoDoCliente As String, descrição As String)
        Return DAOendereços.consultarEndereçoPorDescrição(CódigoDoCliente, descrição)
    End Function
End Class
End Namespace
