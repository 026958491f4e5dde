using System;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using ValvoDor.Bll;
using ValvoDor.NFeDistribuicaoDFe100;
using ValvoDor.HomNFeDistribuicaoDFe;

namespace ValvoDor.BuscaNota.DistribuicaoDFe
{
    public class NFeDistribuicaoDFe
    {
        /// <summary>
        /// Dispara serviço para enviar pedido de distribuição de NFe através de último NSU, NSU específico ou chave da NFe
        /// </summary>
        /// <param name="d">Classe DistribuicaoDFe com os dados do pedido</param>
        /// <returns>Sempre nulo; o retorno da solicitação é salvo em caminhoSalvarXml</returns>
        public RetDistribuicaoDFe enviarDistribuicao(DistribuicaoDFe d)
        {
            if (d.tipoAmbiente == 1) //se em produção
            {
                NFeDistribuicaoDFe100.NFeDistribuicaoDFe dist = new NFeDistribuicaoDFe100.NFeDistribuicaoDFe();
                dist.ClientCertificates.Add(d.certificado);

                if (d.tipoBusca == 1) //se busca de último NSU
                {
                    validacoes(d, 1); //realiza validações

                    XmlNode retorno = dist.nfeDistDFeInteresse(montarXmlUltimoNSU(d).DocumentElement);
                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(retorno.OuterXml);

                    doc.Save(d.caminhoSalvarXml);
                }
                else if (d.tipoBusca == 2) //se busca de NSU específico
                {
                    validacoes(d, 2); //realiza validações

                    XmlNode retorno = dist.nfeDistDFeInteresse(montarXmlNSUEspecifico(d).DocumentElement);
                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(retorno.OuterXml);

                    doc.Save(d.caminhoSalvarXml);
                }
                else if (d.tipoBusca == 3) //se busca de chave da NFe
                {
                    validacoes(d, 3); //realiza validações

                    XmlNode retorno = dist.nfeDistDFeInteresse(montarXmlChave(d).DocumentElement);
                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(retorno.OuterXml);

                    doc.Save(d.caminhoSalvarXml);
                }
                else
                {
                    throw new Exception("Tipo de busca não estabelecido");
                }
            }
            else if (d.tipoAmbiente == 2) // se em homologação
            {
                HomNFeDistribuicaoDFe.NFeDistribuicaoDFe dist = new HomNFeDistribuicaoDFe.NFeDistribuicaoDFe();
                dist.ClientCertificates.Add(d.certificado);

                if (d.tipoBusca == 1) //se busca de último NSU
                {
                    validacoes(d, 1); //realiza validações

                    XmlNode retorno = dist.nfeDistDFeInteresse(montarXmlUltimoNSU(d).DocumentElement);
                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(retorno.OuterXml);

                    doc.Save(d.caminhoSalvarXml);
                }
                else if (d.tipoBusca == 2) //se busca de NSU específico
                {
                    validacoes(d, 2); //realiza validações

                    XmlNode retorno = dist.nfeDistDFeInteresse(montarXmlNSUEspecifico(d).DocumentElement);
                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(retorno.OuterXml);

                    doc.Save(d.caminhoSalvarXml);
                }
                else if (d.tipoBusca == 3) //se busca de chave da NFe
                {
                    validacoes(d, 3); //realiza validações

                    XmlNode retorno = dist.nfeDistDFeInteresse(montarXmlChave(d).DocumentElement);
                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(retorno.OuterXml);

                    doc.Save(d.caminhoSalvarXml);
                }
                else
                {
                    throw new Exception("Tipo de busca não estabelecido");
                }
            }
            else
            {
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");
            }

            return null;
        }

        /// <summary>
        /// Realiza validações dos dados para envio da solicitação de distribuição
        /// </summary>
        /// <param name="d">Classe DistribuicaoDFe com os dados do pedido</param>
        private void validacoes(DistribuicaoDFe d, int tipoBusca)
        {
            if (d.tipoAmbiente != 1 && d.tipoAmbiente != 2)
            {
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");
            }

            if (d.cUFAutor == null || d.cUFAutor.Equals(""))
            {
                throw new Exception("UF do autor não estabelecido!");
            }

            if (!(d.CNPJ != null && !d.CNPJ.Equals("")) || (d.CNPJ.Replace("/", "").Replace(".", "").Replace("-", "").Length != 14))
            {
                throw new Exception("CNPJ informado incorretamente!");
            }

            if (tipoBusca == 1) //se busca por último NSU
            {
                if (d.ultNSU == null || d.ultNSU.Equals(""))
                {
                    throw new Exception("Último NSU não informado");
                }
            }
            else if (tipoBusca == 2) //se busca por NSU específico
            {
                if (d.NSU == null || d.NSU.Equals(""))
                {
                    throw new Exception("NSU específico não informado");
                }
            }
            else if (tipoBusca == 3) //se busca por chave da NFe
            {
                if (d.chNFe == null || d.chNFe.Equals(""))
                {
                    throw new Exception("chave da NFe não informada");
                }
            }
            else
            {
                throw new Exception("Tipo de busca incorreto!");
            }
        }

