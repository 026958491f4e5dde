' Passes a client code to DAO.Telefone.consultarTelefonePorCódigo and returns the phone lookup
' result unchanged.
Namespace BLL
Public Class Telefone

    Private DAOTelefone As DAO.Telefone

    Sub New()
        DAOTelefone = New DAO.Telefone
    End Sub

    Public Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As String)

        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente)


    End Function

End Class
End Namespace
