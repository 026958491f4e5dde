/*
 * Holds one record as public fields with no logic. Código and Atividade are ints defaulting to 0,
 * and every other field is a string defaulting to null.
 */
namespace ModelNFe
{
   public class Transportadora
   {

        public int Código;
        public string Empresa;
        public string Fantasia;
        public string Endereço;
        public string Cidade;
        public string Bairro;
        public string Estado;
        public string CEP;
        public string CGC;
        public string Inscrição;
        /// <summary>
        /// Phone numbers come in two fixed pairs, Fone1 with Ramal1 and Fone2 with Ramal2, so a
        /// third number has no field.
        /// </summary>
        public string Fone1;
        public string Ramal1;
        public string Fone2;
        public string Ramal2;
        public string Fax;
        public string Contato;
        public string Email;
        public string Internet;
        public string Situação;
        public int Atividade;
    }
}
