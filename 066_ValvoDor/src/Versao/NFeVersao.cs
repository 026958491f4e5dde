namespace ValvoDor.Versao
{
    //Versão do leiaute da NF-e
    public enum NFeVersao
    {
        Versao310
    }
}
