/*
 * Builds, signs, validates and sends an NF-e number-range request (inutNFe, xServ INUTILIZAR),
 * then saves the request together with the service reply. inutilizar runs the steps in a fixed
 * order. validacoes checks the input, and the Id is built into the id field. montarXml reads that
 * field to produce the XML, and assinaXml signs it. InutilizacaoNumeracao saves the signed file,
 * validates it against the schema and posts it to the proxy chosen by environment, model, version
 * and UF. atualizarXmlInutilizado then rewrites the same file as a ProcInutNFe wrapping request
 * and reply. Failures surface as a plain Exception with a Portuguese message.
 */
using System;
using System.Text;
using System.Xml;
using System.Security.Cryptography.X509Certificates;

namespace ValvoDor.BuscaNota.Inutilizacao
{
    public class InutilizarNumeracao
    {
        /// <summary>
        /// Id of the infInut element. inutilizar assigns it and montarXml reads it, so montarXml
        /// only writes a correct Id after inutilizar has set this field.
        /// </summary>
        private string id;
        /// <summary>
        /// Three-digit series used only inside the Id. The serie element of the XML is written
        /// separately as the literal 1.
        /// </summary>
        private string serie = "001";
        /// <summary>
        /// Two-digit year taken once, when the instance is created. Every request made through the
        /// same instance uses that year, both in the Id and in the ano element.
        /// </summary>
        private string ano = DateTime.Now.ToString("yy");

        public RetInutilizacao inutilizar(ValvoDor.BuscaNota.Inutilizacao.Inutilizacao inutilizacao)
        {
            // Validation runs first, so no XML is built or written for incomplete input.
            validacoes(inutilizacao);

            // Concatenates "ID", UF, year, CNPJ, model, the series "001" and both numbers padded
            // to nine digits. For example, numeracaoInicial "15" and numeracaoFinal "20" end the
            // Id with "000000015000000020". int.Parse throws FormatException for non-numeric text
            // and OverflowException above int.MaxValue, both before anything is written.
            id = "ID" +
                 inutilizacao.uf +
                 ano +
                 inutilizacao.cnpj +
                 inutilizacao.modelo +
                 serie +
                 int.Parse(inutilizacao.numeracaoInicial).ToString("D9") +
                 int.Parse(inutilizacao.numeracaoFinal).ToString("D9");

            string xmlString = montarXml(inutilizacao);

            // The signed string replaces the unsigned one, so everything saved and sent afterwards
            // is the signed XML.
            xmlString = assinaXml(xmlString, inutilizacao.certificado, id);

            RetInutilizacao retorno = InutilizacaoNumeracao(xmlString, inutilizacao);

            // Reached only after the service has accepted the request. The object returned is the
            // one filled from the reply.
            return atualizarXmlInutilizado(xmlString, retorno, inutilizacao);
        }

        /// <summary>
        /// The checks run in order, and the first one that fails throws. The justification must be
        /// 15 to 255 characters long inclusive: 14 characters are rejected and 255 are accepted.
        /// tipoAmbiente is not checked here; InutilizacaoNumeracao rejects any value other than 1
        /// or 2.
        /// </summary>
        void validacoes(ValvoDor.BuscaNota.Inutilizacao.Inutilizacao inutilizacao)
        {
            if ((inutilizacao == null || inutilizacao.caminhoSalvarXml.Equals("")) || inutilizacao.caminhoSalvarXml == null)
                throw new Exception("Caminho para salvar o XML do evento não especificado");

            if (inutilizacao.caminhoSchema.Equals("") || inutilizacao.caminhoSchema == null)
                throw new Exception("Caminho do Schema do evento não especificado");

            if (inutilizacao.certificado == null)
                throw new Exception("Certificado não especificado");

            if (inutilizacao.cnpj.Equals("") || inutilizacao.cnpj == null)
                throw new Exception("CNPJ não preenchido");

            if ((inutilizacao.jutificativa.Length < 15 || inutilizacao.jutificativa.Length > 255) || inutilizacao.jutificativa == null)
                throw new Exception("Justificativa deve conter entre 15 a 255 caracteres");

            if (inutilizacao.numeracaoFinal.Equals("") || inutilizacao.numeracaoFinal == null)
                throw new Exception("Numeração final não preenchida");

            if (inutilizacao.numeracaoInicial.Equals("") || inutilizacao.numeracaoInicial == null)
                throw new Exception("Numeração inicial não preenchida");

            if (inutilizacao.uf.Equals("") || inutilizacao.uf == null)
                throw new Exception("UF não preenchida");

            if (inutilizacao.versao.Equals("") || inutilizacao.versao == null)
                throw new Exception("versão não preenchida");

            if (inutilizacao.modelo.Equals("") || inutilizacao.modelo == null)
                throw new Exception("modelo não preenchido");
        }

