/*
 * Sends NF-e web service calls as hand-built SOAP 1.2 envelopes and returns the answer element. A
 * concrete client, declared in a namespace of its own, passes a service name and a default
 * endpoint to ServicoSefaz, whose constructor fixes the service namespace and resolves Url once.
 * The abstract class between them binds one operation name and forwards to Chamar. Chamar reads
 * nfeCabecMsgValue, so a header has to be assigned before the call that needs it. It then posts
 * the envelope, parses the reply even when it comes with an HTTP error, turns a SOAP Fault into a
 * SoapException, and otherwise returns the node inside the result element.
 */
using System;
using System.Configuration;
using System.IO;
using System.Net;
using System.Text;
using System.Web.Services.Protocols;
using System.Xml;

namespace ValvoDor.Servicos
{
    /// <summary>
    /// Base dos clientes dos web services do SEFAZ: SOAP 1.2 por HTTP com o certificado de ClientCertificates. O endereço vem
    /// da configuração (appSettings "ValvoDor." + namespace do serviço, ex.: ValvoDor.HomNFC400_RS); sem ela, o do SEFAZ.
    /// </summary>
    public abstract class ServicoSefaz : HttpWebClientProtocol
    {
        /// <summary>
        /// Used both to write the envelope and to find Fault and Body in the reply; elements in any
        /// other namespace are not matched.
        /// </summary>
        private const string SOAP12 = "http://www.w3.org/2003/05/soap-envelope";
        /// <summary>
        /// This namespace is used for nfeCabecMsg and nfeDadosMsg and as the prefix of the SOAP
        /// action.
        /// </summary>
        private readonly string wsdl;

        //cabeçalho dos serviços 3.10 / 1.00
        public nfeCabecMsg nfeCabecMsgValue { get; set; }

        protected ServicoSefaz(string servico, string endereco)
        {
            wsdl = "http://www.portalfiscal.inf.br/nfe/wsdl/" + servico;
            // GetType() is the concrete client, so the key follows its namespace after dropping
            // the first nine characters; for example, ValvoDor.ProdNFe400 reads the key
            // ValvoDor.ProdNFe400. Substring does not check that those characters are the prefix.
            Url = ConfigurationManager.AppSettings["ValvoDor." + GetType().Namespace.Substring("ValvoDor.".Length)] ?? endereco;
        }

        //Envia nfeDadosMsg e devolve o XML de retorno do SEFAZ (o elemento dentro do resultado do método)
        protected XmlNode Chamar(string metodo, XmlNode nfeDadosMsg)
        {
            // An XmlDocument's OuterXml would include its XML declaration, which cannot sit inside
            // Body, so a document is replaced by its root element; any other node is sent as is.
            XmlNode dados = nfeDadosMsg is XmlDocument ? ((XmlDocument)nfeDadosMsg).DocumentElement : nfeDadosMsg;
            StringBuilder envelope = new StringBuilder("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap12:Envelope xmlns:soap12=\"" + SOAP12 + "\">");
            // The Header element is written only when a header object has been assigned; otherwise
            // the envelope goes straight to Body.
            if (nfeCabecMsgValue != null)
                envelope.Append("<soap12:Header><nfeCabecMsg xmlns=\"" + wsdl + "\"><cUF>" + nfeCabecMsgValue.cUF + "</cUF><versaoDados>"
                    + nfeCabecMsgValue.versaoDados + "</versaoDados></nfeCabecMsg></soap12:Header>");
            // The payload is inserted as its serialized OuterXml, so a signed note is sent with
            // its markup exactly as loaded.
            envelope.Append("<soap12:Body><nfeDadosMsg xmlns=\"" + wsdl + "\">" + dados.OuterXml + "</nfeDadosMsg></soap12:Body></soap12:Envelope>");

            // The base protocol's GetWebRequest applies its settings, such as ClientCertificates
            // and Timeout, before the method and content type are set here.
            HttpWebRequest pedido = (HttpWebRequest)GetWebRequest(new Uri(Url));
            pedido.Method = "POST";
            // SOAP 1.2 carries the action as a Content-Type parameter instead of a SOAPAction
            // header; for the NFeAutorizacao4 service, for example, the action ends in
            // NFeAutorizacao4/nfeAutorizacaoLote.
            pedido.ContentType = "application/soap+xml; charset=utf-8; action=\"" + wsdl + "/" + metodo + "\"";
            byte[] corpo = Encoding.UTF8.GetBytes(envelope.ToString());
            // The body has to be written and the stream closed before GetResponse sends the
            // request.
            using (Stream saida = pedido.GetRequestStream())
                saida.Write(corpo, 0, corpo.Length);

            XmlDocument resposta = new XmlDocument();
            try
            {
                using (WebResponse r = pedido.GetResponse())
                    resposta.Load(r.GetResponseStream());
            }
            catch (WebException e) when (e.Response != null)
            {
                using (e.Response)
                    resposta.Load(e.Response.GetResponseStream());
            }

            // XmlNodeList's indexer returns null when the index is past the end, so a reply
            // without a Fault leaves falha null instead of throwing.
            XmlNode falha = resposta.GetElementsByTagName("Fault", SOAP12)[0];
            if (falha != null)
                throw new SoapException(falha.InnerText, SoapException.ServerFaultCode);
            // This walks from Body to the operation's result element and then to its first child,
            // the return the service sent. Load drops whitespace between elements, so FirstChild
            // is an element; an empty Body or an empty result throws NullReferenceException.
            return resposta.GetElementsByTagName("Body", SOAP12)[0].FirstChild.FirstChild;
        }
    }

