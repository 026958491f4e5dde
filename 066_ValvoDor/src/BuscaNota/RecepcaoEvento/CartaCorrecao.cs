/*
 * Evento subtype with no members of its own; it carries only the inherited properties.
 */
namespace ValvoDor.BuscaNota.RecepcaoEvento
{
    public class CartaCorrecao : Evento
    {
    }
}
