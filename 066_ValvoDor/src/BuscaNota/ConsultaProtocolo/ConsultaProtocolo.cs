/*
 * Queries the status of an issued note by its 44-character key. consultarProtocoloNFe validates
 * the inputs, builds a consSitNFe request and hands both to consultar. consultar picks a generated
 * web-service client by four choices in turn: environment (producao or homologacao), document
 * model from key positions 20–21 (55 or 65), layout version (3.10 or 4.00) and the key's first two
 * characters (35 or 33). The chosen client sends the request with the certificate attached, and
 * seven text fields of the reply are copied into a RetConsultaProtocolo.
 */
using System;
using System.Xml;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using ValvoDor.Bll;
using ValvoDor.ProdConsultaProtocolo310;
using ValvoDor.ProdConsultaProtocolo310_RS;
using ValvoDor.HomConsultaProtocolo310;
using ValvoDor.HomConsultaProtocolo310_RS;
using ValvoDor.ProdNFCConsultaProtocolo310_RS;
using ValvoDor.HomNFCConsultaProtocolo310_RS;

using ValvoDor.ProdConsultaProtocolo400;
using ValvoDor.ProdConsultaProtocolo400_RS;
using ValvoDor.HomConsultaProtocolo400;
using ValvoDor.HomConsultaProtocolo400_RS;
using ValvoDor.ProdNFCConsultaProtocolo400_RS;
using ValvoDor.HomNFCConsultaProtocolo400_RS;

namespace ValvoDor.BuscaNota.ConsultaProtocolo
{
    public class ConsultaProtocolo
    {
        /// <summary>
        /// The order matters. validacoes must run first, because consultar reads fixed substrings
        /// of chave and depends on a 44-character key and a non-empty version.
        /// </summary>
        public RetConsultaProtocolo consultarProtocoloNFe(Ambiente.TipoAmbiente ambiente, string chave,
            X509Certificate2 certificado, string versao)
        {
            validacoes(ambiente, chave, certificado, versao);
            string xmlString = montarXml(ambiente, chave, versao);
            return consultar(xmlString, ambiente, certificado, versao, chave);
        }

        private void validacoes(Ambiente.TipoAmbiente ambiente, string chave, X509Certificate2 certificado, string versao)
        {
            // The 44-character rule guarantees that the Substring calls in consultar, which read
            // positions 0–1 and 20–21, stay within range.
            if (chave.Equals("") || chave.Trim().Length != 44)
            {
                throw new Exception("Chave da NFe não preenchida ou incorreta");
            }

            if (certificado == null)
            {
                throw new Exception("Certificado não especificado");
            }

            // Only emptiness is checked here. Versions other than 3.10 and 4.00 are rejected later
            // in consultar, after the model has been recognised.
            if (versao == null || versao.Equals(""))
            {
                throw new Exception("Versão não especificada");
            }
        }

