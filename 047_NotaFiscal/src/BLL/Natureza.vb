' Looks up a Natureza by code or by description; each call forwards its single string argument to
' a DAO object held for the instance's lifetime and returns its result.
Namespace BLL
Public Class Natureza
    Private DAONatureza As Global.NotaFiscal.DAO.Natureza = New Global.NotaFiscal.DAO.Natureza
    Function ConsultarNaturezaPorCódigo(ByVal CódigoDaNatureza As String)
        Return DAONatureza.ConsultarNaturezaPorCódigo(CódigoDaNatureza)
    End Function
    Function ConsultarNaturezaPorDescrição(ByVal DescriçãoDaNatureza As String)
        Return DAONatureza.ConsultarNaturezaPorDescrição(DescriçãoDaNatureza)
    End Function
End Class
End Namespace
