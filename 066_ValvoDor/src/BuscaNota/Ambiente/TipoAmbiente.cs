namespace ValvoDor.BuscaNota.Ambiente
{
    //Ambiente do SEFAZ; montarXml do StatusServico compara o nome com "producao"
    public enum TipoAmbiente
    {
        producao,
        homologacao
    }
}
