/*
 * Holds one line-item record as public fields with no methods. Total, BaseIcms, ValIcms and the
 * other amounts are stored as given, not derived from Qtde and Unitário.
 */
namespace ModelNFe
{
   public class ItensNota
   {
        public int CodigoCliente;
        /// <summary>
        /// NúmeroDaNota is a string and CodigoCliente an int, the same types as Fatura's Número and
        /// CodigoCliente, but no code here ties a line to a header.
        /// </summary>
        public string NúmeroDaNota;
        public string Código;
        public int lançamento;
        public string Descrição;
        public decimal Qtde;
        public string Un;
        public decimal Unitário;
        public decimal Total;
        public decimal PercIcms;
        public decimal PerIpi;
        public string Classificação;
        public decimal BaseIcms;
        public decimal BaseIpi;
        public decimal ValIcms;
        public decimal ValIpi;
        public string flag;
        public int NumPedido;
        public decimal PercIcmsSubst;
        public decimal PercRedIcmsSubst;
        public decimal BaseIcmsSubst;
        public decimal MargemIcmsSubst;
        public decimal PercRedBaseIcms;
        public decimal ValIcmsSubst;
        public decimal ValPis;
        public decimal ValCofins;
        public decimal IcmsSubstTrib;
        public int seq;
        public string cfop;
        /// <summary>
        /// ValorIcmsSubst and ValIcmsSubst are separate decimals, as are SitTrib and Sittributária,
        /// and each one is read and written on its own.
        /// </summary>
        public decimal ValorIcmsSubst;
        public decimal desconto;
        public string syneza;
        public string SitTrib;
        public string Sittributária;
        public decimal rateioFrete;
        public string CompoeTotal;
        public string PedidoCompra;
        public decimal Imposto;
        public string ItemPedido;
        public decimal pCredSN;
        public decimal vCredICMSSN;
        public string CstPis;
        public string CstCofins;
    }
}
