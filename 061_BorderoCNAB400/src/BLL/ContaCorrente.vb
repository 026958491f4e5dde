' Passes account lookups and the remessa number update straight to one DAO.Contacorrente and
' returns its results unchanged; no checks happen here.
Namespace BLL
Public Class contacorrente
    Private DAOContaCorrente As New DAO.Contacorrente
    Public Function ConsultarContaCorrente(ByVal Conta As String)
        Return DAOContaCorrente.ConsultarcontaCorrente(Conta)
    End Function
    Public Function AtualizarRemessaContaCorrente(ByVal Conta As String, ByVal NumRemessa As String)
        Return DAOContaCorrente.AtualizarRemessaContaCorrente(Conta, NumRemessa)
    End Function
End Class
End Namespace
