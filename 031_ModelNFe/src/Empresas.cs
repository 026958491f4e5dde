/*
 * Holds one record as public fields with no logic. Every field is a string except the int código,
 * so unset strings stay null and código stays 0.
 */
namespace ModelNFe
{
   public class Empresas
   {

        public  int  código;
        public  string  Empresa;
        public  string  cgc;
        public  string  Iestadual;
        public  string  Endereço;
        public  string  Cidade;
        public  string  Estado;
        public  string  Cep;
        public  string  Contato;
        public  string  Fone;
        public  string  Fax;
        public  string  EndCobrança;
        public  string  EndEntrega;
        public  string  atualiza_pedido;
        /// <summary>
        /// ibge and CodMunicipio are separate strings, and nothing here keeps them in agreement.
        /// </summary>
        public  string  ibge;
        public  string  bairro;
        public  string  Numero;
        public  string  Fantasia;
        public  string  CodMunicipio;
        public  string  Regime;
        public  string  BancoDeDados;


   }
}