        /// <summary>
        /// Monta o xml de dados para solicitar distribuição através do último NSU
        /// </summary>
        /// <param name="d">Classe DistribuicaoDFe com os dados do pedido</param>
        /// <returns>Documento xml montado</returns>
        private XmlDocument montarXmlUltimoNSU(DistribuicaoDFe d)
        {
            StringBuilder strDocXML = new StringBuilder();
            strDocXML.Append("<distDFeInt xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"1.01\">");
            strDocXML.Append("\t\t\t<tpAmb>" + d.tipoAmbiente + "</tpAmb>");
            strDocXML.Append("\t\t\t<cUFAutor>" + d.cUFAutor + "</cUFAutor>");
            strDocXML.Append("\t\t\t<CNPJ>" + d.CNPJ.Replace("/", "").Replace(".", "").Replace("-", "") + "</CNPJ>");
            strDocXML.Append("\t\t\t    <distNSU>");
            strDocXML.Append("\t\t\t        <ultNSU>" + int.Parse(d.ultNSU).ToString("D15") + "</ultNSU>");
            strDocXML.Append("\t\t\t    </distNSU>");
            strDocXML.Append("\t</distDFeInt>");

            return Xml.StringToXml(strDocXML.ToString());
        }

        /// <summary>
        /// Monta o xml de dados para solicitar distribuição através do NSU específico
        /// </summary>
        /// <param name="d">Classe DistribuicaoDFe com os dados do pedido</param>
        /// <returns>Documento xml montado</returns>
        private XmlDocument montarXmlNSUEspecifico(DistribuicaoDFe d)
        {
            StringBuilder strDocXML = new StringBuilder();
            strDocXML.Append("<distDFeInt xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"1.01\">");
            strDocXML.Append("\t\t\t<tpAmb>" + d.tipoAmbiente + "</tpAmb>");
            strDocXML.Append("\t\t\t<cUFAutor>" + d.cUFAutor + "</cUFAutor>");
            strDocXML.Append("\t\t\t<CNPJ>" + d.CNPJ.Replace("/", "").Replace(".", "").Replace("-", "") + "</CNPJ>");
            strDocXML.Append("\t\t\t    <consNSU>");
            strDocXML.Append("\t\t\t        <NSU>" + int.Parse(d.NSU).ToString("D15") + "</NSU>");
            strDocXML.Append("\t\t\t    </consNSU>");
            strDocXML.Append("\t</distDFeInt>");

            return Xml.StringToXml(strDocXML.ToString());
        }

        /// <summary>
        /// Monta o xml de dados para solicitar distribuição através da chave da NFe
        /// </summary>
        /// <param name="d">Classe DistribuicaoDFe com os dados do pedido</param>
        /// <returns>Documento xml montado</returns>
        private XmlDocument montarXmlChave(DistribuicaoDFe d)
        {
            StringBuilder strDocXML = new StringBuilder();
            strDocXML.Append("<distDFeInt xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"1.01\">");
            strDocXML.Append("\t\t\t<tpAmb>" + d.tipoAmbiente + "</tpAmb>");
            strDocXML.Append("\t\t\t<cUFAutor>" + d.cUFAutor + "</cUFAutor>");
            strDocXML.Append("\t\t\t<CNPJ>" + d.CNPJ.Replace("/", "").Replace(".", "").Replace("-", "") + "</CNPJ>");
            strDocXML.Append("\t\t\t    <consChNFe>");
            strDocXML.Append("\t\t\t        <chNFe>" + d.chNFe + "</chNFe>");
            strDocXML.Append("\t\t\t    </consChNFe>");
            strDocXML.Append("\t</distDFeInt>");

            return Xml.StringToXml(strDocXML.ToString());
        }
    }
}
