/*
 * Holds reply fields as strings. enviarEventoNotaFiscal fills it from the service's
 * retEvento/infEvento only when cStat is 135 or 155, and atualizarXmlEvento writes the values into
 * the saved procEventoNFe.
 */
namespace ValvoDor.BuscaNota.RecepcaoEvento
{
    public class RetRecepcaoEvento
    {
        public string tpAmb { get; set; }
        public string verAplic { get; set; }
        public string cOrgao { get; set; }
        public string CPF { get; set; }
        public string status { get; set; }
        public string motivo { get; set; }
        public string chNFe { get; set; }
        public string tpEvento { get; set; }
        public string evento { get; set; }
        public string nSeqEvento { get; set; }
        public string cnpjDest { get; set; }
        public string emailDest { get; set; }
        public string dhRegEvento { get; set; }
        public string nProt { get; set; }
    }
}
