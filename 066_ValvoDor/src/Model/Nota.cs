/*
 * Plain string holders for the NF-e groups that Nota writes as XML. Nothing here converts or
 * checks a value, and an empty value simply leaves its element out. GerarCodigoDaNota also reads
 * IDE and EMIT to build the access key. DET's int fields pick entries in Nota's tax group tables,
 * and Nota reads its tax properties by name.
 */
using System.Collections.Generic;

namespace ValvoDor.Model.Nota
{
    //Grupos da NF-e preenchidos pelo sistema (MontarNota); os valores vão para o XML como texto

    public class IDE
    {
        /// <summary>
        /// Starts the access key unpadded; "35" also selects the QR Code consultation address.
        /// </summary>
        public string cUF { get; set; }
        /// <summary>
        /// When left empty, GerarCodigoDaNota fills it with a random eight-digit number; a shorter
        /// value is zero-padded to eight digits in the key only.
        /// </summary>
        public string cNF { get; set; }
        public string natOp { get; set; }
        public string indPag { get; set; }
        /// <summary>
        /// "65" adds the pag and infNFeSupl groups and forces indIEDest 9; the key takes it
        /// unpadded.
        /// </summary>
        public string mod { get; set; }
        /// <summary>
        /// Zero-padded to three digits in the key only; nNF is padded to nine in the same way.
        /// </summary>
        public string serie { get; set; }
        public string nNF { get; set; }
        /// <summary>
        /// Used only when dhEmi is empty, both for the key and for the dhEmi element.
        /// </summary>
        public string dEmi { get; set; }
        /// <summary>
        /// Must begin in yyyy-MM form, because the access key takes its year and month from fixed
        /// character positions.
        /// </summary>
        public string dhEmi { get; set; }
        public string tpNF { get; set; }
        public string idDest { get; set; }
        public string cMunFG { get; set; }
        public string tpImp { get; set; }
        public string tpEmis { get; set; }
        /// <summary>
        /// Overwritten by GerarCodigoDaNota with the key's check digit.
        /// </summary>
        public string cDV { get; set; }
        /// <summary>
        /// Set by the Nota constructor: "1" in production, otherwise "2". It also chooses the QR
        /// Code address.
        /// </summary>
        public string tpAmb { get; set; }
        public string finNFe { get; set; }
        public string indFinal { get; set; }
        public string indPres { get; set; }
        public string procEmi { get; set; }
        public List<NFref> nfRef { get; set; } = new List<NFref>();
    }

    public class NFref
    {
        public string refNFe { get; set; }
    }

    public class EMIT
    {
        /// <summary>
        /// The key uses CNPJ, or CPF when CNPJ is empty, padded to 14 digits.
        /// </summary>
        public string CNPJ { get; set; }
        public string CPF { get; set; }
        public string xNome { get; set; }
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string UF { get; set; }
        public string CEP { get; set; }
        public string cPais { get; set; }
        public string xPais { get; set; }
        public string fone { get; set; }
        public string IE { get; set; }
        public string IEST { get; set; }
        public string CRT { get; set; }
    }

    public class DEST
    {
        public string CNPJ { get; set; }
        public string CPF { get; set; }
        public string xNome { get; set; }
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string UF { get; set; }
        public string CEP { get; set; }
        public string cPais { get; set; }
        public string xPais { get; set; }
        public string fone { get; set; }
        public string IE { get; set; }
        public string email { get; set; }
    }

    //Item da nota: produto e impostos; icms, ipi, pis e cofins escolhem o grupo (-1: grupo não informado)
    public class DET
    {
        public string cProd { get; set; }
        /// <summary>
        /// Always written, as an empty element when unset, unlike fields that are dropped when
        /// empty.
        /// </summary>
        public string cEAN { get; set; }
        public string xProd { get; set; }
        public string NCM { get; set; }
        public string cest { get; set; }
        public string CFOP { get; set; }
        public string uCom { get; set; }
        public string qCom { get; set; }
        public string vUnCom { get; set; }
        public string vProd { get; set; }
        public string cEANTrib { get; set; }
        public string uTrib { get; set; }
        public string qTrib { get; set; }
        public string vUnTrib { get; set; }
        public string vFrete { get; set; }
        public string vDesc { get; set; }
        public string indTot { get; set; }
        /// <summary>
        /// A non-blank value adds the comb group with CODIF, qTemp and UFCons.
        /// </summary>
        public string cProdANP { get; set; }
        public string descANP { get; set; }
        public string CODIF { get; set; }
        public string qTemp { get; set; }
        public string vTotTrib { get; set; }