        /// <summary>
        /// Both environment branches have the same shape: choose a client, call it, then copy the
        /// reply fields. An unrecognised model or version throws at once. A recognised model and
        /// version whose first two key characters match no branch leaves retorno null, and that
        /// fails when the fields are read.
        /// </summary>
        private RetConsultaProtocolo consultar(string xmlString, Ambiente.TipoAmbiente ambiente
            , X509Certificate2 certificado, string versao, string chave)
        {
            if (ambiente == Ambiente.TipoAmbiente.producao)
            {
                //faz o post e traz retorno do SEFAZ
                XmlNode retorno = null;
                // retorno2 is filled only after the service call returns.
                RetConsultaProtocolo retorno2 = new RetConsultaProtocolo();

                //será reconhecido o modelo da nota, pelo qual o serviço é chamado

                #region modelo do documento(NFe = 55, NFCe = 65)

                if (chave.Substring(20, 2).Equals("55"))
                {
                    #region versao 3.10

                    // Version strings are compared exactly, so 3.1 or 4.0 falls through to the
                    // version error. For model 55, keys starting with 35 and with 33 both have
                    // clients.
                    if (versao.Equals("3.10"))
                    {
                        #region SP, TD.10, AP

                        if (chave.Substring(0, 2).Equals("35"))
                        {
                            ProdConsultaProtocolo310.NfeConsulta2 envio = new ProdConsultaProtocolo310.NfeConsulta2();
                            // The 3.10 clients send an nfeCabecMsg header. Its cUF repeats the
                            // key's first two characters, and versaoDados repeats the requested
                            // version.
                            ProdConsultaProtocolo310.nfeCabecMsg cabec = new ProdConsultaProtocolo310.nfeCabecMsg();
                            cabec.cUF = "35";
                            cabec.versaoDados = versao;

                            envio.nfeCabecMsgValue = cabec;
                            // The certificate is attached as the client certificate of the HTTPS
                            // request.
                            envio.ClientCertificates.Add(certificado);

                            // The request string is parsed into an XML document by Xml.StringToXml
                            // and passed to the service, which returns the reply as an XmlNode.
                            retorno = envio.nfeConsultaNF2(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion

                        #region RS

                        else if (chave.Substring(0, 2).Equals("33"))
                        {
                            ProdConsultaProtocolo310_RS.NfeConsulta2 envio = new ProdConsultaProtocolo310_RS.NfeConsulta2();
                            ProdConsultaProtocolo310_RS.nfeCabecMsg cabec = new ProdConsultaProtocolo310_RS.nfeCabecMsg();
                            cabec.cUF = "33";
                            cabec.versaoDados = versao;

                            envio.nfeCabecMsgValue = cabec;
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF2(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    #region versao 4.00

                    else if (versao.Equals("4.00"))
                    {
                        #region SP, TD.10, AP

                        if (chave.Substring(0, 2).Equals("35"))
                        {
                            // The 4.00 clients are created without any nfeCabecMsg header; only
                            // the certificate is set before nfeConsultaNF is called.
                            ProdConsultaProtocolo400.NFeConsultaProtocolo4 envio =
                                new ProdConsultaProtocolo400.NFeConsultaProtocolo4();
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion

                        #region RS

                        else if (chave.Substring(0, 2).Equals("33"))
                        {
                            ProdConsultaProtocolo400_RS.NFeConsultaProtocolo4 envio =
                                new ProdConsultaProtocolo400_RS.NFeConsultaProtocolo4();
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    else
                    {
                        // This is reached for any version other than the exact strings 3.10 and
                        // 4.00.
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                    }
                }
                else if (chave.Substring(20, 2).Equals("65"))
                {
                    #region versao 3.10

                    // For model 65, only keys starting with 33 have a client, in both versions.
                    if (versao.Equals("3.10"))
                    {
                        #region RS

                        if (chave.Substring(0, 2).Equals("33"))
                        {
                            ValvoDor.ProdNFCConsultaProtocolo310_RS.NfeConsulta2 envio = new ProdNFCConsultaProtocolo310_RS.NfeConsulta2();
                            ValvoDor.ProdNFCConsultaProtocolo310_RS.nfeCabecMsg cabec = new ProdNFCConsultaProtocolo310_RS.nfeCabecMsg();
                            cabec.cUF = "33";
                            cabec.versaoDados = versao;

                            envio.nfeCabecMsgValue = cabec;
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF2(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    #region versao 4.00

                    else if (versao.Equals("4.00"))
                    {
                        #region RS

                        if (chave.Substring(0, 2).Equals("33"))
                        {
                            ValvoDor.ProdNFCConsultaProtocolo400_RS.NFeConsultaProtocolo4 envio =
                                new ValvoDor.ProdNFCConsultaProtocolo400_RS.NFeConsultaProtocolo4();
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    else
                    {
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                    }
                }
                else
                {
                    // This is thrown when key positions 20–21 are neither 55 nor 65.
                    throw new Exception("Problema ao reconhecer modelo da nota");
                }
                #endregion

                try
                {
                    // The XmlNode indexer returns the first child element with that name, or null.
                    // A missing element, or a null retorno, raises an exception here, and the
                    // catch rewraps its message.
                    retorno2.status = retorno["cStat"].InnerText;
                    retorno2.motivo = retorno["xMotivo"].InnerText;
                    retorno2.verAplic = retorno["verAplic"].InnerText;
                    retorno2.tpAmb = retorno["tpAmb"].InnerText;
                    retorno2.chNFe = retorno["chNFe"].InnerText;
                    retorno2.dhRecbto = retorno["dhRecbto"].InnerText;
                    retorno2.cUF = retorno["cUF"].InnerText;
                }
                catch (Exception ex)
                {
                    throw new Exception("Não foi possível ler o retorno: " + ex.Message);
                }

                return retorno2;
            }
            else if (ambiente == Ambiente.TipoAmbiente.homologacao)
            {
                //faz o post e traz retorno do SEFAZ
                XmlNode retorno = null;
                RetConsultaProtocolo retorno2 = new RetConsultaProtocolo();

                //será reconhecido o modelo da nota, pelo qual o serviço é chamado
                #region modelo do documento(NFe = 55, NFCe = 65)

                if (chave.Substring(20, 2).Equals("55"))
                {
                    #region versao 3.10

                    // The homologation branch mirrors production case for case, using the Hom
                    // client namespaces. A change to the routing has to be made in both branches.
                    if (versao.Equals("3.10"))
                    {
                        #region SP, TD.10, AP

                        if (chave.Substring(0, 2).Equals("35"))
                        {
                            HomConsultaProtocolo310.NfeConsulta2 envio = new HomConsultaProtocolo310.NfeConsulta2();
                            HomConsultaProtocolo310.nfeCabecMsg cabec = new HomConsultaProtocolo310.nfeCabecMsg();
                            cabec.cUF = "35";
                            cabec.versaoDados = versao;

                            envio.nfeCabecMsgValue = cabec;
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF2(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion

                        #region RS

                        else if (chave.Substring(0, 2).Equals("33"))
                        {
                            HomConsultaProtocolo310_RS.NfeConsulta2 envio = new HomConsultaProtocolo310_RS.NfeConsulta2();
                            HomConsultaProtocolo310_RS.nfeCabecMsg cabec = new HomConsultaProtocolo310_RS.nfeCabecMsg();
                            cabec.cUF = "33";
                            cabec.versaoDados = versao;

                            envio.nfeCabecMsgValue = cabec;
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF2(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    #region versao 4.00

                    else if (versao.Equals("4.00"))
                    {
                        #region SP, TD.10, AP

                        if (chave.Substring(0, 2).Equals("35"))
                        {
                            HomConsultaProtocolo400.NFeConsultaProtocolo4 envio =
                                new HomConsultaProtocolo400.NFeConsultaProtocolo4();
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion

                        #region RS

                        else if (chave.Substring(0, 2).Equals("33"))
                        {
                            HomConsultaProtocolo400_RS.NFeConsultaProtocolo4 envio =
                                new HomConsultaProtocolo400_RS.NFeConsultaProtocolo4();
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    else
                    {
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                    }
                }
                else if (chave.Substring(20, 2).Equals("65"))
                {
                    #region versao 3.10

                    if (versao.Equals("3.10"))
                    {
                        #region RS

                        if (chave.Substring(0, 2).Equals("33"))
                        {
                            HomNFCConsultaProtocolo310_RS.NfeConsulta2 envio = new HomNFCConsultaProtocolo310_RS.NfeConsulta2();
                            HomNFCConsultaProtocolo310_RS.nfeCabecMsg cabec = new HomNFCConsultaProtocolo310_RS.nfeCabecMsg();
                            cabec.cUF = "33";
                            cabec.versaoDados = versao;

                            envio.nfeCabecMsgValue = cabec;
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF2(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    #region versao 4.00

                    else if (versao.Equals("4.00"))
                    {
                        #region RS

                        if (chave.Substring(0, 2).Equals("33"))
                        {
                            HomNFCConsultaProtocolo400_RS.NFeConsultaProtocolo4 envio =
                                new HomNFCConsultaProtocolo400_RS.NFeConsultaProtocolo4();
                            envio.ClientCertificates.Add(certificado);

                            retorno = envio.nfeConsultaNF(Xml.StringToXml(xmlString.ToString()));
                        }

                        #endregion
                    }

                    #endregion

                    else
                    {
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                    }
                }
                else
                {
                    throw new Exception("Problema ao reconhecer modelo da nota");
                }
                #endregion

                try
                {
                    retorno2.status = retorno["cStat"].InnerText;
                    retorno2.motivo = retorno["xMotivo"].InnerText;
                    retorno2.verAplic = retorno["verAplic"].InnerText;
                    retorno2.tpAmb = retorno["tpAmb"].InnerText;
                    retorno2.chNFe = retorno["chNFe"].InnerText;
                    retorno2.dhRecbto = retorno["dhRecbto"].InnerText;
                    retorno2.cUF = retorno["cUF"].InnerText;
                }
                catch (Exception ex)
                {
                    throw new Exception("Não foi possível ler o retorno: " + ex.Message);
                }

                return retorno2;
            }
            else
            {
                // Any ambiente value other than producao and homologacao ends here.
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");
            }
        }

        /// <summary>
        /// Builds the consSitNFe request text. The same versao string goes into the versao
        /// attribute here and, for 3.10, into the header set in consultar.
        /// </summary>
        private string montarXml(Ambiente.TipoAmbiente ambiente, string chave, string versao)
        {
            StringBuilder strDocXML = new StringBuilder();
            strDocXML.Append("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
            strDocXML.Append("<consSitNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + versao + "\">");
            // tpAmb is 1 only when the name of ambiente is producao and 2 otherwise, so
            // homologacao gives 2.
            strDocXML.Append("    <tpAmb>" + (ambiente.ToString() == "producao" ? "1" : "2") + "</tpAmb>");
            strDocXML.Append("    <xServ>CONSULTAR</xServ>");
            // chNFe is written exactly as passed to consultarProtocoloNFe.
            strDocXML.Append("    <chNFe>" + chave + "</chNFe>");
            strDocXML.Append("</consSitNFe>");

            return strDocXML.ToString();
        }


    }
}
