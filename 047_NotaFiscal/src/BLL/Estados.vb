' Finds a state record by its abbreviation or by its name, delegating to a DAO object created with
' each instance and returning its result unchanged.
Namespace BLL
Public Class Estados
    Private DAOEstados As Global.NotaFiscal.DAO.Estados = New Global.NotaFiscal.DAO.Estados
    Function ConsultarEstadoPorsigla(ByVal SigladoEstado As String)
        Return DAOEstados.ConsultarEstadoPorSigla(SigladoEstado)
    End Function
    Function ConsultarEstadoPorDescrição(ByVal NomedoEstado As String)
        Return DAOEstados.ConsultarEstadoPorDescrição(NomedoEstado)
    End Function
End Class
End Namespace
