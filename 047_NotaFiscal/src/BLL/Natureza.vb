Namespace BLL
Public Class Natureza
    Private DAONatureza As NotaFiscal.DAO.Natureza = New NotaFiscal.DAO.Natureza
    Function ConsultarNaturezaPorCódigo(ByVal CódigoDaNatureza As String)
        Return DAONatureza.ConsultarNaturezaPorCódigo(CódigoDaNatureza)
    End Function
    Function ConsultarNaturezaPorDescrição(ByVal DescriçãoDaNatureza As String)
        Return DAONatureza.ConsultarNaturezaPorDescrição(DescriçãoDaNatureza)
    End Function
End Class
End Namespace
