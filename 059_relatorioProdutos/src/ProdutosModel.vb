' Holds one product record as public fields with no behavior: text values as String, numeric
' values as Decimal, dates as Date and flags as Boolean.
Imports System

Public Class ProdutosModel

    Public estoque_codigo As String
    Public estoque_referência As String
    Public estoque_descrição As String
    Public estoque_descrição2 As String
    Public estoque_DescrReduzida As String
    Public estoque_CodBarras As String
    ''' <summary>
    ''' Decimal fields start at 0 until assigned, so an unfilled value reads as zero rather than as
    ''' missing.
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
    ''' <summary>
    ''' Date fields default to Date.MinValue, not Nothing, so an unset date cannot be told apart
    ''' from that value.
    ''' </summary>
    Public estoque_ultdata As Date
    ''' <summary>
    ''' Unlike the numeric fields around it, this one is a String.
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
    ''' Boolean fields default to False.
    ''' </summary>
    Public estoque_grade As Boolean
    Public estoque_ativo As String
    Public Moeda As Decimal
    Public estoque_local As String
    Public TipoProduto As String
    Public SitTributária As String
    ''' <summary>
    ''' This is kept as a String, not a number.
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
    ''' <summary>
    ''' This is a Decimal, while the related fields just above are Strings.
    ''' </summary>
    Public IcmsSubsTTrib As Decimal
    Public cfop As String
    Public NCM As String
    Public PerComissao As Decimal
    Public Tributo As Decimal
    Public TributoST As Decimal
    Public cest As String
    ''' <summary>
    ''' This is a String, separate from the Decimal fields above.
    ''' </summary>
    Public Estoque As String
    Public Pacote As String

End Class
