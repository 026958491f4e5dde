''' <summary>
''' Holds one product record as plain public fields, filled column by column by
''' DAO_Produtos.AtualizaCamposProdutos. Most values are kept as text already formatted by that
''' mapper, including stock counts, margins, tax codes and flags; for example, Ativo holds "True" or
''' "False" and the margins hold two-decimal text. Only the cost, price and discount fields are
''' Decimal. A column that was null may leave its field as " ", "", "0" or Nothing, depending on the
''' column. Pedido, CustoReposição, Grade, Percomissao and several others are not assigned by that
''' mapper.
''' </summary>
Public Class Model_Produtos
    Public Codigo As String
        Public Referencia As String
        Public Descricao As String
        Public Descricao2 As String
        Public DescrReduzida As String
        Public CodBarras As String
        Public EstoqueAnterior As String
        Public Entradas As String
        Public Saídas As String
        Public EstoqueReserva As String
        Public EstoqueMinimo As String
        Public Pedido As String
        Public CustoMédio As Decimal
        Public CustoReposição As Decimal
        Public ValorAvista As Decimal
        Public ValorTabela As Decimal
        Public ValorPromocao As Decimal
        Public Desconto As Decimal
        Public syneza As String
        Public pesoliq As String
        Public PesoBruto As String
        Public Unidade As String
        Public CodFor As String
        Public UltData As String
        Public UltQte As String
        Public UltCusto As String
        Public UltPrazo As String
        Public Linha As String
        Public Setor As String
        Public Figura As String
        Public Memo As String
        Public Icms As String
        Public Cadastro As String
        Public UltVenda As String
        Public Margem As String
        Public Margem2 As String
        Public Margem3 As String
        Public Marca As String
        Public Grade As String
        Public Ativo As String
        Public Moeda As String
        Public Local As String
        Public Tipo As String
        Public SitTributária As String
        Public Decimais As String
        Public Comissionar As String
        Public BaixaEstoque As String
        Public IcmsBaseCalc As String
        Public SubstTributária As String
        Public CodSubstTributária As String
        Public SubstMargem As String
        Public SitTribIpi As String
        Public CodEnquadIPi As String
        Public ModalBCIcms As String
        Public ModalBCIcmsSubst As String
        Public IcmsSubsTTrib As String

        Public cfop As String
        Public NCM As String

        Public Percomissao As String
    Public Tributo As String
    Public TributoST As String
    Public CEST As String
    Public cstpis As String
    Public cstCofins As String
End Class
