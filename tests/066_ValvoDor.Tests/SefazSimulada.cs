/*
 * Runs a fake SOAP 1.2 service on a fixed localhost port using HttpListener, reading each request
 * body and writing back a result envelope built from string pieces. Each callback starts waiting
 * for the next request before it answers the current one, so requests can overlap, and one lock
 * guards the shared counter and the stored lots. A lot sent with enviNFe stays in memory under its
 * receipt number until a later consReciNFe looks it up. Dispose closes the listener, which ends
 * the chain of callbacks.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;

namespace ValvoDorTests
{
    /// <summary>
    /// Stand-in for SEFAZ (the tests' App.config points the services at it): a SOAP 1.2 server on localhost that
    /// answers by the root of the message. enviNFe: keeps the lot, 103 with a new nRec; consReciNFe: 104 with protNFe,
    /// 100 when the note's signature verifies (digVal = its DigestValue), else 297; envEvento: 128 with retEvento 135
    /// (297 when the event's signature does not verify).
    /// </summary>
    public sealed class SefazSimulada : IDisposable
    {
        private const string NS = "http://www.portalfiscal.inf.br/nfe";
        private const string SOAP12 = "http://www.w3.org/2003/05/soap-envelope";
        private readonly HttpListener ouvinte = new HttpListener();
        /// <summary>
        /// Maps each issued nRec to the received enviNFe element; entries are never removed, so
        /// they last for the life of the instance.
        /// </summary>
        private readonly Dictionary<string, XmlElement> lotes = new Dictionary<string, XmlElement>();
        /// <summary>
        /// Goes up once per request of any kind and feeds both nRec and nProt, so numbers are
        /// unique per instance but have gaps within one service.
        /// </summary>
        private int numero;

        public SefazSimulada()
        {
            ouvinte.Prefixes.Add("http://localhost:18635/");
            ouvinte.Start();
            // Starts the accept loop; from here on, Atender keeps it going.
            ouvinte.BeginGetContext(Atender, null);
        }

        private void Atender(IAsyncResult pedido)
        {
            HttpListenerContext contexto;
            // Once Dispose has closed the listener, EndGetContext throws, and returning without
            // asking for the next request stops the loop.
            try { contexto = ouvinte.EndGetContext(pedido); } catch { return; }
            // Asked for before answering, so a slow or failing response does not hold up the next
            // request.
            ouvinte.BeginGetContext(Atender, null);
            try
            {
                Responder(contexto);
            }
            catch
            {
                // Any exception while answering (bad XML, an unknown nRec, a missing element)
                // turns into a bare HTTP 500.
                contexto.Response.StatusCode = 500;
                contexto.Response.Close();
            }
        }

        private void Responder(HttpListenerContext contexto)
        {
            XmlDocument envelope = new XmlDocument();
            envelope.Load(contexto.Request.InputStream);
            // Takes the wrapper element inside Body, then that wrapper's first child, which is the
            // payload root whose LocalName picks the branch below.
            XmlElement dados = (XmlElement)envelope.GetElementsByTagName("Body", SOAP12)[0].FirstChild.FirstChild;
            string agora = DateTime.Now.ToString("yyyy-MM-dd'T'HH:mm:sszzz");
            string retorno;
            lock (lotes)
            {
                numero++;
                if (dados.LocalName == "enviNFe")
                {
                    // On the fifth request, "33" plus 5 padded to thirteen digits gives
                    // "330000000000005".
                    string nRec = "33" + numero.ToString("0000000000000");
                    lotes[nRec] = dados;
                    retorno = "<retEnviNFe xmlns=\"" + NS + "\" versao=\"3.10\"><tpAmb>2</tpAmb><verAplic>SIMULADA</verAplic><cStat>103</cStat>"
                        + "<xMotivo>Lote recebido com sucesso</xMotivo><cUF>33</cUF><dhRecbto>" + agora + "</dhRecbto><infRec><nRec>" + nRec + "</nRec><tMed>1</tMed></infRec></retEnviNFe>";
                }
                else if (dados.LocalName == "consReciNFe")
                {
                    // An nRec that was never issued makes the dictionary indexer throw, which ends
                    // in the 500 path.
                    XmlElement nfe = (XmlElement)lotes[dados["nRec"].InnerText].GetElementsByTagName("NFe", NS)[0];
                    bool valida = Assinado(nfe);
                    // The access key is the infNFe Id minus its first three characters; if the
                    // note has no DigestValue, the null-conditional leaves digVal empty.
                    retorno = "<retConsReciNFe xmlns=\"" + NS + "\" versao=\"3.10\"><tpAmb>2</tpAmb><verAplic>SIMULADA</verAplic><nRec>" + dados["nRec"].InnerText
                        + "</nRec><cStat>104</cStat><xMotivo>Lote processado</xMotivo><cUF>33</cUF><dhRecbto>" + agora + "</dhRecbto>"
                        + "<protNFe versao=\"3.10\"><infProt><tpAmb>2</tpAmb><verAplic>SIMULADA</verAplic><chNFe>" + nfe["infNFe"].GetAttribute("Id").Substring(3)
                        + "</chNFe><dhRecbto>" + agora + "</dhRecbto><nProt>3331" + numero.ToString("00000000000") + "</nProt><digVal>"
                        + nfe.GetElementsByTagName("DigestValue")[0]?.InnerText + "</digVal>"
                        + (valida ? "<cStat>100</cStat><xMotivo>Autorizado o uso da NF-e</xMotivo>" : "<cStat>297</cStat><xMotivo>Rejeicao: Assinatura difere do calculado</xMotivo>")
                        + "</infProt></protNFe></retConsReciNFe>";
                }
                else
                {
                    // Any root other than enviNFe or consReciNFe is handled as an event lot, and
                    // only its first evento is answered.
                    XmlElement evento = (XmlElement)dados.GetElementsByTagName("evento", NS)[0];
                    XmlElement inf = evento["infEvento"];
                    retorno = "<retEnvEvento xmlns=\"" + NS + "\" versao=\"1.00\"><idLote>" + dados["idLote"].InnerText + "</idLote><tpAmb>2</tpAmb><verAplic>SIMULADA</verAplic>"
                        + "<cOrgao>" + inf["cOrgao"].InnerText + "</cOrgao><cStat>128</cStat><xMotivo>Lote de Evento Processado</xMotivo>"
                        + "<retEvento versao=\"1.00\"><infEvento><tpAmb>2</tpAmb><verAplic>SIMULADA</verAplic><cOrgao>" + inf["cOrgao"].InnerText + "</cOrgao>"
                        + (Assinado(evento) ? "<cStat>135</cStat><xMotivo>Evento registrado e vinculado a NF-e</xMotivo>" : "<cStat>297</cStat><xMotivo>Rejeicao: Assinatura difere do calculado</xMotivo>")
                        + "<chNFe>" + inf["chNFe"].InnerText + "</chNFe><tpEvento>" + inf["tpEvento"].InnerText + "</tpEvento><nSeqEvento>" + inf["nSeqEvento"].InnerText
                        + "</nSeqEvento><dhRegEvento>" + agora + "</dhRegEvento><nProt>3331" + numero.ToString("00000000000") + "</nProt></infEvento></retEvento></retEnvEvento>";
                }
            }

            // Reuses the namespace of the request's wrapper element, so each service gets a
            // response in its own namespace.
            byte[] corpo = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap12:Envelope xmlns:soap12=\"" + SOAP12 + "\"><soap12:Body>"
                + "<nfeResultMsg xmlns=\"" + dados.ParentNode.NamespaceURI + "\">" + retorno + "</nfeResultMsg></soap12:Body></soap12:Envelope>");
            contexto.Response.ContentType = "application/soap+xml; charset=utf-8";
            contexto.Response.OutputStream.Write(corpo, 0, corpo.Length);
            contexto.Response.Close();
        }

        //the enveloped signature of a note or an event, checked in a document of its own
        private static bool Assinado(XmlElement elemento)
        {
            XmlDocument doc = new XmlDocument();
            // Copying into a fresh document means the signature's reference is resolved only
            // against this element, not the whole SOAP envelope.
            doc.LoadXml(elemento.OuterXml);
            XmlNodeList assinatura = doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
            if (assinatura.Count == 0)
                return false;
            SignedXml verificador = new SignedXml(doc);
            verificador.LoadXml((XmlElement)assinatura[0]);
            // With no arguments, the check uses the key carried in the signature's own KeyInfo.
            return verificador.CheckSignature();
        }

        public void Dispose()
        {
            // Closing makes the pending BeginGetContext complete, and Atender then sees
            // EndGetContext fail.
            ouvinte.Close();
        }
    }
}
