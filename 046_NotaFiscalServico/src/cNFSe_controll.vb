' Acts as a thin controller that forwards each service-invoice request to a collaborator: the DAO
' for storage, separate objects for sending and cancelling, and one for PDF printing. Each
' controller instance creates its own collaborators.
Imports NotaFiscalServico.Model

Public Class cNFSe_controll
    ''' <summary>
    ''' These collaborators are created along with each controller, so two controllers share no
    ''' state through them.
    ''' </summary>
    Dim workNFSe As New cNotaServico_DAO
    Dim enviaNota As New cEnviaLoteRPS_NFSe
    Dim cancelaNota As New cCancelaRPS_NFSe
    Dim impressaoNFSe As New cImpressaoNFSe

    Public Function ConsultaDgvCliente(ByVal filtro As String) As DataTable
        Return Me.workNFSe.BuscaNotasServicoGrid(filtro)
    End Function

    Friend Sub InsereNFSeDB()
        workNFSe.AdicionaNotaNoDB()
    End Sub
    ''' <summary>
    ''' With no declared type, the parameter is passed as Object to the sending call.
    ''' </summary>
    Friend Sub enviaNFSe(ByVal numNFSe)
        Me.enviaNota.recebeSolicitacaodeEnvio(numNFSe)
    End Sub

    Friend Sub cancelaNFSe(ByVal numNFSe)
        Me.cancelaNota.cancelaNFSe(numNFSe)
    End Sub

    Friend Sub atualizaNFSe(ByVal status As String, ByVal numNota As String, Optional ByVal codVerificacao As String = "")
        Me.workNFSe.AtualizaNFSe(status, numNota, codVerificacao)
    End Sub

    Friend Sub atualizaNFSeTransmitida(ByVal status As String, ByVal numNota As String, ByVal codVerificacao As String, ByVal dataHoraEnvio As String)
        Me.workNFSe.AtualizaNFSeTransmitida(status, numNota, codVerificacao, dataHoraEnvio)
    End Sub

    Friend Sub ExcluiNFSe(ByVal numNota As List(Of String))
        Me.workNFSe.ExcluiNFSe(numNota)
    End Sub

    Friend Sub impNFSe(ByVal numNFSe As String)
        impressaoNFSe.GeraPDF(numNFSe)
    End Sub

    ''' <summary>
    ''' CType raises an exception if the DAO returns an object of a different type; a Nothing result
    ''' passes through unchanged.
    ''' </summary>
    Friend Function buscaDadosNFSe(ByVal numNota) As cNotaServico_Variaveis
        Dim nota As cNotaServico_Variaveis
        nota = CType(workNFSe.Busca_NotasServico(numNota), cNotaServico_Variaveis)
        Return nota
    End Function

End Class
