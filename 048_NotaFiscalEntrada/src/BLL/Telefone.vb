' Forwards a client code and a numeric code unchanged to one DAO.Telefone created in the
' constructor, and returns its untyped result.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Telefone

    Private DAOTelefone As DAO.Telefone

    Public Sub New()
        DAOTelefone = New DAO.Telefone
    End Sub

    Public Function ConsultarTelefonePorCódigo(CódigoDoCliente As String, Código As Integer)
        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente, Código)
    End Function

End Class
End Namespace
