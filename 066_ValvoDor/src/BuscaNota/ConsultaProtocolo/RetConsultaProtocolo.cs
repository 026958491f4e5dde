/*
 * Holds the seven reply fields that consultar copies as text from a protocol query response.
 */
namespace ValvoDor.BuscaNota.ConsultaProtocolo
{
    public class RetConsultaProtocolo
    {
        public string tpAmb { get; set; }

        public string chNFe { get; set; }

        public string dhRecbto { get; set; }

        public string motivo { get; set; }

        public string verAplic { get; set; }

        public string cUF { get; set; }

        public string status { get; set; }
    }
}
