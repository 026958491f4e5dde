' Lists the occurrences of one event type for a note, ordered by contador, from the
' ConnectionStringNfe database; none gives Nothing.
Namespace BLL
Public Class OcorrenciasNfe
    Function ConsultarOcorrenciaPorNotaEvento(ByVal NotaFiscal As String, ByVal Evento As String) As List(Of Model.OcorrenciasNfe)
        Return Ler(Of Model.OcorrenciasNfe)(ConnectionStringNfe, "select * from Ocorrencias where númerodanota = ? and TipoEvento = ? order by contador", "", NotaFiscal, Evento)
    End Function
End Class
End Namespace
