/*
 * Evento subtype that adds only a tpEvento string to the inherited properties.
 */
namespace ValvoDor.BuscaNota.RecepcaoEvento
{
    public class Manifestacao : Evento
    {
        public string tpEvento { get; set; }
    }
}
