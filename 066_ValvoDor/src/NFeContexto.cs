using ValvoDor.Versao;

namespace ValvoDor
{
    //Ambiente e versão do leiaute com que a nota é montada
    public class NFeContexto
    {
        public bool Producao { get; set; }
        public NFeVersao Versao { get; set; }

        public NFeContexto(bool producao, NFeVersao versao)
        {
            Producao = producao;
            Versao = versao;
        }
    }
}
