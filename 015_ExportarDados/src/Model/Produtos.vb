' Plain data record for a product row, with public fields only. Most fields carry an estoque_
' prefix and the rest do not, so field names cannot be derived from a single rule. Value-type
' fields default to 0, False or DateTime.MinValue when unset.
Imports Microsoft.VisualBasic

Namespace Model
    Public Class Produtos
        Public estoque_codigo As String
        Public estoque_referência As String
        Public estoque_descrição As String
        Public estoque_descrição2 As String
        Public estoque_DescrReduzida As String
        Public estoque_CodBarras As String
        ''' <summary>
        ''' Estoque_Anterior, entradas and Saídas are separate Decimals; no balance is computed from
        ''' them here.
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
        Public estoque_ultdata As DateTime
        ''' <summary>
        ''' estoque_ultqte and estoque_ultprazo are strings, while the neighbouring estoque_ultcusto
        ''' is a Decimal and estoque_ultdata a DateTime.
        ''' </summary>
        Public estoque_ultqte As String
        Public estoque_ultcusto As Decimal
        Public estoque_ultprazo As String
        Public estoque_linha As String
        Public estoque_setor As String
        Public estoque_figura As String
        Public estoque_memo As String
        Public estoque_icms As Decimal
        Public estoque_Cadastro As DateTime
        Public estoque_UltVenda As DateTime
        Public estoque_margem As Decimal
        Public estoque_margem2 As Decimal
        Public estoque_margem3 As Decimal
        Public estoque_marca As String
        Public estoque_grade As Boolean
        Public estoque_ativo As Boolean
        Public Moeda As Decimal
        Public estoque_local As String
        Public TipoProduto As String
        Public SitTributária As String
        ''' <summary>
        ''' decimais is a String, so any numeric use needs conversion by the caller.
        ''' </summary>
        Public decimais As String
        Public comissionar As Boolean
        Public BaixaEstoque As Boolean
        Public IcmsBaseCalc As Decimal
        ''' <summary>
        ''' From here to CstCofins most fields are strings; IcmsSubsTTrib, Tributo, TributoST, MOQ
        ''' and Comprar are the Decimal ones.
        ''' </summary>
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
        Public Tributo As Decimal
        Public TributoST As Decimal
        Public MOQ As Decimal
        Public Comprar As Decimal
        Public CEST As String
        Public Combustível As String
        Public DescANP As String
        Public CstPis As String
        Public CstCofins As String
        Public Percomissao As Decimal
        Public Pacote As Decimal
        Public Cubagem As Decimal
        ''' <summary>
        ''' TipoValidade is a Boolean while Validade and ValidadeDias are strings; nothing here ties
        ''' them together.
        ''' </summary>
        Public TipoValidade As Boolean
        Public Validade As String
        Public ValidadeDias As String
        Public TempoReposição As String
        Public Cor As String
        Public Tamanho As String
        Public Largura As Decimal
        Public Altura As Decimal
        Public Comprimento As Decimal
        Public DesctoMaximo As Decimal
        Public CodBarrasCaixa As String
        ''' <summary>
        ''' CodBarrasCaixaQtde is held as text, not as a number.
        ''' </summary>
        Public CodBarrasCaixaQtde As String
        Public ICMSCompra As Decimal
        Public CódigoSite As String
        Public SKU As String
    End Class
End Namespace
