' Forwards Documento to a DAO.Caixa and returns its result unchanged.
Namespace BLL
Public Class Caixa
    Dim DAOCaixa As New DAO.Caixa
    Public Function ConsultarcaixaPorDocumento(Documento As String)
        Return DAOCaixa.ConsultarCaixaPorDocumento(Documento)
    End Function
End Class
End Namespace
