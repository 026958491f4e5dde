/*
 * Sends one note to an authorization web service and returns the receipt data from the reply.
 * Enviar first validates its inputs. It then picks a generated proxy from four facts: the
 * environment, the model code at positions 20–21 of NotaId, versaoNFe, and the UF code at
 * positions 0–1. Each proxy gets the certificate and is sent the enviNFe batch built by MontarXml.
 * Only a reply cStat of "103" goes on to read the receipt number. Every failure leaves as a plain
 * Exception with a prefixed message.
 */
using System;
using ValvoDor.Bll;
using System.Xml;
using System.Xml.Schema;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services;
using System.Web.Services.Protocols;
using ValvoDor.BuscaNota.Ambiente;
using ValvoDor.Retorno;

namespace ValvoDor.BuscaNota.AutorizacaoNFe
{
    public class EnviarNota
    {
        /// <summary>
        /// Returns a Recepcao with Status and Motivo set, and Recibo set only after status "103".
        /// The supported pairs are model 55 with UF 35 or 33, and model 65 with UF 33, each for
        /// versions "3.10" and "4.00"; other values throw inside their branch. For example,
        /// production with NotaId starting "35", "55" at index 20 and version "4.00" uses the
        /// ProdNFe400 proxy.
        /// </summary>
        public Retorno.Recepcao Enviar(Nota nota, long numeroLote, string versaoNFe, X509Certificate2 certificado, Ambiente.TipoAmbiente ambiente)
        {
            try
            {
                // Runs before any Substring on NotaId, so empty fields get a readable message. A
                // non-empty key shorter than 22 characters still reaches Substring(20, 2) and
                // throws ArgumentOutOfRangeException, which the catch below rewraps.
                validacoes(nota, numeroLote, versaoNFe, certificado);

                // Stays null when the environment matches but the model is neither "55" nor "65".
                // In that case the cStat read below throws NullReferenceException, which the catch
                // reports.
                System.Xml.XmlNode ObjRetorno = null;

                //Recebimento do XML de recepção retornado
                Retorno.Recepcao RetRecepcao;

                if (ambiente == ValvoDor.BuscaNota.Ambiente.TipoAmbiente.producao)
                {
                    // Characters 20–21 of the key choose the branch: "55" for NFe and "65" for
                    // NFCe, as the branch comments mark.
                    if (nota.NotaId.Substring(20, 2).Equals("55"))
                    {
                        // NFe
                        if (versaoNFe.Equals("3.10"))
                        {
                            // Characters 0–1 of the key are the UF code. The same value is sent as
                            // cUF in the header, and "35" and "33" each have their own proxy
                            // namespace.
                            if (nota.NotaId.Substring(0, 2).Equals("35"))
                            {
                                // The 3.10 proxies need a nfeCabecMsg header with cUF and
                                // versaoDados, assigned to nfeCabecMsgValue before the call. The
                                // 4.00 proxies are called without a header object.
                                ValvoDor.ProdNFe310.nfeCabecMsg webCabecalho = new ValvoDor.ProdNFe310.nfeCabecMsg();
                                ValvoDor.ProdNFe310.NfeAutorizacao ws = new ValvoDor.ProdNFe310.NfeAutorizacao();
                                webCabecalho.cUF = nota.NotaId.Substring(0, 2);
                                webCabecalho.versaoDados = versaoNFe;
                                ws.nfeCabecMsgValue = webCabecalho;
                                // The certificate goes into the proxy's ClientCertificates so the
                                // HTTPS request presents it; every branch does this before
                                // calling.
                                ws.ClientCertificates.Add(certificado);
                                // MontarXml is evaluated as the argument, so the batch is built
                                // just before the call, and only its enviNFe root element is sent.
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                //RJ
                                ValvoDor.ProdNFe310_RS.nfeCabecMsg webCabecalho = new ValvoDor.ProdNFe310_RS.nfeCabecMsg();
                                ValvoDor.ProdNFe310_RS.NfeAutorizacao ws = new ValvoDor.ProdNFe310_RS.NfeAutorizacao();

                                webCabecalho.cUF = nota.NotaId.Substring(0, 2);
                                webCabecalho.versaoDados = versaoNFe;
                                ws.nfeCabecMsgValue = webCabecalho;
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33 ou 35");
                        }
                        else if (versaoNFe.Equals("4.00"))
                        {
                            // Mirrors the 3.10 branch with the same UF test, but with the
                            // NFeAutorizacao4 proxy types and no header.
                            if (nota.NotaId.Substring(0, 2).Equals("35"))
                            {
                                ValvoDor.ProdNFe400.NFeAutorizacao4 ws = new ValvoDor.ProdNFe400.NFeAutorizacao4();
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                ////RJ
                                ValvoDor.ProdNFe400_RS.NFeAutorizacao4 ws = new ValvoDor.ProdNFe400_RS.NFeAutorizacao4();
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33 ou 35");
                        }
                        else
                            throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                    else if (nota.NotaId.Substring(20, 2).Equals("65"))
                    {
                        //NFCe
                        if (versaoNFe.Equals("3.10"))
                        {
                            // For model 65, only UF "33" has a proxy in either version; any other
                            // UF throws.
                            if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                ValvoDor.ProdNFC310_RS.nfeCabecMsg webCabecalho = new ValvoDor.ProdNFC310_RS.nfeCabecMsg();
                                ValvoDor.ProdNFC310_RS.NfeAutorizacao ws = new ValvoDor.ProdNFC310_RS.NfeAutorizacao();

                                webCabecalho.cUF = nota.NotaId.Substring(0, 2);
                                webCabecalho.versaoDados = versaoNFe;
                                ws.nfeCabecMsgValue = webCabecalho;
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33");
                        }

                        else if (versaoNFe.Equals("4.00"))
                        {
                            if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                ValvoDor.ProdNFC400_RS.NFeAutorizacao4 ws = new ValvoDor.ProdNFC400_RS.NFeAutorizacao4();
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33");
                        }
                        else
                            throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                }

                else if (ambiente == ValvoDor.BuscaNota.Ambiente.TipoAmbiente.homologacao)
                {
                    // Homologation repeats the production tree case for case, using the Hom* proxy
                    // namespaces instead of the Prod* ones.
                    if (nota.NotaId.Substring(20, 2).Equals("55"))
                    {
                        //NFe
                        if (versaoNFe.Equals("3.10"))
                        {
                            if (nota.NotaId.Substring(0, 2).Equals("35"))
                            {
                                HomNFe310.nfeCabecMsg webCabecalho = new HomNFe310.nfeCabecMsg();
                                HomNFe310.NfeAutorizacao ws = new HomNFe310.NfeAutorizacao();

                                webCabecalho.cUF = nota.NotaId.Substring(0, 2);
                                webCabecalho.versaoDados = versaoNFe;
                                ws.nfeCabecMsgValue = webCabecalho;
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                //RJ
                                HomNFe310_RS.nfeCabecMsg webCabecalho = new HomNFe310_RS.nfeCabecMsg();
                                HomNFe310_RS.NfeAutorizacao ws = new HomNFe310_RS.NfeAutorizacao();
                                webCabecalho.cUF = nota.NotaId.Substring(0, 2);
                                webCabecalho.versaoDados = versaoNFe;
                                ws.nfeCabecMsgValue = webCabecalho;
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33 ou 35");
                        }
                        else if (versaoNFe.Equals("4.00"))
                        {
                            if (nota.NotaId.Substring(0, 2).Equals("35"))
                            {
                                HomNFe400.NFeAutorizacao4 ws = new HomNFe400.NFeAutorizacao4();
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                ////RJ
                                HomNFe400_RS.NFeAutorizacao4 ws = new HomNFe400_RS.NFeAutorizacao4();
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33 ou 35");
                        }
                        else
                            throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                    else if (nota.NotaId.Substring(20, 2).Equals("65"))
                    {
                        //NFCe
                        if (versaoNFe.Equals("3.10"))
                        {
                            if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                HomNFC310_RS.nfeCabecMsg webCabecalho = new HomNFC310_RS.nfeCabecMsg();
                                HomNFC310_RS.NfeAutorizacao ws = new HomNFC310_RS.NfeAutorizacao();
                                webCabecalho.cUF = nota.NotaId.Substring(0, 2);
                                webCabecalho.versaoDados = versaoNFe;
                                ws.nfeCabecMsgValue = webCabecalho;
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33");
                        }
                        else if (versaoNFe.Equals("4.00"))
                        {
                            if (nota.NotaId.Substring(0, 2).Equals("33"))
                            {
                                HomNFC400_RS.NFeAutorizacao4 ws = new HomNFC400_RS.NFeAutorizacao4();
                                ws.ClientCertificates.Add(certificado);
                                ObjRetorno = ws.nfeAutorizacaoLote(MontarXml(nota, versaoNFe, numeroLote).DocumentElement);
                            }
                            else
                                throw new Exception("UF diferente de 33");
                        }
                        else
                            throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                }
                else
                    throw new Exception("Tipo do ambiente do servidor não estabelecido!");

                ///Leitura do XML de retorno

                RetRecepcao = new Retorno.Recepcao();
                // The XmlNode indexer returns the first child element with that name, or null if
                // there is none. A reply missing cStat or xMotivo therefore throws
                // NullReferenceException here, which the catch below reports.
                RetRecepcao.Status = ObjRetorno["cStat"].InnerText;
                RetRecepcao.Motivo = ObjRetorno["xMotivo"].InnerText;

                // Any status other than "103" throws with both values, for example "Erro no envio
                // da NFe. Status : 999, Motivo : ..." before the outer prefix is added.
                if (RetRecepcao.Status != "103")
                    throw new Exception("Erro no envio da NFe. Status : " + RetRecepcao.Status + ", Motivo : " + RetRecepcao.Motivo);

                // The receipt comes from nRec inside infRec and is read only after the status
                // check passes.
                RetRecepcao.Recibo = ObjRetorno["infRec"]["nRec"].InnerText;

                return RetRecepcao;
            }
            catch (Exception ex)
            {
                // Every exception, including the ones thrown above, becomes a plain Exception
                // whose message has this prefix. The original type and inner exception are not
                // carried over, so the caller sees messages like "Erro no processo de envio da NFe
                // : Erro no envio da NFe. Status : ...".
                throw new Exception("Erro no processo de envio da NFe : " + ex.Message);
            }
        }

        /// <summary>
        /// Wraps the note in an enviNFe batch string and turns it into an XmlDocument. The note is
        /// copied from its first "&lt;NFe" onward, so a leading declaration is dropped. If
        /// "&lt;NFe" is missing, Substring gets -1 and throws ArgumentOutOfRangeException.
        /// </summary>
        private XmlDocument MontarXml(Nota nota, string versaoNFe, long numeroLote)
        {
            string strXML = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>";
            strXML = strXML + "<enviNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + versaoNFe + "\">";
            // The lot number is zero-padded to 15 digits, so 42 becomes "000000000000042"; a
            // longer number is written in full.
            strXML = strXML + "<idLote>" + numeroLote.ToString("000000000000000") + "</idLote>";
            // indSinc is always 0. After a "103" status, Enviar reads the infRec/nRec receipt from
            // the reply.
            strXML = strXML + "<indSinc>0</indSinc>";

            string strXmlNota = nota.ConteudoXml;

            int nStart = strXmlNota.IndexOf("<NFe");
            int nCount = strXmlNota.Length - nStart;
            strXML = strXML + strXmlNota.Substring(nStart, nCount);

            strXML = strXML + "</enviNFe>";

            Xml xml = new Xml();
            // The assembled string becomes the XmlDocument that every Enviar branch passes on as
            // its DocumentElement.
            XmlDocument XmlEnviar = Xml.StringToXml(strXML);
            return XmlEnviar;
        }

        /// <summary>
        /// Checks in order the note and its key, the file path, the XML content, the lot number,
        /// the version and the certificate, and throws on the first one that is missing. A null
        /// nota is caught by the first test before any member is read.
        /// </summary>
        private bool validacoes(Nota nota, long numeroLote, string versaoNFe, X509Certificate2 certificado)
        {
            //Validar se os dados da chave estão preenchidos
            if (nota == null || nota.NotaId.Equals(""))
                throw new Exception("Chave da nota não preenchida!");

            //Validar o caminho do arquivo Xml
            if (nota.CaminhoFisico == null || nota.CaminhoFisico.Equals(""))
                throw new Exception("Caminho do XML não preenchido!");

            //Validar Conteudo do Xml
            if (nota.ConteudoXml == null || nota.ConteudoXml.Equals(""))
                throw new Exception("Conteúdo XML não preenchido!");

            //Validar o número do lote
            if (numeroLote == 0 || numeroLote.Equals(""))
                throw new Exception("Número de lote não preenchido!");

            //Verifica se a versão não foi estabelecida
            if (versaoNFe == null || versaoNFe.Equals(""))
                throw new Exception("versão da NFe não preenchido!");

            //Verifica se certificado não foi estabelecido
            if (certificado == null)
                throw new Exception("Certificado não estabelecido!");

            return true;
        }
    }
}
