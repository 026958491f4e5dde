' Looks up a current account by number and check digit through DAO.ContaCorrente, returning its
' result untouched.
Imports DAO = Recebimentos.DAO

Namespace BLL
Public Class ContaCorrente
    Dim DAOContaCorrente As New DAO.ContaCorrente

    Function ConsultarPorDocumento(ContaCorrente As String, digito As String)
        Return DAOContaCorrente.ConsultarPorConta(ContaCorrente, digito)
    End Function

End Class
End Namespace