    /// <summary>
    /// Chamar reads only cUF and versaoDados when it writes the Header.
    /// </summary>
    public class nfeCabecMsg : SoapHeader
    {
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }

    /// <summary>
    /// Each abstract client below binds one operation name to Chamar and leaves the service name
    /// and endpoint to a concrete subclass.
    /// </summary>
    public abstract class Autorizacao : ServicoSefaz
    {
        protected Autorizacao(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeAutorizacaoLote(XmlNode nfeDadosMsg) { return Chamar("nfeAutorizacaoLote", nfeDadosMsg); }
    }

    public abstract class RetAutorizacao : ServicoSefaz
    {
        protected RetAutorizacao(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeRetAutorizacaoLote(XmlNode nfeDadosMsg) { return Chamar("nfeRetAutorizacaoLote", nfeDadosMsg); }
    }

    public abstract class RecepcaoEvento : ServicoSefaz
    {
        protected RecepcaoEvento(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeRecepcaoEvento(XmlNode nfeDadosMsg) { return Chamar("nfeRecepcaoEvento", nfeDadosMsg); }
    }

    public abstract class Consulta2 : ServicoSefaz
    {
        protected Consulta2(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeConsultaNF2(XmlNode nfeDadosMsg) { return Chamar("nfeConsultaNF2", nfeDadosMsg); }
    }

    /// <summary>
    /// The 3.10 and 4.00 queries differ in their operation names, nfeConsultaNF2 versus
    /// nfeConsultaNF, which is why there are two base classes.
    /// </summary>
    public abstract class Consulta4 : ServicoSefaz
    {
        protected Consulta4(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeConsultaNF(XmlNode nfeDadosMsg) { return Chamar("nfeConsultaNF", nfeDadosMsg); }
    }

    public abstract class Inutilizacao2 : ServicoSefaz
    {
        protected Inutilizacao2(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeInutilizacaoNF2(XmlNode nfeDadosMsg) { return Chamar("nfeInutilizacaoNF2", nfeDadosMsg); }
    }

    public abstract class Inutilizacao4 : ServicoSefaz
    {
        protected Inutilizacao4(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeInutilizacaoNF(XmlNode nfeDadosMsg) { return Chamar("nfeInutilizacaoNF", nfeDadosMsg); }
    }

    public abstract class StatusServico2 : ServicoSefaz
    {
        protected StatusServico2(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeStatusServicoNF2(XmlNode nfeDadosMsg) { return Chamar("nfeStatusServicoNF2", nfeDadosMsg); }
    }

    public abstract class DistribuicaoDFe : ServicoSefaz
    {
        protected DistribuicaoDFe(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeDistDFeInteresse(XmlNode nfeDadosMsg) { return Chamar("nfeDistDFeInteresse", nfeDadosMsg); }
    }

    public abstract class DownloadNF : ServicoSefaz
    {
        protected DownloadNF(string servico, string endereco) : base(servico, endereco) { }
        public XmlNode nfeDownloadNF(XmlNode nfeDadosMsg) { return Chamar("nfeDownloadNF", nfeDadosMsg); }
    }
}
