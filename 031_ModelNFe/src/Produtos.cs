/*
 * Holds one record of public fields, most prefixed estoque_, with no constructor, properties or
 * methods, so no field is derived from another. Estoque_Anterior, entradas and Saídas are
 * independent decimals, and no code here computes a balance from them. Unset decimals read 0,
 * strings null, booleans false and dates DateTime.MinValue.
 */
using System;

namespace ModelNFe
{
    public class Produtos
    {

        public string estoque_codigo;        
        public string estoque_referência;        
        public string estoque_descrição;        
        public string estoque_descrição2;        
        public string estoque_DescrReduzida;        
        public string estoque_CodBarras;        
        public decimal Estoque_Anterior;        
        public decimal entradas;        
        public decimal Saídas;        
        public decimal estoque_reserva;        
        public decimal estoque_minimo;        
        public decimal estoque_pedido;        
        public decimal estoque_custoMédio;        
        public decimal estoque_CustoReposição;        
        public decimal estoque_avista;        
        public decimal estoque_tabela;        
        public decimal estoque_promocao;        
        public decimal estoque_desconto;        
        public string estoque_syneza;        
        public decimal estoque_pesoliq;        
        public decimal estoque_pesobru;        
        public string estoque_unidade;        
        public string estoque_codfor;        
        public DateTime estoque_ultdata;        
        /// <summary>
        /// estoque_ultqte and estoque_ultprazo are strings, unlike the decimal estoque_ultcusto, so
        /// numeric use of them needs parsing.
        /// </summary>
        public string estoque_ultqte;        
        public decimal estoque_ultcusto;        
        public string estoque_ultprazo;        
        public string estoque_linha;        
        public string estoque_setor;        
        public string estoque_figura;        
        public string estoque_memo;        
        public decimal estoque_icms;        
        public DateTime estoque_Cadastro;        
        public DateTime estoque_UltVenda;        
        public decimal estoque_margem;        
        public decimal estoque_margem2;        
        public decimal estoque_margem3;        
        public string estoque_marca;        
        /// <summary>
        /// estoque_grade, estoque_ativo, comissionar and BaixaEstoque all default to false, so a
        /// fresh instance has estoque_ativo false until it is assigned.
        /// </summary>
        public bool estoque_grade;        
        public bool estoque_ativo;        
        public decimal Moeda;        
        public string estoque_local;        
        public string TipoProduto;        
        public string SitTributária;        
        /// <summary>
        /// decimais is a string, so callers must parse it if they need a number.
        /// </summary>
        public string decimais;        
        public bool comissionar;        
        public bool BaixaEstoque;        
        public decimal IcmsBaseCalc;        
        public string SubstTributária;        
        public string CodSubstTributária;        
        /// <summary>
        /// SubstMargem is a string, while the nearby tax amounts such as IcmsBaseCalc and
        /// IcmsSubsTTrib are decimals.
        /// </summary>
        public string SubstMargem;        
        public string SitTribIpi;        
        public string CodEnquadIPi;        
        public string ModalBCIcms;        
        public string ModalBCIcmsSubst;        
        public decimal IcmsSubsTTrib;        
        public string cfop;        
        public string NCM;        
        public string cest;        
        /// <summary>
        /// tributo and tributoST are decimals that default to 0, and nothing here relates them to
        /// estoque_icms.
        /// </summary>
        public decimal tributo;        
        public decimal tributoST;
        public string descANP;
        public string cProdANP;

    }
}
