namespace ValvoDor.Retorno
{
    //Retorno do envio do lote (retEnviNFe)
    public class Recepcao
    {
        public string Status { get; set; }
        public string Motivo { get; set; }
        public string Recibo { get; set; }
    }
}
