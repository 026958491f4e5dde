' Looks up a Syneza entry by code or by its classification description, forwarding the string to a
' per-instance DAO object and returning whatever it yields.
Namespace BLL
Public Class Syneza
    Private DAOSyneza As Global.NotaFiscal.DAO.Syneza = New Global.NotaFiscal.DAO.Syneza
    Function ConsultarSynezaPorCódigo(ByVal CódigoSyneza As String)
        Return DAOSyneza.ConsultarSynezaPorCódigo(CódigoSyneza)
    End Function
    Function ConsultarSynezaPorDescrição(ByVal DescriçãoDaClassificação As String)
        Return DAOSyneza.ConsultarSynezaPorDescrição(DescriçãoDaClassificação)
    End Function
End Class
End Namespace
