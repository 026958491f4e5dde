Namespace BLL
Public Class Seguimento
    Private DAOSeguimento As NotaFiscal.DAO.Seguimento = New NotaFiscal.DAO.Seguimento
    Function ConsultarSeguimentoPoCódigo(ByVal código As Integer)
        Return DAOSeguimento.ConsultarSeguimentoPorCódigo(código)
    End Function
    Function ConsultarSeguimentoPorDescrição(ByVal Descrição As String)
        Return DAOSeguimento.ConsultarSeguimentoPorDescrição(Descrição)
    End Function
End Class
End Namespace