        /// <summary>
        /// Index into Nota's gruposIcms; any value outside that table, such as the default -1,
        /// omits the ICMS group.
        /// </summary>
        public int icms { get; set; } = -1;
        /// <summary>
        /// These names must stay as the tax prefix, an underscore and the field name from Nota's
        /// group tables, because Nota reads them by reflection.
        /// </summary>
        public string icms_orig { get; set; }
        public string icms_CST { get; set; }
        public string icms_CSOSN { get; set; }
        public string icms_modBC { get; set; }
        public string icms_pRedBC { get; set; }
        public string icms_vBC { get; set; }
        public string icms_pICMS { get; set; }
        public string icms_vICMS { get; set; }
        public string icms_modBCST { get; set; }
        public string icms_pMVAST { get; set; }
        public string icms_pRedBCST { get; set; }
        public string icms_vBCST { get; set; }
        public string icms_pICMSST { get; set; }
        public string icms_vICMSST { get; set; }
        public string icms_vBCSTRet { get; set; }
        public string icms_vICMSSTRet { get; set; }
        public string icms_pCredSN { get; set; }
        public string icms_vCredICMSSN { get; set; }

        /// <summary>
        /// 0 writes IPITrib and 1 writes IPINT; any other value omits IPI.
        /// </summary>
        public int ipi { get; set; } = -1;
        public string ipi_cIEnq { get; set; }
        public string ipi_CST { get; set; }
        public string ipi_vBC { get; set; }
        public string ipi_pIPI { get; set; }
        public string ipi_qUnid { get; set; }
        public string ipi_vUnid { get; set; }
        public string ipi_vIPI { get; set; }

        public int pis { get; set; } = -1;
        public string pis_CST { get; set; }
        public string pis_vBC { get; set; }
        public string pis_pPIS { get; set; }
        public string pis_qBCProd { get; set; }
        public string pis_vAliqProd { get; set; }
        public string pis_vPIS { get; set; }

        public int cofins { get; set; } = -1;
        public string cofins_CST { get; set; }
        public string cofins_vBC { get; set; }
        public string cofins_pCOFINS { get; set; }
        public string cofins_qBCProd { get; set; }
        public string cofins_vAliqProd { get; set; }
        public string cofins_vCOFINS { get; set; }
    }

    public class TOTAL
    {
        public string vBC { get; set; }
        public string vICMS { get; set; }
        public string vFCPUFDest { get; set; }
        public string vICMSUFDest { get; set; }
        public string vICMSUFRemet { get; set; }
        public string vBCST { get; set; }
        public string vST { get; set; }
        public string vFCP { get; set; }
        public string vProd { get; set; }
        public string vFrete { get; set; }
        public string vSeg { get; set; }
        public string vDesc { get; set; }
        public string vII { get; set; }
        public string vIPI { get; set; }
        public string vPIS { get; set; }
        public string vCOFINS { get; set; }
        public string vOutro { get; set; }
        /// <summary>
        /// Also goes into the NFC-e QR Code text, as does vICMS.
        /// </summary>
        public string vNF { get; set; }
        public string vTotTrib { get; set; }
        //crédito de ICMS do Simples Nacional (valor e alíquota) para as informações complementares
        public string valIcmsAprov { get; set; }
        /// <summary>
        /// Printed as given as the rate in the credit sentence, which appears only when
        /// valIcmsAprov parses as a positive number.
        /// </summary>
        public string rpa { get; set; }
    }

    public class TRANSP
    {
        public string modFrete { get; set; }
        public string CNPJ { get; set; }
        public string xNome { get; set; }
        public string IE { get; set; }
        public string xEnder { get; set; }
        public string xMun { get; set; }
        public string UF { get; set; }
        public string veic_placa { get; set; }
        public string veic_UF { get; set; }
        public string qVol { get; set; }
        public string esp { get; set; }
        public string marca { get; set; }
        public string nVol { get; set; }
        public string pesoL { get; set; }
        public string pesoB { get; set; }
    }

    /// <summary>
    /// Written as a dup element in cobr. When imprimirDuplicataObs is "S", it is also written as
    /// "nDup VENC. dVenc VALOR vDup" in the complementary text.
    /// </summary>
    public class DUP
    {
        public string nDup { get; set; }
        public string dVenc { get; set; }
        public string vDup { get; set; }
    }

    public class COBR
    {
        /// <summary>
        /// When set, adds the fat group; cobr is omitted only when this is empty and dup has no
        /// entries.
        /// </summary>
        public string nFat { get; set; }
        public string vOrig { get; set; }
        public string vDesc { get; set; }
        public string vLiq { get; set; }
        //"S": as duplicatas também vão para as informações complementares
        public string imprimirDuplicataObs { get; set; }
        /// <summary>
        /// Get-only, so entries are added through addDup or Add; their order is kept in the XML.
        /// </summary>
        public List<DUP> dup { get; } = new List<DUP>();

        public void addDup(DUP duplicata)
        {
            dup.Add(duplicata);
        }
    }

    public class PAG
    {
        /// <summary>
        /// Written only for model 65, zero-padded to two digits; an unset value becomes "00".
        /// </summary>
        public string tPag { get; set; }
        public string vPag { get; set; }
    }

    //CSC (código de segurança do contribuinte) e seu identificador, para o QR Code da NFC-e
    public class QRCODE
    {
        public string csc { get; set; }
        /// <summary>
        /// Appended to the QR Code text's cIdToken, immediately followed by csc.
        /// </summary>
        public string idCsc { get; set; }
    }
}
