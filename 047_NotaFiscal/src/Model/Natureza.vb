' Nature of operation, whose flags decide which taxes LerItensDoPedido computes. CalcularIcms and
' CalcularIPI are strings compared with "True", and IcmsSobreIPI is compared with "S"; the later
' fields are real Booleans.
Namespace Model
Public Class Natureza
    Public Código As String
    Public Descrição As String
    Public EntrSaída As String
    Public IcmsSobreIPI As String
    Public CalcularIPI As String
    Public CalcularIcms As String
    Public BaseCálculoIcms As String
    Public BaseCálculoIPI As String
    Public Mensagem As String
    Public MensagemXX As String
    Public calcularIBPT As Boolean
    Public calcularPis As Boolean
    Public calcularCofins As Boolean
    Public CalcularICMSST As Boolean
    Public PermitirICMS As Boolean
    Public CalcularPartilhaICMS As Boolean
    Public ZonaFranca As Boolean
    Public MensagemDifal As Boolean
    Public NotaRefer As Boolean
    Public VerificarFaturar As Boolean
    Public VerificarFaturado As Boolean
    Public AtualizarNFeNoPedido As Boolean
    Public AtualizarEstoque As Boolean
    Public VerificarSynezaPro As Boolean
    Public ListarRelatorio As Boolean
    Public SomenteNContribuinte As Boolean
    Public FormaPagto As String
    ''' <summary>
    ''' When True, the item total is charged at pIBSUF, pIBSMun and pCBS; otherwise those three
    ''' values stay 0 and IBSCBS_vBC is written as 0.
    ''' </summary>
    Public CalcularIBSCBS As Boolean
End Class
End Namespace
