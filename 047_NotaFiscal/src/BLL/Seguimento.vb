' Looks up a Seguimento by integer code or by description text, delegating each call to a DAO
' object created with the instance and returning its result.
Namespace BLL
Public Class Seguimento
    Private DAOSeguimento As Global.NotaFiscal.DAO.Seguimento = New Global.NotaFiscal.DAO.Seguimento
    Function ConsultarSeguimentoPoCódigo(ByVal código As Integer)
        Return DAOSeguimento.ConsultarSeguimentoPorCódigo(código)
    End Function
    Function ConsultarSeguimentoPorDescrição(ByVal Descrição As String)
        Return DAOSeguimento.ConsultarSeguimentoPorDescrição(Descrição)
    End Function
End Class
End Namespace
