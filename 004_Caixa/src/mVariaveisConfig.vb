''' <summary>
''' Holds program-wide settings as public String fields of a module, readable and writable from any
''' code without qualification; each comma-separated list types every name as String, and each
''' starts as Nothing until assigned.
''' </summary>
Module mVariaveisConfig
    Public ImpressaoManualCFe, ImprimeCodBarras, PerguntarImprimirCFe As String
    Public ImpressoraFiscalUtl, VisualizarReimpressão, SelecionarImpressora As String
    Public VisualizaPedido As String
    Public PerguntarImprimirNaoFiscal, ImpressaoNaoFiscalDireta As String

    Public Cab1, Cab2, Cab3, Cab4, Cab5 As String

    Public SATEcfAtivo, ModuloSATutl As String
    Public VisualizaCupomSAT, ImpressaoAutoSAT, PerguntarSatAposReceber As String
    Public BaixaEstoqueCaixa As String

    Public TotalLinhasGrid As String
    Public TempoAtualizaPedidos As String

    Public MostraBaixados As String

End Module
