' A mutable record of one tax payment, grouping codes, taxpayer data, period, amounts and barcode.
' It holds only public fields, so nothing here fills, validates or sums them.
Namespace Model
Public Class Tributos
    Public ID As Int64
    Public NumeroTitulo As String
    Public IdFornecedor As Int64
    Public CódigoTributo As String
    Public CódigoReceita As String
    Public TipoInscrição As String
    Public Inscrição As String
    Public IEstadual As String
    ''' <summary>
    ''' This is a full Date, and while unset it holds Date.MinValue.
    ''' </summary>
    Public PeríodoApuração As Date
    Public NúmeroDocOrigem As String
    Public Referência As String
    Public Competência As String
    Public Identificador As String
    Public ValorPrincipal As Decimal
    Public ValorReceitaBruta As Decimal
    Public PercentualSobreReceita As Decimal
    Public AtualizaçãoMonetária As Decimal
    Public Multa As Decimal
    Public JurosEncargos As Decimal
    ''' <summary>
    ''' ValorTotal is a field of its own, not computed from ValorPrincipal, Multa, JurosEncargos or
    ''' the other amounts, so it stays 0 unless set.
    ''' </summary>
    Public ValorTotal As Decimal
    Public Vencimento As Date
    Public Pagamento As Date
    ''' <summary>
    ''' PeríodoParcela is text, unlike the Date PeríodoApuração.
    ''' </summary>
    Public PeríodoParcela As String
    Public NomeContribuinte As String
    Public Exercicio As String
    Public UF As String
    Public CodMunicípio As String
    Public PlacaVeículo As String
    Public OpçãoPagto As String
    Public ValorIPVA_DPVAT As Decimal
    Public Desconto As Decimal
    Public ValorPagamento As Decimal
    Public Renavam As String
    Public CódigoBarras As String
    Public Identificador_FGTS As String
    Public Lacre_ConectivSocial As String
    Public Lacre_dc As String
    Public DividaAtiva_Etiqueta As String
    Public Parcela_Notificação As String
    Public ValorDoTributo As Decimal
    Public ValorOutrasEntidades As Decimal
    Public ValorArrecadado As Decimal
    Public DataArrecadação As Date
    Public InformaçõesComplementares As String
End Class
End Namespace
