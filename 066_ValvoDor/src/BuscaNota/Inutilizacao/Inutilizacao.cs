/*
 * Data holder for an inutilizacao request: every property is a public auto-property with no
 * defaults or validation, so callers must set each one. tipoAmbiente is an int, while the other
 * values, including the number range, are strings.
 */
using System.Security.Cryptography.X509Certificates;

namespace ValvoDor.BuscaNota.Inutilizacao
{
    public class Inutilizacao
    {

        public X509Certificate2 certificado { get; set; }
        public string caminhoSalvarXml { get; set; }
        public string caminhoSchema { get; set; }
        public string jutificativa { get; set; }
        public string numeracaoInicial { get; set; }
        public string numeracaoFinal { get; set; }
        public string cnpj { get; set;}
        public string uf { get; set; }
        public int tipoAmbiente { get; set; }
        public string versao { get; set; }
        public string modelo { get; set; }
    }
}
