/*
 * Sends one download request per downloadNFe call. montarXml writes the request for the given key,
 * using the CNPJ taken from the certificate's name. The HomNFeDownload client is then given the
 * cUF and versaoDados header and the certificate, and it posts the request's root element.
 */
using System.Security.Cryptography.X509Certificates;
using System.Xml;

namespace ValvoDor.BuscaNota.DownloadNFe
{
    public class DownloadNFe
    {
        /// <summary>
        /// Keeps the text after the last ':' of the certificate's simple name, so
        /// "NAME:12345678000199" yields "12345678000199". With no ':' in the name, LastIndexOf
        /// gives -1 and the whole name is returned.
        /// </summary>
        private static string cnpjCertificado(X509Certificate2 certificado)
        {
            string nome = certificado.GetNameInfo(X509NameType.SimpleName, false);
            return nome.Substring(nome.LastIndexOf(':') + 1);
        }

        public void downloadNFe(string chave, string cUF, string versaoNFe, X509Certificate2 certificado)
        {
            XmlNode node = null;

            HomNFeDownload.nfeCabecMsg cabec = new HomNFeDownload.nfeCabecMsg();
            HomNFeDownload.NfeDownloadNF download = new HomNFeDownload.NfeDownloadNF();
            cabec.cUF = cUF;
            cabec.versaoDados = versaoNFe;
            download.nfeCabecMsgValue = cabec;
            download.ClientCertificates.Add(certificado);
            node = download.nfeDownloadNF(montarXml(chave, versaoNFe, cnpjCertificado(certificado)).DocumentElement);
        }

        private XmlDocument montarXml(string chave, string versaoNFe, string cnpj)
        {
            string xml = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>";
            xml += "<downloadNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + versaoNFe + "\">";
            xml += "<tpAmb>2</tpAmb>";
            xml += "<xServ>DOWNLOAD NFE</xServ>";
            xml += "<CNPJ>" + cnpj + "</CNPJ>";
            xml += "<chNFe>" + chave + "</chNFe>";
            xml += "</downloadNFe>";
            return Bll.Xml.StringToXml(xml);
        }
    }
}