        /// <summary>
        /// Builds the ProcInutNFe document by concatenating text. It takes the signed request from
        /// "&lt;inutNFe" to the end of the string, which drops the XML declaration in front of it,
        /// and appends a retInutNFe block made from the reply fields. Reply values are inserted
        /// without escaping, and salvarXmlInutilizacao parses the whole text again, so it must be
        /// well-formed XML.
        /// </summary>
        private RetInutilizacao atualizarXmlInutilizado(string xmlString, RetInutilizacao retorno, ValvoDor.BuscaNota.Inutilizacao.Inutilizacao inutilizacao)
        {
            string xml = "<?xml version=\"1.0\" encoding=\"utf-8\"?>";

            xml += "<ProcInutNFe versao=\"" + inutilizacao.versao + "\" xmlns=\"http://www.portalfiscal.inf.br/nfe\">";

            // fim is the length of the rest of the string, so the substring runs from "<inutNFe"
            // to the end. If "<inutNFe" is absent, inicio is -1 and Substring throws
            // ArgumentOutOfRangeException.
            int inicio = xmlString.IndexOf("<inutNFe");
            int fim = xmlString.Length - inicio;

            xml += xmlString.Substring(inicio, fim);

            xml += "<retInutNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao =\"" + inutilizacao.versao + "\">";
            xml += "  <infInut>";
            xml += "      <tpAmb>" + retorno.tpAmb + "</tpAmb>";
            xml += "\t    <verAplic>" + retorno.verAplic + "</verAplic>";
            xml += "\t    <cStat>" + retorno.cStat + "</cStat>";
            xml += "\t    <xMotivo>" + retorno.xMotivo + "</xMotivo>";
            xml += "\t    <cUF>" + retorno.cUF + "</cUF>";
            xml += "\t    <ano>" + retorno.ano + "</ano>";
            xml += "\t    <CNPJ>" + retorno.CNPJ + "</CNPJ>";
            xml += "\t    <mod>" + retorno.mod + "</mod>";
            xml += "\t    <serie>" + retorno.serie + "</serie>";
            xml += "\t    <nNFIni>" + retorno.nNFIni + "</nNFIni>";
            xml += "\t    <nNFFin>" + retorno.nNFFin + "</nNFFin>";
            xml += "\t    <dhRecbto>" + retorno.dhRecbto + "</dhRecbto>";
            xml += "\t    <nProt>" + retorno.nProt + "</nProt>";
            xml += "\t</infInut>";
            xml += "  </retInutNFe>";
            xml += "</ProcInutNFe>";

            // Overwrites the file saved earlier by InutilizacaoNumeracao, which held only the
            // signed request.
            salvarXmlInutilizacao(xml, inutilizacao.caminhoSalvarXml);

            return retorno;
        }

