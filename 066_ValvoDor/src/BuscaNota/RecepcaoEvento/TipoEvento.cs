using System.ComponentModel;

namespace ValvoDor.BuscaNota.RecepcaoEvento
{
    //0 (zero) para Carta de Correção, 1 (um) para Cancelamento e 2 (dois) para Manifestação do Destinatário
    public enum TipoEvento
    {
        [Description("Carta de Correcao")]
        CartaCorrecao = 0,
        [Description("Cancelamento")]
        Cancelamento = 1,
        [Description("Manifestacao do Destinatario")]
        Manifestacao = 2
    }
}
