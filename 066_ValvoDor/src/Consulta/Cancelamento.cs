/*
 * Holds the data of one cancellation event as settable properties: identifiers as strings and the
 * event time as a DateTime.
 */
using System;

namespace ValvoDor.Consulta
{
    public class Cancelamento
    {
        public string NumeroLote { get; set; }
        public string CNPJ { get; set; }
        public string NotaChaveAcesso { get; set; }
        public string Protocolo { get; set; }
        public string Justificativa { get; set; }
        public DateTime DataEvento { get; set; }
    }
}
