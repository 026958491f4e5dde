/*
 * Holds one address row as public fields. CodCli and Codigo are ints that default to 0, and every
 * other field is a string that defaults to null.
 */
namespace ModelNFe
{
    public class Endereços
    {

        public int CodCli;
        public int Codigo;
        public string Descricao;
        public string Rua;
        public string Numero;
        public string Complemento;
        public string Bairro;
        public string Cidade;
        public string CEP;
        public string Estado;
        public string CodMunicípio;
    }
}
