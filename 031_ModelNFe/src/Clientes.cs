/*
 * Holds one client record as public mutable fields, with no constructor, properties or validation,
 * so every field starts at its type default.
 */
using System;

namespace ModelNFe
{
   public class Clientes
   {

        public int CodigoCliente;
        public string RazaoSocial;
        public string Pessoa;
        public string CgcCpf;
        public string Rg_inscr;
        public string classificação;
        public string sexo;
        /// <summary>
        /// nascto, Cadastro, Alteração and UltCompra are non-nullable DateTime fields, so an unset
        /// date reads as DateTime.MinValue, not null.
        /// </summary>
        public DateTime nascto;
        public string anotações;
        public DateTime Cadastro;
        public DateTime Alteração;
        public string seguimento;
        public string Situação;
        public int Representante;
        public string Sobrenome;
        public string profissão;
        public DateTime UltCompra;
        public string Email;
        public string Regiao;
        public decimal LimiteCredito;
        public string correspondência;
        public string emailNfe;
        public string suframa;
        public bool ipisuspenso;
    }
}
