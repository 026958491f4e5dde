/*
 * Holds one header record as public mutable fields with no methods, so nothing computes or checks
 * the totals. TotalNota, TotalProdutos, BaseIcms and the other amounts are stored exactly as
 * assigned. CodigoCliente and Cliente are both ints that sit side by side, and nothing here links
 * them. Unset decimals and ints read 0, strings read null, and Emissão and Saída read
 * DateTime.MinValue.
 */
using System;

namespace ModelNFe
{
    public class Fatura
    {

        public int CodigoCliente;
        public string Número;
        public string Controle;
        public DateTime Emissão;
        public DateTime Saída;
        public int Cliente;
        public int Transportadora;
        public string Estado;
        public string Natureza;
        public decimal Quantidade;
        public decimal BaseIcms;
        public decimal ValorIcms;
        public decimal BaseSubst;
        public decimal IcmSubst;
        public decimal TotalProdutos;
        public decimal Frete;
        public decimal Seguro;
        public decimal Despesa;
        public decimal BaseIpi;
        public decimal ValorIpi;
        public decimal IcmsIsento;
        public decimal IcmsOutras;
        public decimal IpiIsento;
        public decimal IpiOutras;
        public decimal TotalNota;
        public string Obs;
        public string flag;
        public int Pedido;
        public int vendedor;
        public string Endereço;
        public string Bairro;
        public string Cidade;
        public string Cep;
        public string Fone;
        /// <summary>
        /// QteVolume, NúmeroVolume and PesoBruto are strings, not numbers, so any arithmetic on
        /// them needs parsing by the caller.
        /// </summary>
        public string QteVolume;
        public decimal valiss;
        public decimal valir;
        public string Serviços;
        public decimal ValServiço;
        public string tipo;
        public decimal Desconto;
        public string EspécieVolume;
        public string MarcaVolume;
        public string NúmeroVolume;
        public string PesoBruto;
        public string TipoFrete;
        public string TranspPlaca;
        public string TranspUf;
        public decimal TotalPis;
        public decimal TotalCofins;
        public decimal IcmsSubstTrib;
        public int Condição;
        public decimal vTotTrib;
        /// <summary>
        /// Chave, Recibo, Status, Motivo and Protocolo are plain strings with no format check, and
        /// an unset one is null, not empty.
        /// </summary>
        public string Chave;
        public string Recibo;
        public string Status;
        public string Motivo;
        public string Protocolo;
        public string finalidade;
        public string modelo;
        public string formaPagto;
        public string indPres;
        public string indFinal;
        public decimal vICMSUFDest;
        public decimal vICMSUFRemet;
        public decimal vFCPUFDest;
        public decimal valIcmsAprov;
    }
}
