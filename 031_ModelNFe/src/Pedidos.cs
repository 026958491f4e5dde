/*
 * Holds one record as public mutable fields with no methods. Decimals and ints start at 0, strings
 * start null and cupom starts false.
 */
using System;

namespace ModelNFe
{
    public class Pedidos
    {
        public int número;
        public int lançamento;
        public string produto;
        public string referência;
        public int cliente;
        public int vendedor;
        public decimal qte;
        public decimal valor;
        public decimal desconto;
        public decimal acrescimo;
        public decimal custo;
        /// <summary>
        /// data, hora and DatadeEntrega are separate DateTime fields, so an unset one reads as
        /// DateTime.MinValue, and nothing combines data with hora.
        /// </summary>
        public DateTime data;
        public int Pagto;
        public int Operação;
        public string status;
        public DateTime hora;
        public string nome;
        public int Transporte;
        public int Condição;
        public string obs;
        public string SeuPedido;
        public string flag;
        public Boolean cupom;
        public decimal PerIcms;
        public decimal ValIcms;
        public decimal PerIpi;
        public decimal ValIpi;
        public DateTime DatadeEntrega;
        public decimal comissao;
        public string tabela;
        public decimal ComissRepres;
        public string TipoPedido;
        public string StatusPedido;
        /// <summary>
        /// NumNota is a string while número is an int, so matching them needs a conversion by the
        /// caller.
        /// </summary>
        public string NumNota;
        public int Representante;

    }
}
