' Retrieves occurrences recorded for a fiscal note, either for the note alone or narrowed to one
' event, by forwarding both arguments to a per-instance DAO object; results come back untyped.
Namespace BLL
Public Class OcorrenciasNfe
    Private DaoOcorrenciasNfe As Global.NotaFiscal.DAO.OcorrenciasNfe = New Global.NotaFiscal.DAO.OcorrenciasNfe
    Function ConsultarOcorrenciaPorNotaFiscal(ByVal NotaFiscal As String)
        Return DaoOcorrenciasNfe.ConsultarOcorrenciaNúmeroDaNota(NotaFiscal)
    End Function
    Function ConsultarOcorrenciaPorNotaEvento(ByVal NotaFiscal As String, ByVal Evento As String)
        Return DaoOcorrenciasNfe.ConsultarOcorrenciaNúmeroDaNotaEvento(NotaFiscal, Evento)
    End Function
End Class
End Namespace
