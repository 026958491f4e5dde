/*
 * Keeps one Nota built on a static NFeContexto shared by all instances; criarXML replaces it with
 * a new Nota on that same context.
 */
using ValvoDor.Versao;

namespace ValvoDor.BuscaNota.XML
{
    public class MontarNota
    {
        private string pastaSistema;
        public Nota nfeNota = new Nota(_valvoDor);

        public static NFeContexto _valvoDor = new NFeContexto(false, NFeVersao.Versao310);

        public MontarNota(string pastaSistema)
        {
            this.pastaSistema = pastaSistema;
        }

        public void criarXML(string numeroNFe)
        {
            nfeNota = new Nota(_valvoDor);
        }
    }
}
