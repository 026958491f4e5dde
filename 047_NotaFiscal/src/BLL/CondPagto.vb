' Looks up a Condição by code or by description through a DAO object owned by each instance,
' returning the DAO's result untyped as Object.
Namespace BLL
Public Class CondPagto
    Private DAOCondPagto As Global.NotaFiscal.DAO.CondPagto = New Global.NotaFiscal.DAO.CondPagto
    Function ConsultarCondiçãoPorCódigo(ByVal Código As String)
        Return DAOCondPagto.ConsultarCondiçãoPorCódigo(Código)
    End Function
    Function ConsultarCondiçãoPorDescrição(ByVal Descrição As String)
        Return DAOCondPagto.ConsultarCondiçãoPorDescrição(Descrição)
    End Function
End Class
End Namespace
