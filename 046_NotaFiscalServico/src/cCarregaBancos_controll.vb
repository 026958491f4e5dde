''' <summary>
''' Loads a form's reference data through four data-access objects built in the constructor: company
''' rows, note positions, services and descriptions. Services and descriptions use separate
''' cServicos_DAO instances, and services are always requested with the fixed argument 0. No method
''' declares a return type, so each returns Object.
''' </summary>
Public Class cCarregaBancos_controll

    Private ConsultaEmpresa As cEmpresa_DAO
    Private ConsultaPosicaoNota As cPosicaoNota_DAO
    Private ConsultaServicosNota As cServicos_DAO
    Private ConsultaDiscriminacaoNota As cServicos_DAO

    Public Sub New()
        ConsultaEmpresa = New cEmpresa_DAO()
        ConsultaPosicaoNota = New cPosicaoNota_DAO()
        ConsultaServicosNota = New cServicos_DAO()
        ConsultaDiscriminacaoNota = New cServicos_DAO()
    End Sub

    Public Function CarregaDBEmpresa()
        Return ConsultaEmpresa.Select_Empresa()
    End Function

    Public Function CarregaPosicaoNota()
        Return ConsultaPosicaoNota.Busca_Posicao_Nota()
    End Function

    Public Function CarregaServicosNota()
        Return ConsultaServicosNota.BuscaCompleta_Servico(0)
    End Function

    Public Function CarregaDiscriminacaoNota()
        Return ConsultaDiscriminacaoNota.Busca_Discriminacao()
    End Function

End Class
