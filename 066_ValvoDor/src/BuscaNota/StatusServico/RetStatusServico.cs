/*
 * Holds the status-service reply as strings copied unchanged from its elements; StatusServico
 * fills all seven properties.
 */
namespace ValvoDor.BuscaNota.StatusServico
{
    public class RetStatusServico
    {
        public string tpAmb { get; set; }
        public string verAplic { get; set; }
        public string status { get; set; }
        public string cUF { get; set; }
        public string dhRecbto { get; set; }
        public string motivo { get; set; }
        public string tMed { get; set; }
    }
}
