/*
 * Queries the status service of the chosen environment for one UF and returns the reply fields.
 * consultarStatus builds a consStatServ request with montarXml. It sends the request through the
 * production or homologation proxy, with the certificate attached and a header carrying the UF and
 * version "3.10". Seven reply elements are then copied into a RetStatusServico. The two branches
 * differ only in the proxy namespace.
 */
using System;
using System.Linq;
using System.Text;
using System.Web;
using System.Web.Services;
using System.Web.Services.Protocols;
using ValvoDor.ProdStatusServico310;
using ValvoDor.BuscaNota.Ambiente;
using System.Security.Cryptography.X509Certificates;
using ValvoDor.Bll;


namespace ValvoDor.BuscaNota.StatusServico
{
    public class StatusServico
    {
        public RetStatusServico consultarStatus(Ambiente.TipoAmbiente ambiente, string uf, X509Certificate2 certificado)
        {
            // The request is built before the environment is checked, so an unsupported
            // environment still builds it and then throws at the final else.
            string conteudo = montarXml(ambiente, uf);

            if (ambiente == Ambiente.TipoAmbiente.producao)
            {
                NfeStatusServico2 ws = new NfeStatusServico2();
                nfeCabecMsg webCabecalho = new nfeCabecMsg();
                webCabecalho.cUF = uf;
                // Both the header version and the versao attribute written by montarXml are fixed
                // at "3.10", whatever NFe version the caller uses elsewhere.
                webCabecalho.versaoDados = "3.10";
                ws.nfeCabecMsgValue = webCabecalho;
                ws.ClientCertificates.Add(certificado);
                // The web call is outside the try below, so transport and SOAP errors reach the
                // caller unwrapped; only reading the reply is rewrapped.
                System.Xml.XmlNode ObjRetorno = ws.nfeStatusServicoNF2(Xml.StringToXml(conteudo.ToString()));

                RetStatusServico objRetorno = new RetStatusServico();

                // The indexer returns null for a missing element, so any absent field throws
                // NullReferenceException. That is rewrapped as "Não foi possível ler o retorno:
                // ...", and no partial result is returned.
                try
                {
                    objRetorno.status = ObjRetorno["cStat"].InnerText;
                    objRetorno.motivo = ObjRetorno["xMotivo"].InnerText;
                    objRetorno.verAplic = ObjRetorno["verAplic"].InnerText;
                    objRetorno.tpAmb = ObjRetorno["tpAmb"].InnerText;
                    objRetorno.tMed = ObjRetorno["tMed"].InnerText;
                    objRetorno.dhRecbto = ObjRetorno["dhRecbto"].InnerText;
                    objRetorno.cUF = ObjRetorno["cUF"].InnerText;
                }
                catch (Exception erro)
                {
                    throw new Exception("Não foi possível ler o retorno: " + erro.Message);
                }

                return objRetorno;
            }
            else if (ambiente == Ambiente.TipoAmbiente.homologacao)
            {
                // Mirrors the production branch using the HomStatusServico310 proxy types.
                ValvoDor.HomStatusServico310.NfeStatusServico2 ws = new ValvoDor.HomStatusServico310.NfeStatusServico2();
                ValvoDor.HomStatusServico310.nfeCabecMsg webCabecalho = new ValvoDor.HomStatusServico310.nfeCabecMsg();
                webCabecalho.cUF = uf;
                webCabecalho.versaoDados = "3.10";
                ws.nfeCabecMsgValue = webCabecalho;
                ws.ClientCertificates.Add(certificado);
                System.Xml.XmlNode ObjRetorno = ws.nfeStatusServicoNF2(Xml.StringToXml(conteudo.ToString()));

                RetStatusServico objRetorno = new RetStatusServico();

                try
                {
                    objRetorno.status = ObjRetorno["cStat"].InnerText;
                    objRetorno.motivo = ObjRetorno["xMotivo"].InnerText;
                    objRetorno.verAplic = ObjRetorno["verAplic"].InnerText;
                    objRetorno.tpAmb = ObjRetorno["tpAmb"].InnerText;
                    objRetorno.tMed = ObjRetorno["tMed"].InnerText;
                    objRetorno.dhRecbto = ObjRetorno["dhRecbto"].InnerText;
                    objRetorno.cUF = ObjRetorno["cUF"].InnerText;
                }
                catch (Exception erro)
                {
                    throw new Exception("Não foi possível ler o retorno: " + erro.Message);
                }

                return objRetorno;
            }
            else
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");

        }

        private string montarXml(Ambiente.TipoAmbiente ambiente, string uf)
        {
            StringBuilder conteudo = new StringBuilder();
            conteudo.Append("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
            conteudo.Append("<consStatServ xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"3.10\">");
            // tpAmb is "1" only when the enum name is exactly "producao"; homologacao, or any
            // other value, gives "2".
            conteudo.Append("    <tpAmb>" + (ambiente.ToString() == "producao" ? "1" : "2") + "</tpAmb>");
            conteudo.Append("    <cUF>" + uf + "</cUF>");
            conteudo.Append("    <xServ>STATUS</xServ>");
            conteudo.Append("</consStatServ>");

            return conteudo.ToString();
        }
    }
}
