' Business-layer wrapper that creates a DAO.clientes once and forwards customer lookups by CNPJ to
' it.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Clientes

    Dim DAOClientes As DAO.clientes

    Public Sub New()

        DAOClientes = New DAO.clientes()

    End Sub

    Public Function ConsultarClientePorCNPJ(CNPJ As String)
        Return DAOClientes.consultarClientePorCNPJ(CNPJ)
    End Function

End Class
End Namespace
