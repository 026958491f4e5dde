' Product record, mostly estoque_-prefixed, holding stock quantities, costs and prices, tax codes,
' dimensions and barcodes as public fields with no logic. Numeric amounts are Decimal, dates are
' Date and flags are Boolean, while codes and several numeric-looking values are strings.
Namespace Model


Public Class Produtos

    Public estoque_codigo As String
    Public estoque_referência As String
    Public estoque_descrição As String
    Public estoque_descrição2 As String
    Public estoque_DescrReduzida As String
    Public estoque_CodBarras As String
    ''' <summary>
    ''' Quantities are Decimal, so fractional units fit; how Estoque_Anterior, entradas and Saídas
    ''' combine into a balance is left to calling code.
    ''' </summary>
    Public Estoque_Anterior As Decimal
    Public entradas As Decimal
    Public Saídas As Decimal
    Public estoque_reserva As Decimal
    Public estoque_minimo As Decimal
    Public estoque_pedido As Decimal
    Public estoque_custoMédio As Decimal
    Public estoque_CustoReposição As Decimal
    Public estoque_avista As Decimal
    Public estoque_tabela As Decimal
    Public estoque_promocao As Decimal
    Public estoque_desconto As Decimal
    Public estoque_syneza As String
    Public estoque_pesoliq As Decimal
    Public estoque_pesobru As Decimal
    Public estoque_unidade As String
    Public estoque_codfor As String
    Public estoque_ultdata As Date
    ''' <summary>
    ''' estoque_ultqte is a String, unlike the other quantity fields, so it must be parsed before
    ''' any arithmetic.
    ''' </summary>
    Public estoque_ultqte As String
    Public estoque_ultcusto As Decimal
    Public estoque_ultprazo As String
    Public estoque_linha As String
    Public estoque_setor As String
    Public estoque_figura As String
    Public estoque_memo As String
    Public estoque_icms As Decimal
    Public estoque_Cadastro As Date
    Public estoque_UltVenda As Date
    Public estoque_margem As Decimal
    Public estoque_margem2 As Decimal
    Public estoque_margem3 As Decimal
    Public estoque_marca As String
    ''' <summary>
    ''' Boolean flags default to False, so a new instance has estoque_ativo False until the caller
    ''' sets it.
    ''' </summary>
    Public estoque_grade As Boolean
    Public estoque_ativo As Boolean
    Public Moeda As Decimal
    Public estoque_local As String
    Public TipoProduto As String
    ''' <summary>
    ''' Tax situation and classification fields such as SitTributária, cfop, NCM, CSTPis and
    ''' CSTCofins are strings, which keeps leading zeros intact.
    ''' </summary>
    Public SitTributária As String
    ''' <summary>
    ''' decimais is a String, not a number.
    ''' </summary>
    Public decimais As String
    Public comissionar As Boolean
    Public BaixaEstoque As Boolean
    Public IcmsBaseCalc As Decimal
    Public SubstTributária As String
    Public CodSubstTributária As String
    Public SubstMargem As String
    Public SitTribIpi As String
    Public CodEnquadIPi As String
    Public ModalBCIcms As String
    Public ModalBCIcmsSubst As String
    Public IcmsSubsTTrib As Decimal
    Public cfop As String
    Public NCM As String
    Public Percomissao As Decimal
    Public Pacote As Decimal
    Public comprar As Decimal
    Public Tamanho As String
    Public Cor As String
    Public Combustível As String
    Public DescANP As String

    ''' <summary>
    ''' Cubagem is stored on its own beside Altura, Largura and Comprimento; nothing here keeps it
    ''' in step with them.
    ''' </summary>
    Public Cubagem As Decimal
    Public Altura As Decimal
    Public Largura As Decimal
    Public Comprimento As Decimal

    Public DesctoMaximo As Decimal
    Public CodBarrasCaixa As String
    Public CodBarrasCaixaQtde As Decimal

    Public CSTPis As String
    Public CSTCofins As String

    Public ICMSCompra As Decimal
End Class

End Namespace
