/*
 * Holds the infInut fields of a reply as strings. InutilizarNumeracao fills every property only
 * when cStat is 102, then writes them into the saved ProcInutNFe.
 */
namespace ValvoDor.BuscaNota.Inutilizacao
{
    public class RetInutilizacao
    {
        public string tpAmb { get; set; }
        public string verAplic { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        public string cUF { get; set; }
        public string ano { get; set; }
        public string CNPJ { get; set; }
        public string mod { get; set; }
        public string serie { get; set; }
        public string nNFIni { get; set; }
        public string nNFFin { get; set; }
        public string dhRecbto { get; set; }
        public string nProt { get; set; }
    }
}
