' Fetches a service record by integer code through a per-controller DAO, casting the result to
' cServicos_Variaveis.
Imports NotaFiscalServico.Model

Public Class cServicos_controll
    Dim workServico As New cServicos_DAO

    Friend Function BuscaServicos(ByVal codServ As Integer) As cServicos_Variaveis
        Dim servicos As cServicos_Variaveis
        servicos = CType(workServico.Bausca_Servico(codServ), cServicos_Variaveis)
        Return servicos
    End Function
End Class
