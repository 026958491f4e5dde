/*
 * Builds an NF-e or NFC-e from the public groups and the added items. GerarCodigoDaNota derives
 * the access key, its check digit and NotaId. SalvarNota then writes the XML to ConteudoXml and to
 * a file, and it needs NotaId for the Id attribute and the QR Code. The path constructor instead
 * loads a saved file and recovers only ConteudoXml and NotaId. Values pass through E, which drops
 * empty ones.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Xml;
using ValvoDor.Model.Nota;

namespace ValvoDor
{
    /// <summary>
    /// Nota fiscal eletrônica (NF-e modelo 55, NFC-e modelo 65): os grupos da nota, a chave de acesso e o XML
    /// no leiaute 3.10 (NFeVersao.Versao310).
    /// </summary>
    public class Nota
    {
        /// <summary>
        /// Default namespace of the NFe root; elements written later with no namespace argument
        /// take it, so they carry no xmlns of their own.
        /// </summary>
        private const string NS = "http://www.portalfiscal.inf.br/nfe";

        private List<DET> det = new List<DET>();

        public string CaminhoFisico { get; set; }
        /// <summary>
        /// Access key with its check digit and without the "NFe" prefix.
        /// </summary>
        public string NotaId { get; set; }
        public string ConteudoXml { get; set; }

        public IDE ide { get; set; } = new IDE();
        public EMIT emit { get; set; } = new EMIT();
        public DEST dest { get; set; } = new DEST();
        public TOTAL total { get; set; } = new TOTAL();
        public TRANSP transp { get; set; } = new TRANSP();
        public COBR cobr { get; set; } = new COBR();
        public PAG pag { get; set; } = new PAG();
        public QRCODE qrcode { get; set; } = new QRCODE();
        public string infAdic { get; set; }
        public string mensagemFixa { get; set; }

        //grupos de impostos: nome do grupo seguido dos campos na ordem do leiaute; o índice é o valor de DET.icms/ipi/pis/cofins
        private static readonly string[] gruposIcms = {
            "ICMS00 orig CST modBC vBC pICMS vICMS",
            "ICMS10 orig CST modBC vBC pICMS vICMS modBCST pMVAST pRedBCST vBCST pICMSST vICMSST",
            "ICMS20 orig CST modBC pRedBC vBC pICMS vICMS",
            "ICMS30 orig CST modBCST pMVAST pRedBCST vBCST pICMSST vICMSST",
            "ICMS40 orig CST",
            "ICMS51 orig CST modBC pRedBC vBC pICMS vICMS",
            "ICMS60 orig CST vBCSTRet vICMSSTRet",
            "ICMS70 orig CST modBC pRedBC vBC pICMS vICMS modBCST pMVAST pRedBCST vBCST pICMSST vICMSST",
            "ICMS90 orig CST modBC vBC pRedBC pICMS vICMS modBCST pMVAST pRedBCST vBCST pICMSST vICMSST",
            "ICMSSN101 orig CSOSN pCredSN vCredICMSSN",
            "ICMSSN102 orig CSOSN",
            "ICMSSN201 orig CSOSN modBCST pMVAST pRedBCST vBCST pICMSST vICMSST pCredSN vCredICMSSN",
            "ICMSSN202 orig CSOSN modBCST pMVAST pRedBCST vBCST pICMSST vICMSST",
            "ICMSSN500 orig CSOSN vBCSTRet vICMSSTRet",
            "ICMSSN900 orig CSOSN modBC vBC pRedBC pICMS vICMS modBCST pMVAST pRedBCST vBCST pICMSST vICMSST pCredSN vCredICMSSN" };
        /// <summary>
        /// E.g. ipi 1 writes IPINT holding only ipi_CST, while ipi 0 writes IPITrib from ipi_CST
        /// through ipi_vIPI.
        /// </summary>
        private static readonly string[] gruposIpi = { "IPITrib CST vBC pIPI qUnid vUnid vIPI", "IPINT CST" };
        private static readonly string[] gruposPis = { "PISAliq CST vBC pPIS vPIS", "PISQtde CST qBCProd vAliqProd vPIS", "PISNT CST", "PISOutr CST vBC pPIS qBCProd vAliqProd vPIS" };
        private static readonly string[] gruposCofins = { "COFINSAliq CST vBC pCOFINS vCOFINS", "COFINSQtde CST qBCProd vAliqProd vCOFINS", "COFINSNT CST", "COFINSOutr CST vBC pCOFINS qBCProd vAliqProd vCOFINS" };

        /// <summary>
        /// Only tpAmb comes from the context: "1" when Producao is true, otherwise "2".
        /// </summary>
        public Nota(NFeContexto contexto)
        {
            ide.tpAmb = contexto.Producao ? "1" : "2";
        }

        //Carrega uma nota já gravada (XML da nota ou nfeProc)
        public Nota(string caminho)
        {
            CaminhoFisico = caminho;
            // Reads the whole file. A missing file throws here, and malformed XML makes LoadXml
            // throw, after CaminhoFisico is already set.
            ConteudoXml = File.ReadAllText(caminho);

            XmlDocument doc = new XmlDocument();
            doc.LoadXml(ConteudoXml);
            // Found by tag name anywhere, so infNFe is located both in a bare NFe and inside an
            // nfeProc wrapper.
            XmlNodeList infNFe = doc.GetElementsByTagName("infNFe");
            // Without an infNFe carrying Id, NotaId stays null; otherwise removing "NFe" turns
            // "NFe" plus the key into the bare key.
            if (infNFe.Count > 0 && infNFe[0].Attributes["Id"] != null)
                NotaId = infNFe[0].Attributes["Id"].Value.Replace("NFe", "");
        }

        public void AddDet(DET produto)
        {
            det.Add(produto);
        }

        //Chave de acesso: cUF, AAMM da emissão, CNPJ, modelo, série, número, tipo de emissão, código numérico e DV
        public string GerarCodigoDaNota()
        {
            // An empty cNF becomes a random value from 10000000 to 99999998, always eight digits.
            // It is stored in ide so later calls reuse it.
            if (string.IsNullOrEmpty(ide.cNF))
                ide.cNF = new Random().Next(10000000, 99999999).ToString();

            // Either date must begin yyyy-MM: Substring(2,2) takes the year's last two digits and
            // Substring(5,2) takes the month; a null or shorter value throws.
            string emissao = string.IsNullOrEmpty(ide.dhEmi) ? ide.dEmi : ide.dhEmi;
            // With a two-digit cUF and mod, a one-digit tpEmis and no part longer than its pad
            // width, this is 2+4+14+2+3+9+1+8 = 43 digits, and the check digit makes 44.
            string chave = ide.cUF
                + emissao.Substring(2, 2) + emissao.Substring(5, 2)
                + (string.IsNullOrEmpty(emit.CNPJ) ? emit.CPF : emit.CNPJ).PadLeft(14, '0')
                + ide.mod
                + ide.serie.PadLeft(3, '0')
                + ide.nNF.PadLeft(9, '0')
                + ide.tpEmis
                + ide.cNF.PadLeft(8, '0');

            // Stored in ide so the cDV element matches the last digit of NotaId.
            ide.cDV = DigitoVerificador(chave).ToString();
            NotaId = chave + ide.cDV;
            return NotaId;
        }

        //Módulo 11 com pesos de 2 a 9 da direita para a esquerda; resto 0 ou 1 dá dígito 0
        private static int DigitoVerificador(string chave)
        {
            // Worked example: for "123" the weights from the right are 2, 3 and 4, so soma = 6+6+4
            // = 16, resto = 5 and the digit is 11-5 = 6.
            int soma = 0, peso = 2;
            for (int i = chave.Length - 1; i >= 0; i--)
            {
                // Subtracting '0' gives a digit's value, so the key is expected to hold digits
                // only.
                soma += (chave[i] - '0') * peso;
                // Weights run from 2 to 9 and then restart, so a 43-digit key uses five full
                // cycles plus 2, 3 and 4 on its leftmost digits.
                peso = peso == 9 ? 2 : peso + 1;
            }
            int resto = soma % 11;
            // For resto from 2 to 10 the result runs from 9 down to 1, so it is always a single
            // digit.
            return resto < 2 ? 0 : 11 - resto;
        }

        /// <summary>
        /// Call this after GerarCodigoDaNota: the Id attribute is "NFe" plus NotaId, and the QR
        /// Code text also embeds NotaId.
        /// </summary>
        public void SalvarNota(string caminho)
        {
            MemoryStream memoria = new MemoryStream();
            XmlWriterSettings config = new XmlWriterSettings();
            // Writes no byte-order mark; GetString below would otherwise keep it as a leading
            // U+FEFF in ConteudoXml.
            config.Encoding = new UTF8Encoding(false);

            using (XmlWriter w = XmlWriter.Create(memoria, config))
            {
                w.WriteStartDocument();
                w.WriteStartElement("NFe", NS);
                w.WriteStartElement("infNFe");
                w.WriteAttributeString("versao", "3.10");
                w.WriteAttributeString("Id", "NFe" + NotaId);
                // Groups are written in the schema's sequence: ide, emit, dest, det, total,
                // transp, cobr, pag, infAdic. Moving a call moves its element.
                EscreverIde(w);
                EscreverEmit(w);
                EscreverDest(w);
                for (int i = 0; i < det.Count; i++)
                    EscreverDet(w, i + 1, det[i]);
                EscreverTotal(w);
                EscreverTransp(w);
                EscreverCobr(w);
                // pag exists only for model 65. A tPag of "1" becomes "01", and a null tPag
                // becomes "00".
                if (ide.mod == "65")
                {
                    w.WriteStartElement("pag");
                    E(w, "tPag", (pag.tPag ?? "").PadLeft(2, '0'));
                    E(w, "vPag", pag.vPag);
                    w.WriteEndElement();
                }
                // Empty when no part applies, and then infAdic is omitted.
                string infCpl = InformacoesComplementares();
                if (infCpl != "")
                {
                    w.WriteStartElement("infAdic");
                    E(w, "infCpl", infCpl);
                    w.WriteEndElement();
                }
                w.WriteEndElement();

                if (ide.mod == "65")
                {
                    w.WriteStartElement("infNFeSupl");
                    w.WriteStartElement("qrCode");
                    // CDATA keeps the query string's ampersands unescaped.
                    w.WriteCData(TextoQRCode());
                    w.WriteEndElement();
                    w.WriteEndElement();
                }
                w.WriteEndElement();
                w.WriteEndDocument();
            }

            // Read only after the using block, whose Dispose flushes the writer's buffered output
            // into the stream.
            ConteudoXml = Encoding.UTF8.GetString(memoria.ToArray());
            // Backslashes become '/' so the folder is found where '/' is the only separator;
            // CreateDirectory does nothing for an existing folder.
            Directory.CreateDirectory(Path.GetDirectoryName(caminho.Replace('\\', '/')));
            // File.WriteAllText uses UTF-8 without a byte-order mark, matching the declared
            // encoding.
            File.WriteAllText(caminho, ConteudoXml);
            CaminhoFisico = caminho;
        }

        //Valor em hexadecimal, caractere a caractere (QR Code da NFC-e, NT 2015.002)
        public string convertToHexa(string valor)
        {
            StringBuilder hexa = new StringBuilder();
            // Each char's code is written in lowercase hex, padded to two digits: 'A' gives "41"
            // and '-' gives "2d". Codes above 0xFF give more digits.
            foreach (char c in valor)
                hexa.Append(((int)c).ToString("x2"));
            return hexa.ToString();
        }

        public string convertToSHA1(string valor)
        {
            // Returns the SHA-1 of the UTF-8 bytes as 40 lowercase hex characters.
            StringBuilder hexa = new StringBuilder();
            using (SHA1 sha1 = SHA1.Create())
                foreach (byte b in sha1.ComputeHash(Encoding.UTF8.GetBytes(valor)))
                    hexa.Append(b.ToString("x2"));
            return hexa.ToString();
        }

        //Texto do QR Code: o trecho entre "?(" e ")" é o que AssinarNota completa com o digVal e resume no cHashQRCode
        private string TextoQRCode()
        {
            // The consultation address depends on cUF and, when cUF is "35", on tpAmb.
            string url = ide.cUF == "35"
                ? (ide.tpAmb == "1" ? "https://www.nfce.fazenda.sp.gov.br/NFCeConsultaPublica/Paginas/ConsultaQRCode.aspx"
                                    : "https://www.homologacao.nfce.fazenda.sp.gov.br/NFCeConsultaPublica/Paginas/ConsultaQRCode.aspx")
                : "http://www4.fazenda.rj.gov.br/consultaNFCe/QRCode";
            // CNPJ takes precedence over CPF; with neither set, cDest is omitted from the text.
            string cDest = string.IsNullOrEmpty(dest.CNPJ) ? dest.CPF : dest.CNPJ;

            // dhEmi goes in as the hex of its DataHora form, and cIdToken is idCsc immediately
            // followed by csc.
            return url + "?(chNFe=" + NotaId + "&nVersao=100&tpAmb=" + ide.tpAmb
                + (string.IsNullOrEmpty(cDest) ? "" : "&cDest=" + cDest)
                + "&dhEmi=" + convertToHexa(DataHora(ide.dhEmi)) + "&vNF=" + total.vNF + "&vICMS=" + total.vICMS
                + "&digVal=&cIdToken=" + qrcode.idCsc + qrcode.csc + ")";
        }

        //dhEmi do leiaute 3.10 é data e hora com fuso; uma data sem hora vale à meia-noite
        private static string DataHora(string data)
        {
            DateTime dia;
            // Only an exact, valid yyyy-MM-dd changes. It becomes midnight with the machine's
            // local UTC offset, e.g. yyyy-MM-ddT00:00:00-03:00 at three hours west of UTC. Values
            // with a time, other text and null come back unchanged.
            if (DateTime.TryParseExact(data, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out dia))
                return dia.ToString("yyyy-MM-dd'T'HH:mm:sszzz");
            return data;
        }

        private string InformacoesComplementares()
        {
            // Parts are trimmed and joined by single spaces in this order: infAdic, mensagemFixa,
            // duplicates, ICMS credit.
            List<string> partes = new List<string>();
            if (!string.IsNullOrEmpty(infAdic)) partes.Add(infAdic.Trim());
            if (!string.IsNullOrEmpty(mensagemFixa)) partes.Add(mensagemFixa.Trim());
            // The flag matches "S" ignoring case and surrounding spaces. Two duplicates give
            // "DUPLICATAS: 1 VENC. d1 VALOR v1; 2 VENC. d2 VALOR v2".
            if ((cobr.imprimirDuplicataObs ?? "").Trim().ToUpper() == "S" && cobr.dup.Count > 0)
            {
                List<string> duplicatas = new List<string>();
                foreach (DUP d in cobr.dup)
                    duplicatas.Add(d.nDup + " VENC. " + d.dVenc + " VALOR " + d.vDup);
                partes.Add("DUPLICATAS: " + string.Join("; ", duplicatas));
            }
            decimal credito;
            // Added only when valIcmsAprov parses with invariant culture to more than zero. The
            // text printed is valIcmsAprov as given, not the parsed number.
            if (decimal.TryParse(total.valIcmsAprov, NumberStyles.Number, CultureInfo.InvariantCulture, out credito) && credito > 0)
                partes.Add("PERMITE O APROVEITAMENTO DO CREDITO DE ICMS NO VALOR DE R$ " + total.valIcmsAprov
                    + " CORRESPONDENTE A ALIQUOTA DE " + total.rpa + "%, NOS TERMOS DO ART. 23 DA LEI COMPLEMENTAR 123/2006");
            return string.Join(" ", partes).Trim();
        }

        private void EscreverIde(XmlWriter w)
        {
            w.WriteStartElement("ide");
            E(w, "cUF", ide.cUF);
            E(w, "cNF", ide.cNF);
            E(w, "natOp", ide.natOp);
            E(w, "indPag", ide.indPag);
            E(w, "mod", ide.mod);
            E(w, "serie", ide.serie);
            E(w, "nNF", ide.nNF);
            // Falls back to dEmi, and a bare date is given midnight and the local offset.
            E(w, "dhEmi", DataHora(string.IsNullOrEmpty(ide.dhEmi) ? ide.dEmi : ide.dhEmi));
            E(w, "tpNF", ide.tpNF);
            E(w, "idDest", ide.idDest);
            E(w, "cMunFG", ide.cMunFG);
            E(w, "tpImp", ide.tpImp);
            E(w, "tpEmis", ide.tpEmis);
            E(w, "cDV", ide.cDV);
            E(w, "tpAmb", ide.tpAmb);
            E(w, "finNFe", ide.finNFe);
            E(w, "indFinal", ide.indFinal);
            E(w, "indPres", ide.indPres);
            E(w, "procEmi", ide.procEmi);
            E(w, "verProc", "ValvoDor 1.0");
            // nfRef has a setter, so a null list is skipped rather than iterated.
            if (ide.nfRef != null)
                foreach (NFref r in ide.nfRef)
                {
                    w.WriteStartElement("NFref");
                    E(w, "refNFe", r.refNFe);
                    w.WriteEndElement();
                }
            w.WriteEndElement();
        }

        private void EscreverEmit(XmlWriter w)
        {
            w.WriteStartElement("emit");
            // CNPJ and CPF are each written when set, so both appear if both are filled.
            E(w, "CNPJ", emit.CNPJ);
            E(w, "CPF", emit.CPF);
            E(w, "xNome", emit.xNome);
            w.WriteStartElement("enderEmit");
            E(w, "xLgr", emit.xLgr);
            E(w, "nro", emit.nro);
            E(w, "xBairro", emit.xBairro);
            E(w, "cMun", emit.cMun);
            E(w, "xMun", emit.xMun);
            E(w, "UF", emit.UF);
            E(w, "CEP", emit.CEP);
            E(w, "cPais", emit.cPais);
            E(w, "xPais", emit.xPais);
            E(w, "fone", emit.fone);
            w.WriteEndElement();
            E(w, "IE", emit.IE);
            E(w, "IEST", emit.IEST);
            E(w, "CRT", emit.CRT);
            w.WriteEndElement();
        }

        private void EscreverDest(XmlWriter w)
        {
            // With no CNPJ, CPF or name, no dest group is written at all.
            if (string.IsNullOrEmpty(dest.CNPJ) && string.IsNullOrEmpty(dest.CPF) && string.IsNullOrEmpty(dest.xNome))
                return;

            w.WriteStartElement("dest");
            E(w, "CNPJ", dest.CNPJ);
            E(w, "CPF", dest.CPF);
            E(w, "xNome", dest.xNome);
            // enderDest depends only on xLgr; the other address fields alone never produce it.
            if (!string.IsNullOrEmpty(dest.xLgr))
            {
                w.WriteStartElement("enderDest");
                E(w, "xLgr", dest.xLgr);
                E(w, "nro", dest.nro);
                E(w, "xCpl", dest.xCpl);
                E(w, "xBairro", dest.xBairro);
                E(w, "cMun", dest.cMun);
                E(w, "xMun", dest.xMun);
                E(w, "UF", dest.UF);
                E(w, "CEP", dest.CEP);
                E(w, "cPais", dest.cPais);
                E(w, "xPais", dest.xPais);
                E(w, "fone", dest.fone);
                w.WriteEndElement();
            }
            //indIEDest: 1 contribuinte com IE, 2 isento, 9 não contribuinte (sempre 9 na NFC-e)
            if (ide.mod == "65" || string.IsNullOrEmpty(dest.IE))
                E(w, "indIEDest", "9");
            else if (dest.IE.ToUpper() == "ISENTO")
                E(w, "indIEDest", "2");
            else
            {
                // Reached with a non-empty IE other than "ISENTO" (in any letter case) outside
                // model 65; only this branch writes IE.
                E(w, "indIEDest", "1");
                E(w, "IE", dest.IE);
            }
            E(w, "email", dest.email);
            w.WriteEndElement();
        }

        private void EscreverDet(XmlWriter w, int item, DET d)
        {
            w.WriteStartElement("det");
            w.WriteAttributeString("nItem", item.ToString());
            w.WriteStartElement("prod");
            E(w, "cProd", d.cProd);
            // cEAN and cEANTrib bypass E: they are always written, empty when null, and not
            // trimmed.
            w.WriteElementString("cEAN", d.cEAN ?? "");
            E(w, "xProd", d.xProd);
            E(w, "NCM", d.NCM);
            E(w, "CEST", d.cest);
            E(w, "CFOP", d.CFOP);
            E(w, "uCom", d.uCom);
            E(w, "qCom", d.qCom);
            E(w, "vUnCom", d.vUnCom);
            E(w, "vProd", d.vProd);
            w.WriteElementString("cEANTrib", d.cEANTrib ?? "");
            E(w, "uTrib", d.uTrib);
            E(w, "qTrib", d.qTrib);
            E(w, "vUnTrib", d.vUnTrib);
            E(w, "vFrete", d.vFrete);
            E(w, "vDesc", d.vDesc);
            E(w, "indTot", d.indTot);
            // A whitespace-only cProdANP counts as absent, so no comb group is written.
            if (!string.IsNullOrEmpty(d.cProdANP) && d.cProdANP.Trim() != "")
            {
                w.WriteStartElement("comb");
                E(w, "cProdANP", d.cProdANP);
                E(w, "CODIF", d.CODIF);
                E(w, "qTemp", d.qTemp);
                // UFCons is the recipient's UF, or the issuer's when the recipient has none.
                E(w, "UFCons", string.IsNullOrEmpty(dest.UF) ? emit.UF : dest.UF);
                w.WriteEndElement();
            }
            w.WriteEndElement();

            w.WriteStartElement("imposto");
            E(w, "vTotTrib", d.vTotTrib);
            // An index outside the table, such as the default -1, leaves the whole tax group out.
            if (d.icms >= 0 && d.icms < gruposIcms.Length)
            {
                w.WriteStartElement("ICMS");
                // E.g. icms 9 selects ICMSSN101 and writes orig, CSOSN, pCredSN and vCredICMSSN
                // from icms_orig, icms_CSOSN and so on.
                Grupo(w, d, "icms", gruposIcms[d.icms]);
                w.WriteEndElement();
            }
            if (d.ipi >= 0 && d.ipi < gruposIpi.Length)
            {
                w.WriteStartElement("IPI");
                E(w, "cEnq", d.ipi_cIEnq);
                Grupo(w, d, "ipi", gruposIpi[d.ipi]);
                w.WriteEndElement();
            }
            if (d.pis >= 0 && d.pis < gruposPis.Length)
            {
                w.WriteStartElement("PIS");
                Grupo(w, d, "pis", gruposPis[d.pis]);
                w.WriteEndElement();
            }
            if (d.cofins >= 0 && d.cofins < gruposCofins.Length)
            {
                w.WriteStartElement("COFINS");
                Grupo(w, d, "cofins", gruposCofins[d.cofins]);
                w.WriteEndElement();
            }
            w.WriteEndElement();
            w.WriteEndElement();
        }

        //Escreve o grupo com os campos <imposto>_<campo> do item que estão preenchidos
        private static void Grupo(XmlWriter w, DET d, string imposto, string grupo)
        {
            // The first word is the element name and the rest are field names: "PISNT CST" writes
            // PISNT with the value of pis_CST.
            string[] campos = grupo.Split(' ');
            w.WriteStartElement(campos[0]);
            for (int i = 1; i < campos.Length; i++)
                E(w, campos[i], (string)typeof(DET).GetProperty(imposto + "_" + campos[i]).GetValue(d, null));
            w.WriteEndElement();
        }

        private void EscreverTotal(XmlWriter w)
        {
            w.WriteStartElement("total");
            w.WriteStartElement("ICMSTot");
            E(w, "vBC", total.vBC);
            E(w, "vICMS", total.vICMS);
            // vICMSDeson is always written as 0.00; no field supplies it.
            E(w, "vICMSDeson", "0.00");
            E(w, "vFCPUFDest", total.vFCPUFDest);
            E(w, "vICMSUFDest", total.vICMSUFDest);
            E(w, "vICMSUFRemet", total.vICMSUFRemet);
            E(w, "vBCST", total.vBCST);
            E(w, "vST", total.vST);
            E(w, "vProd", total.vProd);
            E(w, "vFrete", total.vFrete);
            E(w, "vSeg", total.vSeg);
            E(w, "vDesc", total.vDesc);
            E(w, "vII", total.vII);
            E(w, "vIPI", total.vIPI);
            E(w, "vPIS", total.vPIS);
            E(w, "vCOFINS", total.vCOFINS);
            E(w, "vOutro", total.vOutro);
            E(w, "vNF", total.vNF);
            E(w, "vTotTrib", total.vTotTrib);
            w.WriteEndElement();
            w.WriteEndElement();
        }

        private void EscreverTransp(XmlWriter w)
        {
            // transp is always written, even when every field is empty.
            w.WriteStartElement("transp");
            E(w, "modFrete", transp.modFrete);
            // transporta needs CNPJ or xNome; IE, address or UF alone do not add it.
            if (!string.IsNullOrEmpty(transp.CNPJ) || !string.IsNullOrEmpty(transp.xNome))
            {
                w.WriteStartElement("transporta");
                E(w, "CNPJ", transp.CNPJ);
                E(w, "xNome", transp.xNome);
                E(w, "IE", transp.IE);
                E(w, "xEnder", transp.xEnder);
                E(w, "xMun", transp.xMun);
                E(w, "UF", transp.UF);
                w.WriteEndElement();
            }
            if (!string.IsNullOrEmpty(transp.veic_placa) && transp.veic_placa.Trim() != "")
            {
                w.WriteStartElement("veicTransp");
                E(w, "placa", transp.veic_placa.Trim());
                E(w, "UF", transp.veic_UF);
                w.WriteEndElement();
            }
            // vol needs qVol or pesoB; the other volume fields alone do not add it.
            if (!string.IsNullOrEmpty(transp.qVol) || !string.IsNullOrEmpty(transp.pesoB))
            {
                w.WriteStartElement("vol");
                E(w, "qVol", transp.qVol);
                E(w, "esp", transp.esp);
                E(w, "marca", transp.marca);
                E(w, "nVol", transp.nVol);
                E(w, "pesoL", transp.pesoL);
                E(w, "pesoB", transp.pesoB);
                w.WriteEndElement();
            }
            w.WriteEndElement();
        }

        private void EscreverCobr(XmlWriter w)
        {
            // cobr is left out only when there is neither an invoice number nor any duplicate.
            if (string.IsNullOrEmpty(cobr.nFat) && cobr.dup.Count == 0)
                return;

            w.WriteStartElement("cobr");
            // When nFat is empty, duplicates are still written, but without a fat group.
            if (!string.IsNullOrEmpty(cobr.nFat))
            {
                w.WriteStartElement("fat");
                E(w, "nFat", cobr.nFat);
                E(w, "vOrig", cobr.vOrig);
                E(w, "vDesc", cobr.vDesc);
                E(w, "vLiq", cobr.vLiq);
                w.WriteEndElement();
            }
            foreach (DUP d in cobr.dup)
            {
                w.WriteStartElement("dup");
                E(w, "nDup", d.nDup);
                E(w, "dVenc", d.dVenc);
                E(w, "vDup", d.vDup);
                w.WriteEndElement();
            }
            w.WriteEndElement();
        }

        //Elemento só quando há valor
        private static void E(XmlWriter w, string nome, string valor)
        {
            // Null or empty values produce no element. Other values are trimmed, so a
            // whitespace-only value writes an empty element.
            if (!string.IsNullOrEmpty(valor))
                w.WriteElementString(nome, valor.Trim());
        }
    }
}
