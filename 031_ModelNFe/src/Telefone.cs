/*
 * Holds one phone row as public fields: the ints CodCli and Codigo, plus strings that stay null
 * until set.
 */
namespace ModelNFe
{
   public  class Telefone
   {

        public int CodCli;
        public int Codigo;
        public string Descricao;
        public string Fone;
        public string Contato;
        public string Ramal;
    }
}
