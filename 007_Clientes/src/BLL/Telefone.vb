' Forwards phone lookups to DAO.Telefone, either by client or by client plus an integer phone
' code.
Namespace BLL
Public Class Telefone
    Private DAOTelefone As DAO.Telefone

    Public Sub New()
        DAOTelefone = New DAO.Telefone

    End Sub

    Public Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As String, ByVal Código As Integer)
        ' Unlike the address lookup, this passes the integer code on without converting it to
        ' text.
        Return DAOTelefone.consultarTelefonePorCódigo(CódigoDoCliente, Código)
    End Function

    Public Function ConsultarTelefonesPorCliente(ByVal CódigoDoCliente As String)
        Return DAOTelefone.consultarTelefonesPorcliente(CódigoDoCliente)
    End Function
End Class
End Namespace
