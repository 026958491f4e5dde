' Looks up forms of payment by integer code or by description; both go to a DAO object created
' with the instance, and results come back as Object.
Namespace BLL
Public Class FormaPagto
    Private DAOFormaPagto As Global.NotaFiscal.DAO.FormaPagto = New Global.NotaFiscal.DAO.FormaPagto
    Function ConsultarFormaPagtoPorCódigo(ByVal código As Integer)
        Return DAOFormaPagto.ConsultarFormaPorCódigo(código)
    End Function
    Function ConsultarFormaPagtoPorDescrição(ByVal Nome As String)
        Return DAOFormaPagto.ConsultarFormaPagtoPorDescrição(Nome)
    End Function
End Class
End Namespace
