' Thin business-layer wrapper over DAO.Caixa. Each Consultar method passes its date, document or
' receipt argument unchanged to the matching DAO query. No return type is declared, so each
' returns the DAO result as Object.
Namespace BLL
Public Class Caixa
    Dim DAOCaixa As New DAO.Caixa
    Public Function ConsultarcaixaPorData(data As String)
        Return DAOCaixa.ConsultarCaixaPorData(data)
    End Function

    Public Function ConsultarcaixaPorDocumento(Documento As String)
        Return DAOCaixa.ConsultarCaixaPorDocumento(Documento)
    End Function

    Public Function ConsultarCaixaPorLote(Data As Date)
        Return DAOCaixa.ConsultarCaixaPorLote(Data)
    End Function

    Public Function ConsultarCaixaPorRecebimento(Data As String)
        Return DAOCaixa.ConsultarCaixaPorRecebimento(Data)
    End Function
End Class
End Namespace
