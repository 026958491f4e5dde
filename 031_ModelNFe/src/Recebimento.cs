/*
 * Holds one record as public fields without logic. ValorPago, Desconto and Acrescimo are stored
 * apart from Valor, and no code here computes a balance from them.
 */
using System;

namespace ModelNFe
{
   public class Recebimento
   {

        public string NumeroTitulo ;
        public int IdCliente ;
        public int Tipo ;
        public DateTime Emissao;
        public decimal Valor ;
        public DateTime Vencimento;
        /// <summary>
        /// Pagamento and ValidadeDesconto are strings, unlike the DateTime fields Emissao and
        /// Vencimento, so no type check applies to their contents.
        /// </summary>
        public string Pagamento ;
        public decimal ValorPago ;
        public decimal Desconto ;
        public string ValidadeDesconto  ;
        public decimal Acrescimo  ;
        public string Obs  ;
        public string banco  ;
        public int Agencia;
        public string conta  ;
        public string NumBanco  ;
        public string NumOrigem  ;
        public string flag  ;
        public string CCusto  ;
        public string Contábil  ;
        public decimal comissRepres  ;
        public decimal comissVend  ;
        public string bordero ;
        public int vendedor ;
        public int CodRepres;


   }
}
