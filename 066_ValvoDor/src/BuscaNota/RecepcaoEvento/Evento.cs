/*
 * Abstract base whose settable properties hold the data shared by Cancelamento, CartaCorrecao and
 * Manifestacao. This includes a certificate, the caminhoSalvarXml and caminhoSchema paths, a
 * TipoEvento, and tipoAmbiente as an int, with the other values as strings. No property is
 * validated or given a default here.
 */
using System.Security.Cryptography.X509Certificates;

namespace ValvoDor.BuscaNota.RecepcaoEvento
{
    public abstract class Evento
    {
        public X509Certificate2 certificado { get; set; }
        public string chave { get; set; }
        public string jutificativa { get; set; }
        public string protocolo { get; set; }
        public string cnpj { get; set; }
        public string lote { get; set; }
        public string caminhoSalvarXml { get; set; }
        public string caminhoSchema { get; set; }
        public TipoEvento tipoEvento { get; set; }
        public string sequenciaEvento { get; set; }
        public int tipoAmbiente { get; set; }
        public string eventoManifestacao { get; set; }
        public string DescricaoEventoManifestacao { get; set; }
        public string uf { get; set; }
        public string versao { get; set; }
    }
}
