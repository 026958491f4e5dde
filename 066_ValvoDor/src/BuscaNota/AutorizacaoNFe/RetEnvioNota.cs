/*
 * Asks a tax web service for the processing result of a previously sent batch, identified by its
 * receipt number, and turns the reply into a RetRecepcao. Enviar first runs validacoes, then
 * builds a consReciNFe request whose tpAmb is 1 or 2 depending on the environment. It picks a web
 * service client from three things: the model code at positions 20-21 of NotaId, the exact version
 * string and the two-character prefix of NotaId. The chosen client is polled every five seconds
 * while the reply's cStat is 105. The final reply is then copied field by field into the result.
 */
using System;
using System.Linq;
using System.Text;
using System.Xml;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using ValvoDor.BuscaNota.Ambiente;
using System.Threading;
using ValvoDor;
using ValvoDor.Retorno;

namespace ValvoDor.BuscaNota.AutorizacaoNFe
{
    /// <summary>
    /// The class holds no state: each Enviar call creates its own request, clients and result, so
    /// nothing carries over between calls.
    /// </summary>
    public class RetEnvioNota
    {

        //Metodo que realiza a consulta da nota
        public ValvoDor.Retorno.RetRecepcao Enviar(string numeroRecibo,
                                    string versaoNFe, X509Certificate2 certificado,
                                    Ambiente.TipoAmbiente ambiente,
                                    Nota nota)
        {

            // Runs before any branching, so an empty receipt number, an empty version or a missing
            // certificate throws before a request is built. The ambiente argument is not checked
            // there; the final else of this method handles it.
            validacoes(numeroRecibo, versaoNFe, certificado, ambiente);

            #region PRODUÇÃO
            // The production and homologation blocks are parallel line for line. They differ only
            // in the tpAmb value written into the request and in which client namespaces (Prod* or
            // Hom*) are instantiated, so a change in one usually has to be repeated in the other.
            if (ambiente == TipoAmbiente.producao)//----------------------------------------------------------------------------  PRODUÇÃO
            {

                // Returned as is at the end. Fields the mapping below does not fill keep their
                // defaults; for example, when the protocol status is not 100, only Motivo and
                // Status are set.
                ValvoDor.Retorno.RetRecepcao dadosNota = new ValvoDor.Retorno.RetRecepcao();

                // Assigned only inside the polling loops below and read by the result mapping at
                // the end of this block.
                XmlNode retornoConsulta = null;
                // Loop flag shared by whichever polling loop runs. Each loop sets it on every pass
                // before the while test, so this starting value never decides anything.
                bool testeXmlConsulta = true;
                #region montagem StringBuilder e inserindo no XmlNode
                // The request is built as a string: versaoNFe goes into the versao attribute and
                // numeroRecibo into nRec, both concatenated as is.
                StringBuilder consultaRecibo = new StringBuilder();
                consultaRecibo.Append("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");

                consultaRecibo.Append("<consReciNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" +
                                                         versaoNFe + "\">");
                // Production requests carry tpAmb 1. The homologation block writes 2 here, which
                // is the only difference between the two request documents.
                consultaRecibo.Append("<tpAmb>" + 1 + "</tpAmb>");
                consultaRecibo.Append("<nRec>" + numeroRecibo + "</nRec>");
                consultaRecibo.Append("</consReciNFe>");

                // Built once per call, and the same node is sent again on every retry of the
                // polling loop.
                XmlNode nodeConsultaNota = Bll.Xml.StringToXml(consultaRecibo.ToString());
                #endregion
                #region NFe
                // Characters 20-21 of NotaId select the branch: 55 here, 65 in the second branch.
                // NotaId must be at least 22 characters long or Substring throws
                // ArgumentOutOfRangeException; for a 44-character key, Substring(20, 2) reads the
                // 21st and 22nd characters.
                if (nota.NotaId.Substring(20, 2).Equals("55"))
                {
                    #region Versao 3.10
                    // Version matching is an exact string comparison, so only "3.10" and "4.00"
                    // are accepted. Values such as "3.1" or "4" fall through to the exception at
                    // the end of this chain.
                    if (versaoNFe.Equals("3.10"))
                    {
                        #region PR
                        // The first two characters of NotaId choose the endpoint (35 or 33 for
                        // this model). The 3.10 branches also send those same characters as cUF in
                        // the header.
                        if (nota.NotaId.Substring(0, 2).Equals("35"))
                        {
                            // Version 3.10 clients get a nfeCabecMsg header carrying cUF and
                            // versaoDados. It is attached through nfeCabecMsgValue before the
                            // first call.
                            ProdRetNFe310.NfeRetAutorizacao prodRetNFe310 = new ProdRetNFe310.NfeRetAutorizacao();
                            ProdRetNFe310.nfeCabecMsg prodRetNFe310Cab = new ProdRetNFe310.nfeCabecMsg();
                            prodRetNFe310Cab.cUF = nota.NotaId.Substring(0, 2);
                            prodRetNFe310Cab.versaoDados = versaoNFe;
                            prodRetNFe310.nfeCabecMsgValue = prodRetNFe310Cab;

                            // Adds the caller's certificate to the client's ClientCertificates, so
                            // it can be presented for client authentication on the HTTPS
                            // connection.
                            prodRetNFe310.ClientCertificates.Add(certificado);

                            // Polling loop: the first call always happens. A reply whose cStat is
                            // 105 makes the current thread sleep 5000 ms and then repeat the call
                            // with the same request; any other cStat ends the loop. There is no
                            // attempt counter, so the thread stays blocked for as long as 105
                            // keeps coming back.
                            do
                            {
                                retornoConsulta = prodRetNFe310.nfeRetAutorizacaoLote(nodeConsultaNota);

                                // XmlNode's string indexer returns the first child element named
                                // cStat directly under the reply root. It therefore checks the
                                // batch-level status, not the one nested in protNFe. If that
                                // element is absent, the indexer yields null and reading InnerText
                                // throws NullReferenceException.
                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region RS
                        else if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            // Same sequence as the branch above, with the ProdRetNFe310_RS client
                            // and header types; only the service class differs.
                            ProdRetNFe310_RS.NfeRetAutorizacao prodRetNFe310 = new ValvoDor.ProdRetNFe310_RS.NfeRetAutorizacao();
                            ProdRetNFe310_RS.nfeCabecMsg prodRetNFe310Cab = new ProdRetNFe310_RS.nfeCabecMsg();
                            prodRetNFe310Cab.cUF = nota.NotaId.Substring(0, 2);
                            prodRetNFe310Cab.versaoDados = versaoNFe;
                            prodRetNFe310.nfeCabecMsgValue = prodRetNFe310Cab;

                            prodRetNFe310.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = prodRetNFe310.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region ERRO DE UF
                        else
                        {
                            // Reached for any NotaId prefix other than 35 or 33 under model 55,
                            // after the request is built but before any web service call.
                            throw new Exception("UF diferente de 33 ou 35");
                        }
                        #endregion
                    }
                    #endregion
                    #region Versão 4.00
                    else if (versaoNFe.Equals("4.00"))
                    {
                        #region PR
                        if (nota.NotaId.Substring(0, 2).Equals("35"))
                        {
                            // Version 4.00 clients are used without a nfeCabecMsg header here;
                            // only the certificate is set before polling starts.
                            ProdRetNFe400.NFeRetAutorizacao4 nRetRecepcao = new ProdRetNFe400.NFeRetAutorizacao4();
                            nRetRecepcao.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = nRetRecepcao.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region RS
                        else if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            // Mirrors the 4.00 branch above, using the ProdRetNFe400_RS client.
                            ProdRetNFe400_RS.NFeRetAutorizacao4 nRetRecepcao = new ProdRetNFe400_RS.NFeRetAutorizacao4();
                            nRetRecepcao.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = nRetRecepcao.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region ERRO DE UF
                        else
                        {
                            throw new Exception("UF diferente de 33 ou 35");
                        }
                        #endregion
                    }
                    #endregion
                    #region Versao diferente de 3.10 ou 4.00
                    else
                    {
                        // Thrown after the request XML has been built but before any network call.
                        throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                    #endregion
                }
                #endregion
                #region NFCe
                else if (nota.NotaId.Substring(20, 2).Equals("65"))//NFC-e RS
                {
                    // For model 65, both versions accept only prefix 33, so a 35 prefix that works
                    // for model 55 throws here.
                    if (versaoNFe.Equals("3.10"))
                    {
                        if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            // A 3.10 client for model 65 with prefix 33; its header and
                            // certificate are set up as in the model 55 3.10 branches.
                            ProdRetNFC310_RS.NfeRetAutorizacao prodRetNFCe310RS = new ValvoDor.ProdRetNFC310_RS.NfeRetAutorizacao();
                            ProdRetNFC310_RS.nfeCabecMsg prodRetNFCe310RSCab = new ProdRetNFC310_RS.nfeCabecMsg();
                            prodRetNFCe310RSCab.cUF = nota.NotaId.Substring(0, 2);
                            prodRetNFCe310RSCab.versaoDados = versaoNFe;
                            prodRetNFCe310RS.nfeCabecMsgValue = prodRetNFCe310RSCab;

                            prodRetNFCe310RS.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = prodRetNFCe310RS.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #region ERRO NA UF
                        else
                        {
                            throw new Exception("UF diferente de 33");
                        }
                        #endregion
                    }
                    #region NFCe Versao 4.00
                    else if (versaoNFe.Equals("4.00"))
                    {
                        if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            // A 4.00 client for model 65; like the other 4.00 branches, it gets no
                            // header before polling.
                            ProdRetNFC400_RS.NFeRetAutorizacao4 prodRetNFCe400RS = new ProdRetNFC400_RS.NFeRetAutorizacao4();
                            prodRetNFCe400RS.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = prodRetNFCe400RS.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #region ERRO NA UF
                        else
                        {
                            throw new Exception("UF diferente de 33");
                        }
                        #endregion
                    }
                    #endregion
                    #region Versao diferente de 3.10 ou 4.00
                    else
                    {
                        throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                    #endregion
                }
                #endregion
                #region Totalizando
                // Result mapping. When the top-level cStat is 104, the protNFe/infProt block is
                // read; for any other value, the batch-level xMotivo and cStat are copied.
                // Example: a reply with cStat 104 and infProt cStat 100 fills all eight fields,
                // while 104 with any other infProt status fills only Motivo and Status.
                if (retornoConsulta["cStat"].InnerText.Equals("104"))
                {
                    // The chained indexers take only the first protNFe child, so if a reply
                    // carries several protocols, only the first one is read.
                    if (retornoConsulta["protNFe"]["infProt"]["cStat"].InnerText.Equals("100"))
                    {
                        dadosNota.Motivo = retornoConsulta["protNFe"]["infProt"]["xMotivo"].InnerText;
                        dadosNota.tpAmb = retornoConsulta["protNFe"]["infProt"]["tpAmb"].InnerText;
                        dadosNota.verAplic = retornoConsulta["protNFe"]["infProt"]["verAplic"].InnerText;
                        dadosNota.chNFe = retornoConsulta["protNFe"]["infProt"]["chNFe"].InnerText;
                        // The reply element is dhRecbto, while the property is named dhRecto; the
                        // text is copied as is, without date parsing.
                        dadosNota.dhRecto = retornoConsulta["protNFe"]["infProt"]["dhRecbto"].InnerText;
                        dadosNota.nProt = retornoConsulta["protNFe"]["infProt"]["nProt"].InnerText;
                        dadosNota.digVal = retornoConsulta["protNFe"]["infProt"]["digVal"].InnerText;
                        dadosNota.Status = retornoConsulta["protNFe"]["infProt"]["cStat"].InnerText;
                    }
                    else
                    {
                        // For a protocol status other than 100, only the reason text and the
                        // status code are kept; tpAmb, chNFe, nProt and the rest stay at their
                        // defaults.
                        dadosNota.Motivo = retornoConsulta["protNFe"]["infProt"]["xMotivo"].InnerText;
                        dadosNota.Status = retornoConsulta["protNFe"]["infProt"]["cStat"].InnerText;
                    }
                }
                else
                {
                    // Covers every final top-level cStat except 104. A value of 105 never reaches
                    // this point, because the polling loop exits only on a different value.
                    dadosNota.Motivo = retornoConsulta["xMotivo"].InnerText;
                    dadosNota.Status = retornoConsulta["cStat"].InnerText;
                } 
                #endregion

                // No exception is raised for a rejected note, so the caller has to inspect Status
                // to tell success from rejection.
                return dadosNota;
            }
            #endregion
            #region HOMOLOGAÇÃO
            else if (ambiente == TipoAmbiente.homologacao)//-------------------------------------------------------------- HOMOLOGAÇÃO
            {
                // Homologation path: same structure as production, but with tpAmb 2 and the Hom*
                // client namespaces.
                ValvoDor.Retorno.RetRecepcao dadosNota = new ValvoDor.Retorno.RetRecepcao();

                XmlNode retornoConsulta = null;
                bool testeXmlConsulta = true;
                #region montagem StringBuilder e inserindo no XmlNode
                StringBuilder consultaRecibo = new StringBuilder();
                consultaRecibo.Append("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");

                consultaRecibo.Append("<consReciNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" +
                                                         versaoNFe + "\">");
                // Homologation requests carry tpAmb 2; everything else in the request matches the
                // production one.
                consultaRecibo.Append("<tpAmb>" + 2 + "</tpAmb>");
                consultaRecibo.Append("<nRec>" + numeroRecibo + "</nRec>");
                consultaRecibo.Append("</consReciNFe>");

                XmlNode nodeConsultaNota = Bll.Xml.StringToXml(consultaRecibo.ToString());
                #endregion

                #region NFe
                if (nota.NotaId.Substring(20, 2).Equals("55"))
                {
                    #region Versao 3.10
                    if (versaoNFe.Equals("3.10"))
                    {
                        #region PR
                        // Prefix 35 selects the HomRetNFe310 client for model 55; prefix 33
                        // selects the _RS variant below.
                        if (nota.NotaId.Substring(0, 2).Equals("35"))
                        {
                            HomRetNFe310.NfeRetAutorizacao homRetNFe310 = new HomRetNFe310.NfeRetAutorizacao();
                            HomRetNFe310.nfeCabecMsg homRetNFe310Cab = new HomRetNFe310.nfeCabecMsg();
                            homRetNFe310Cab.cUF = nota.NotaId.Substring(0, 2);
                            homRetNFe310Cab.versaoDados = versaoNFe;
                            homRetNFe310.nfeCabecMsgValue = homRetNFe310Cab;

                            homRetNFe310.ClientCertificates.Add(certificado);

                            // Same polling rule as in production: call again every 5 seconds while
                            // the top-level cStat is 105, with no limit on the number of attempts.
                            do
                            {
                                retornoConsulta = homRetNFe310.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region RS
                        else if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            HomRetNFe310_RS.NfeRetAutorizacao homRetNFe310 = new HomRetNFe310_RS.NfeRetAutorizacao();
                            HomRetNFe310_RS.nfeCabecMsg homRetNFe310Cab = new HomRetNFe310_RS.nfeCabecMsg();
                            homRetNFe310Cab.cUF = nota.NotaId.Substring(0, 2);
                            homRetNFe310Cab.versaoDados = versaoNFe;
                            homRetNFe310.nfeCabecMsgValue = homRetNFe310Cab;

                            homRetNFe310.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = homRetNFe310.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region ERRO DE UF
                        else
                        {
                            throw new Exception("UF diferente de 33 ou 35");
                        }
                        #endregion
                    }
                    #endregion
                    #region Versão 4.00
                    else if (versaoNFe.Equals("4.00"))
                    {
                        #region PR
                        if (nota.NotaId.Substring(0, 2).Equals("35"))
                        {
                            // The 4.00 homologation client is used without a header; only the
                            // certificate is configured.
                            HomRetNFe400.NFeRetAutorizacao4 nRetRecepcao = new HomRetNFe400.NFeRetAutorizacao4();
                            nRetRecepcao.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = nRetRecepcao.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region RS
                        else if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            HomRetNFe400_RS.NFeRetAutorizacao4 nRetRecepcao = new HomRetNFe400_RS.NFeRetAutorizacao4();
                            nRetRecepcao.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = nRetRecepcao.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #endregion
                        #region ERRO DE UF
                        else
                        {
                            throw new Exception("UF diferente de 33 ou 35");
                        }
                        #endregion
                    }
                    #endregion
                    #region Versao diferente de 3.10 ou 4.00
                    else
                    {
                        throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                    #endregion
                }
                #endregion
                #region NFCe
                else if (nota.NotaId.Substring(20, 2).Equals("65"))//NFC-e RS
                {
                    #region Versão 3.10
                    if (versaoNFe.Equals("3.10"))
                    {
                        // Model 65 in homologation also accepts only prefix 33, for both versions.
                        if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            HomRetNFC310_RS.NfeRetAutorizacao homRetNFCe310RS = new HomRetNFC310_RS.NfeRetAutorizacao();
                            HomRetNFC310_RS.nfeCabecMsg homRetNFCe310RSCab = new ValvoDor.HomRetNFC310_RS.nfeCabecMsg();
                            homRetNFCe310RSCab.cUF = nota.NotaId.Substring(0, 2);
                            homRetNFCe310RSCab.versaoDados = versaoNFe;
                            homRetNFCe310RS.nfeCabecMsgValue = homRetNFCe310RSCab;

                            homRetNFCe310RS.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = homRetNFCe310RS.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #region ERRO NA UF
                        else
                        {
                            throw new Exception("UF diferente de 33");
                        }
                        #endregion
                    }
                    #endregion
                    #region NFCe Versao 4.00
                    else if (versaoNFe.Equals("4.00"))
                    {
                        if (nota.NotaId.Substring(0, 2).Equals("33"))
                        {
                            // The 4.00 homologation client for model 65; like its production
                            // counterpart, it gets no header.
                            HomRetNFC400_RS.NFeRetAutorizacao4 homRetNFCe400RS = new HomRetNFC400_RS.NFeRetAutorizacao4();
                            homRetNFCe400RS.ClientCertificates.Add(certificado);

                            do
                            {
                                retornoConsulta = homRetNFCe400RS.nfeRetAutorizacaoLote(nodeConsultaNota);

                                if (retornoConsulta["cStat"].InnerText.Equals("105"))
                                {
                                    testeXmlConsulta = true;
                                    Thread.Sleep(5000); //aguarda 5 segundos para reconsultar o retorno da nota.
                                }
                                else
                                {
                                    testeXmlConsulta = false;
                                }
                            } while (testeXmlConsulta);
                        }
                        #region ERRO NA UF
                        else
                        {
                            throw new Exception("UF diferente de 33");
                        }
                        #endregion
                    }
                    #endregion
                    #region Versao diferente de 3.10 ou 4.00
                    else
                    {
                        throw new Exception("Versão da NFe diferente de 3.10 ou 4.00");
                    }
                    #endregion
                }
                #endregion
                #region Totalizando
                // Same mapping as the production block, so any change to which fields are
                // extracted must be made in both places.
                if (retornoConsulta["cStat"].InnerText.Equals("104"))
                {
                    if (retornoConsulta["protNFe"]["infProt"]["cStat"].InnerText.Equals("100"))
                    {
                        dadosNota.Motivo = retornoConsulta["protNFe"]["infProt"]["xMotivo"].InnerText;
                        dadosNota.tpAmb = retornoConsulta["protNFe"]["infProt"]["tpAmb"].InnerText;
                        dadosNota.verAplic = retornoConsulta["protNFe"]["infProt"]["verAplic"].InnerText;
                        dadosNota.chNFe = retornoConsulta["protNFe"]["infProt"]["chNFe"].InnerText;
                        dadosNota.dhRecto = retornoConsulta["protNFe"]["infProt"]["dhRecbto"].InnerText;
                        dadosNota.nProt = retornoConsulta["protNFe"]["infProt"]["nProt"].InnerText;
                        dadosNota.digVal = retornoConsulta["protNFe"]["infProt"]["digVal"].InnerText;
                        dadosNota.Status = retornoConsulta["protNFe"]["infProt"]["cStat"].InnerText;
                    }
                    else
                    {
                        dadosNota.Motivo = retornoConsulta["protNFe"]["infProt"]["xMotivo"].InnerText;
                        dadosNota.Status = retornoConsulta["protNFe"]["infProt"]["cStat"].InnerText;
                    }
                }
                else
                {
                    dadosNota.Motivo = retornoConsulta["xMotivo"].InnerText;
                    dadosNota.Status = retornoConsulta["cStat"].InnerText;
                }
                #endregion

                // The homologation result, filled by the same rules as the production one.
                return dadosNota;
            }
            #endregion
            else
            {
                // Reached for any ambiente value other than producao or homologacao; validacoes
                // does not check this argument.
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");
            }
        }

        /// <summary>
        /// The checks compare the strings with "" using ==, so a null numeroRecibo or versaoNFe
        /// passes here. A null version then throws NullReferenceException at the first
        /// versaoNFe.Equals, and a null receipt is concatenated as empty text into nRec.
        /// </summary>
        private void validacoes(string numeroRecibo, string versaoNFe, X509Certificate2 certificado,
                                Ambiente.TipoAmbiente ambiente)
        {
            if (numeroRecibo == "")
            {
                throw new Exception("Número do recibo não preenchido!");
            }
            if (versaoNFe == "")
            {
                throw new Exception("Versão da NFe não preenchida!");
            }
            // Only a null certificate is rejected; its expiry or private key is not examined here.
            if (certificado == null)
            {
                throw new Exception("Certificado não estabelecido!");
            }
        }

    }
}
