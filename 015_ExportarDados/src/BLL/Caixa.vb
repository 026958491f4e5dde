' Passes a month number straight to the caixa DAO query and returns its result unchanged.
Namespace BLL
Public Class caixa
    Private DAOCaixa As New DAO.caixa

    Public Function ConsultarcaixaporMês(ByVal Mês As Integer)
        Return DAOCaixa.ConsultarcaixaporMês(Mês)
    End Function
End Class
End Namespace
