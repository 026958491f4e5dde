/*
 * Holds what a receipt query returns for one note: the protNFe fields under their schema names,
 * plus status, reason and receipt number, all as strings.
 */
namespace ValvoDor.Retorno
{
    //Retorno da consulta do recibo (protNFe)
    public class RetRecepcao
    {
        public string tpAmb { get; set; }
        public string verAplic { get; set; }
        public string chNFe { get; set; }
        public string dhRecto { get; set; }
        public string nProt { get; set; }
        public string digVal { get; set; }
        public string Status { get; set; }
        public string Motivo { get; set; }
        public string Recibo { get; set; }
    }
}
