namespace ModelNFe
{
   public  class Telefone
   {

        public int CodCli;
        public int Codigo;
        public string Descricao;
        public string a;
        public string Contato;
        public string Ramal;
    }
}
