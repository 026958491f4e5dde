''' <summary>
''' Groups one title's collection data as public fields with no behavior: amounts as Double, dates
''' as Date and codes as String. instrucaoDeCobranca(2) declares three slots, indices 0 to 2.
''' </summary>
Public Class Titulos
    Public instrucaoAlegacao As String
    Public nossoNumero As String
    Public qtdMoeda As String
    Public codDaOcorrencia As String
    Public numeroDoDocumento As String
    Public dataDeVencimento As Date
    Public valorDoTitulo As Double
    Public agenciaCobradora As String
    Public especieDoTitulo As String
    Public aceite As String
    Public dataEmissao As Date
    Public instrucaoDeCobranca(2) As String
    Public jurosDeUmDia As Double
    Public descontoAteData As Date
    Public valorDoDesconto As Double
    Public valorIOF As Double
    Public valorAbatimento As Double
    Public sacadorAvalista As String
    Public dataDaMora As Date
    Public prazoFalencia As String
End Class
