/*
 * A settable-property container with no behaviour: it groups an X509Certificate2 with string and
 * int values and does no validation or defaulting, so each property stays null or zero until a
 * caller sets it.
 */
using System.Security.Cryptography.X509Certificates;

namespace ValvoDor.BuscaNota.DistribuicaoDFe
{
    public class DistribuicaoDFe
    {
        public X509Certificate2 certificado { get; set; }
        public string versao { get; set; }
        public int tipoAmbiente { get; set; }
        public string cUFAutor { get; set; }
        public string CNPJ { get; set; }
        public string CPF { get; set; }
        public string ultNSU { get; set; }
        public string NSU { get; set; }
        public string chNFe { get; set; }
        public int tipoBusca { get; set; }
        public string caminhoSalvarXml { get; set; }
    }
}
