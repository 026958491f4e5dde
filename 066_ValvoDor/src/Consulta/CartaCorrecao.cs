/*
 * Holds the data of one correction-letter event as settable properties: identifiers and text as
 * strings plus a DateTime.
 */
using System;

namespace ValvoDor.Consulta
{
    public class CartaCorrecao
    {
        public string NumeroLote { get; set; }
        public string CodigoUF { get; set; }
        public string CNPJ { get; set; }
        public string NotaChaveAcesso { get; set; }
        public string Correcao { get; set; }
        public DateTime DataEvento { get; set; }

    }
}