        /// <summary>
        /// Saves the signed request to caminhoSalvarXml and checks that file against the schema. It
        /// then selects a web-service proxy from tipoAmbiente, modelo, versao and uf, and sends the
        /// XML with the certificate attached.
        /// </summary>
        private RetInutilizacao InutilizacaoNumeracao(string xmlString, ValvoDor.BuscaNota.Inutilizacao.Inutilizacao inutilizacao)
        {
            // The validator reads the file from disk, so the file must be saved before
            // validarXmlInutilizacao runs.
            salvarXmlInutilizacao(xmlString, inutilizacao.caminhoSalvarXml);

            // A true result from the validator counts as failure here: the saved file is deleted,
            // the call throws, and no request is sent.
            if (validarXmlInutilizacao(inutilizacao.caminhoSalvarXml, inutilizacao.caminhoSchema))
            {
                excluirXml(inutilizacao.caminhoSalvarXml);
                throw new System.Exception("XML de Inutilização não validado!");
            }

            // tipoAmbiente 1 uses the Prod* proxies and tipoAmbiente 2 the Hom* proxies. Apart
            // from that, both branches follow the same routing and reply handling.
            if (inutilizacao.tipoAmbiente == 1)
            {
                XmlNode retornoConsulta = null;
                RetInutilizacao retorno = new RetInutilizacao();

                // Routing accepts model 55 with version 3.10 or 4.00 and UF 35 or 33, and model 65
                // only with UF 33. Any other combination throws before a request is made.
                if (inutilizacao.modelo.Equals("55"))
                {
                    if (inutilizacao.versao.Equals("3.10"))
                    {
                        if (inutilizacao.uf.Equals("35"))
                        {
                            ValvoDor.ProdInutilizacao310.NfeInutilizacao2 svrc = new ValvoDor.ProdInutilizacao310.NfeInutilizacao2();

                            // The 3.10 proxies need an nfeCabecMsg header carrying the UF and the
                            // data version "3.10". The 4.00 proxies below are called through
                            // nfeInutilizacaoNF with no header object.
                            ValvoDor.ProdInutilizacao310.nfeCabecMsg cabec = new ValvoDor.ProdInutilizacao310.nfeCabecMsg();

                            cabec.cUF = inutilizacao.uf;
                            cabec.versaoDados = "3.10";

                            svrc.nfeCabecMsgValue = cabec;

                            // The certificate is added to the proxy's ClientCertificates, so it is
                            // presented on the connection to the service.
                            svrc.ClientCertificates.Add(inutilizacao.certificado);

                            // The XML string is converted with Bll.Xml.StringToXml before sending.
                            // The node returned by the proxy is read after the routing block.
                            retornoConsulta = svrc.nfeInutilizacaoNF2(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.ProdInutilizacao310_RS.NfeInutilizacao2 svrs = new ValvoDor.ProdInutilizacao310_RS.NfeInutilizacao2();

                            ValvoDor.ProdInutilizacao310_RS.nfeCabecMsg cabec = new ValvoDor.ProdInutilizacao310_RS.nfeCabecMsg();

                            cabec.cUF = inutilizacao.uf;
                            cabec.versaoDados = "3.10";

                            svrs.nfeCabecMsgValue = cabec;

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF2(Bll.Xml.StringToXml(xmlString.ToString()));
                        }

                        else
                            throw new Exception("UF Emitente diferente de 35 ou 33");
                    }
                    else if (inutilizacao.versao.Equals("4.00"))
                    {
                        if (inutilizacao.uf.Equals("35"))
                        {
                            ValvoDor.ProdInutilizacao400.NFeInutilizacao4 svrc = new ValvoDor.ProdInutilizacao400.NFeInutilizacao4();

                            svrc.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrc.nfeInutilizacaoNF(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.ProdInutilizacao400_RS.NFeInutilizacao4 svrs = new ValvoDor.ProdInutilizacao400_RS.NFeInutilizacao4();

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF Emitente diferente de 35 ou 33");
                    }
                    else
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                }
                else if (inutilizacao.modelo.Equals("65"))
                {
                    if (inutilizacao.versao.Equals("3.10"))
                    {
                        if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.ProdInutilizacaoNFC310_RS.NfeInutilizacao2 svrs = new ValvoDor.ProdInutilizacaoNFC310_RS.NfeInutilizacao2();

                            ValvoDor.ProdInutilizacaoNFC310_RS.nfeCabecMsg cabec = new ValvoDor.ProdInutilizacaoNFC310_RS.nfeCabecMsg();

                            cabec.cUF = inutilizacao.uf;
                            cabec.versaoDados = "3.10";

                            svrs.nfeCabecMsgValue = cabec;

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF2(Bll.Xml.StringToXml(xmlString.ToString()));

                        }
                        else
                            throw new Exception("UF Emitente diferente de 33");
                    }
                    else if (inutilizacao.versao.Equals("4.00"))
                    {
                        if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.ProdInutilizacaoNFC400_RS.NFeInutilizacao4 svrs = new ValvoDor.ProdInutilizacaoNFC400_RS.NFeInutilizacao4();

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF Emitente diferente de 33");
                    }
                    else
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                }
                else
                    throw new Exception("Modelo diferente de 55 ou 65");

                // Only cStat 102 is accepted. Any other status throws, and so does a missing
                // element (NullReferenceException). Both are caught below and rethrown with the
                // "Não foi possível ler o retorno" prefix in front of the original message.
                try
                {
                    retorno.cStat = retornoConsulta["infInut"]["cStat"].InnerText;
                    retorno.xMotivo = retornoConsulta["infInut"]["xMotivo"].InnerText;
                    if (retorno.cStat == "102")
                    {
                        retorno.cStat = retornoConsulta["infInut"]["cStat"].InnerText;
                        retorno.xMotivo = retornoConsulta["infInut"]["xMotivo"].InnerText;
                        retorno.tpAmb = retornoConsulta["infInut"]["tpAmb"].InnerText;
                        retorno.verAplic = retornoConsulta["infInut"]["verAplic"].InnerText;
                        retorno.cUF = retornoConsulta["infInut"]["cUF"].InnerText;
                        retorno.ano = retornoConsulta["infInut"]["ano"].InnerText;
                        retorno.CNPJ = retornoConsulta["infInut"]["CNPJ"].InnerText;
                        retorno.mod = retornoConsulta["infInut"]["mod"].InnerText;
                        retorno.serie = retornoConsulta["infInut"]["serie"].InnerText;
                        retorno.nNFIni = retornoConsulta["infInut"]["nNFIni"].InnerText;
                        retorno.nNFFin = retornoConsulta["infInut"]["nNFFin"].InnerText;
                        retorno.dhRecbto = retornoConsulta["infInut"]["dhRecbto"].InnerText;
                        retorno.nProt = retornoConsulta["infInut"]["nProt"].InnerText;
                        
                        return retorno;
                    }
                    else
                    {
                        throw new Exception("Numeração não Inutilizada, Status: " + retorno.cStat + ", Motivo: " + retorno.xMotivo);
                    }
                }
                catch (Exception ex)
                {
                    // Every failure in the block is wrapped here, including the status rejection
                    // thrown just above, so callers find the status and reason inside this
                    // message.
                    throw new Exception("Não foi possível ler o retorno: " + ex.Message);
                }
            }
            else if (inutilizacao.tipoAmbiente == 2)
            {
                // Mirrors the tipoAmbiente 1 branch with the Hom* proxies and accepts the same
                // model, version and UF combinations.
                XmlNode retornoConsulta = null;
                RetInutilizacao retorno = new RetInutilizacao();

                if (inutilizacao.modelo.Equals("55"))
                {
                    if (inutilizacao.versao.Equals("3.10"))
                    {
                        if (inutilizacao.uf.Equals("35"))
                        {
                            ValvoDor.HomInutilizacao310.NfeInutilizacao2 svrc = new ValvoDor.HomInutilizacao310.NfeInutilizacao2();

                            ValvoDor.HomInutilizacao310.nfeCabecMsg cabec = new ValvoDor.HomInutilizacao310.nfeCabecMsg();

                            cabec.cUF = inutilizacao.uf;
                            cabec.versaoDados = "3.10";

                            svrc.nfeCabecMsgValue = cabec;

                            svrc.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrc.nfeInutilizacaoNF2(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.HomInutilizacao310_RS.NfeInutilizacao2 svrs = new ValvoDor.HomInutilizacao310_RS.NfeInutilizacao2();

                            ValvoDor.HomInutilizacao310_RS.nfeCabecMsg cabec = new ValvoDor.HomInutilizacao310_RS.nfeCabecMsg();

                            cabec.cUF = inutilizacao.uf;
                            cabec.versaoDados = "3.10";

                            svrs.nfeCabecMsgValue = cabec;

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF2(Bll.Xml.StringToXml(xmlString.ToString()));
                        }

                        else
                            throw new Exception("UF Emitente diferente de 35 ou 33");
                    }
                    else if (inutilizacao.versao.Equals("4.00"))
                    {
                        if (inutilizacao.uf.Equals("35"))
                        {
                            ValvoDor.HomInutilizacao400.NFeInutilizacao4 svrc = new ValvoDor.HomInutilizacao400.NFeInutilizacao4();

                            svrc.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrc.nfeInutilizacaoNF(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.HomInutilizacao400_RS.NFeInutilizacao4 svrs = new ValvoDor.HomInutilizacao400_RS.NFeInutilizacao4();

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF Emitente diferente de 35 ou 33");
                    }
                    else
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                }
                else if (inutilizacao.modelo.Equals("65"))
                {
                    if (inutilizacao.versao.Equals("3.10"))
                    {
                        if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.HomInutilizacaoNFC310_RS.NfeInutilizacao2 svrs = new ValvoDor.HomInutilizacaoNFC310_RS.NfeInutilizacao2();

                            ValvoDor.HomInutilizacaoNFC310_RS.nfeCabecMsg cabec = new ValvoDor.HomInutilizacaoNFC310_RS.nfeCabecMsg();

                            cabec.cUF = inutilizacao.uf;
                            cabec.versaoDados = "3.10";

                            svrs.nfeCabecMsgValue = cabec;

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF2(Bll.Xml.StringToXml(xmlString.ToString()));

                        }
                        else
                            throw new Exception("UF Emitente diferente de 33");
                    }
                    else if (inutilizacao.versao.Equals("4.00"))
                    {
                        if (inutilizacao.uf.Equals("33"))
                        {
                            ValvoDor.HomInutilizacaoNFC400_RS.NFeInutilizacao4 svrs = new ValvoDor.HomInutilizacaoNFC400_RS.NFeInutilizacao4();

                            svrs.ClientCertificates.Add(inutilizacao.certificado);

                            retornoConsulta = svrs.nfeInutilizacaoNF(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF Emitente diferente de 33");
                    }
                    else
                        throw new Exception("Versão diferente de 3.10 ou 4.00");
                }
                else
                    throw new Exception("Modelo diferente de 55 ou 65");

                // Reply handling is the same as in the tipoAmbiente 1 branch. Only cStat 102
                // returns; anything else is rethrown with the read-failure prefix.
                try
                {
                    retorno.cStat = retornoConsulta["infInut"]["cStat"].InnerText;
                    retorno.xMotivo = retornoConsulta["infInut"]["xMotivo"].InnerText;
                    if (retorno.cStat == "102")
                    {
                        retorno.cStat = retornoConsulta["infInut"]["cStat"].InnerText;
                        retorno.xMotivo = retornoConsulta["infInut"]["xMotivo"].InnerText;
                        retorno.tpAmb = retornoConsulta["infInut"]["tpAmb"].InnerText;
                        retorno.verAplic = retornoConsulta["infInut"]["verAplic"].InnerText;
                        retorno.cUF = retornoConsulta["infInut"]["cUF"].InnerText;
                        retorno.ano = retornoConsulta["infInut"]["ano"].InnerText;
                        retorno.CNPJ = retornoConsulta["infInut"]["CNPJ"].InnerText;
                        retorno.mod = retornoConsulta["infInut"]["mod"].InnerText;
                        retorno.serie = retornoConsulta["infInut"]["serie"].InnerText;
                        retorno.nNFIni = retornoConsulta["infInut"]["nNFIni"].InnerText;
                        retorno.nNFFin = retornoConsulta["infInut"]["nNFFin"].InnerText;
                        retorno.dhRecbto = retornoConsulta["infInut"]["dhRecbto"].InnerText;
                        retorno.nProt = retornoConsulta["infInut"]["nProt"].InnerText;
                        
                        return retorno;
                    }
                    else
                    {
                        throw new Exception("Numeração não Inutilizada, Status: " + retorno.cStat + ", Motivo: " + retorno.xMotivo);
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Não foi possível ler o retorno: " + ex.Message);
                }
            }
            else
            {
                // Any tipoAmbiente other than 1 or 2 fails here, after the signed file has already
                // been saved and checked against the schema.
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");
            }
        }

        /// <summary>
        /// Deletes the file at caminho. File.Delete does not fail for a file that does not exist.
        /// IO or permission errors are rethrown as a plain Exception with the original message
        /// appended.
        /// </summary>
        private void excluirXml(string caminho)
        {
            try
            {
                System.IO.File.Delete(caminho);
            }
            catch (Exception ex)
            {
                throw new Exception("Não foi possível excluir o arquivo XML: " + ex.Message);
            }
        }

        /// <summary>
        /// Parsing through XmlDocument makes malformed text throw XmlException before anything is
        /// written. Save then creates or overwrites the file at the given path.
        /// </summary>
        private void salvarXmlInutilizacao(string xmlString, string caminhoSalvarXml)
        {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(xmlString);
            doc.Save(caminhoSalvarXml);
        }

        /// <summary>
        /// Produces the unsigned inutNFe text. Only the justification is escaped, with
        /// SecurityElement.Escape; CNPJ, UF, model and version are inserted as given.
        /// Convert.ToInt32 drops leading zeros, so "000015" is written as 15 in nNFIni, while the
        /// Id keeps nine padded digits.
        /// </summary>
        private string montarXml(ValvoDor.BuscaNota.Inutilizacao.Inutilizacao inutilizacao)
        {
            StringBuilder xmlString = new StringBuilder();

            xmlString.Append("<?xml version=\"1.0\" encoding=\"utf-8\"?>");

            xmlString.Append("<inutNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + inutilizacao.versao + "\">");

            // The Id comes from the id field, so this method must run after inutilizar has
            // assigned it.
            xmlString.Append("<infInut Id=\"" + id + "\">");

            xmlString.Append("    <tpAmb>" + inutilizacao.tipoAmbiente + "</tpAmb>");
            xmlString.Append("    <xServ>INUTILIZAR</xServ>");
            xmlString.Append("    <cUF>" + inutilizacao.uf + "</cUF>");
            xmlString.Append("    <ano>" + ano + "</ano>");
            xmlString.Append("    <CNPJ>" + inutilizacao.cnpj + "</CNPJ>");
            xmlString.Append("    <mod>" + inutilizacao.modelo + "</mod>");
            // Written as the literal 1, not from the serie field, which feeds only the Id.
            xmlString.Append("    <serie>" + 1 + "</serie>");
            xmlString.Append("    <nNFIni>" + Convert.ToInt32(inutilizacao.numeracaoInicial) + "</nNFIni>");
            xmlString.Append("    <nNFFin>" + Convert.ToInt32(inutilizacao.numeracaoFinal) + "</nNFFin>");
            xmlString.Append("    <xJust>" + System.Security.SecurityElement.Escape(inutilizacao.jutificativa) + "</xJust>");

            xmlString.Append("</infInut>");
            xmlString.Append("</inutNFe>");

            return xmlString.ToString();
        }

        /// <summary>
        /// Hands signing to AssinaturaInutilizacao, passing the inutNFe tag and the Id computed by
        /// inutilizar.
        /// </summary>
        private string assinaXml(string xmlString, X509Certificate2 certificado, string id)
        {
            ValvoDor.BuscaNota.Assinatura.AssinaturaInutilizacao assinatura = new ValvoDor.BuscaNota.Assinatura.AssinaturaInutilizacao();

            return assinatura.AssinarXml(xmlString, certificado, "inutNFe", id, "");
        }

        /// <summary>
        /// Validates the saved file against the schema path through ValidarNota.validarXmlEvento
        /// and passes its result straight back.
        /// </summary>
        private bool validarXmlInutilizacao(string caminhoXml, string caminhoSchema)
        {
            ValvoDor.BuscaNota.Validacao.ValidarNota validar = new ValvoDor.BuscaNota.Validacao.ValidarNota();

            return validar.validarXmlEvento(caminhoXml, caminhoSchema);
        }
    }
}
