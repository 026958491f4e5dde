/*
 * Turns one Evento into a signed event, sends it and stores the result. enviarEvento validates the
 * input, lets the event type pick the montarXml* builder and the event code for the signer, then
 * signs. enviarEventoNotaFiscal wraps the signed evento in envEvento with the lote, saves it to
 * caminhoSalvarXml, validates that file against caminhoSchema, and picks a service client by
 * tipoAmbiente, the key's model digits, versao and uf. On cStat 135 or 155, atualizarXmlEvento
 * overwrites the same file with a procEventoNFe holding the signed evento and a retEvento rebuilt
 * from the reply.
 */
using System;
using System.Linq;
using System.Text;
using System.Xml;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Security.Cryptography;
using System.Security;
using System.IO;
using System.ComponentModel;

namespace ValvoDor.BuscaNota.RecepcaoEvento
{
    public class RecepcaoEvento
    {
        /// <summary>
        /// Event XML for the current call. A montarXml* method builds it, then the signed text
        /// replaces it. It is overwritten at the start of each enviarEvento call.
        /// </summary>
        private string xmlString;
        /// <summary>
        /// Event code handed to the signer: "110111" for Cancelamento, "110110" for CartaCorrecao,
        /// or the caller's eventoManifestacao for Manifestacao. It matches the tpEvento each
        /// builder writes.
        /// </summary>
        private string recepcaoEvento;

        /// <summary>
        /// Runs the steps in a fixed order: common checks, type-specific checks and building,
        /// signing, sending with validation, then rewriting the saved file. Any failure throws and
        /// nothing later runs. Returns the same RetRecepcaoEvento that enviarEventoNotaFiscal
        /// filled.
        /// </summary>
        public RetRecepcaoEvento enviarEvento(Evento evento)
        {
            // The common checks come first, so a null evento fails with the key message instead of
            // a NullReferenceException on evento.tipoEvento below.
            validacoes(evento);


            if (evento.tipoEvento == TipoEvento.Cancelamento)
            {
                // Cancelamento needs the protocol number, which montarXmlCancelamento writes into
                // nProt. Null and empty are both rejected.
                if (evento.protocolo == null || evento.protocolo.Equals(""))
                    throw new Exception("Protocolo da NFe para cancelamento não preenchido");
                // Length is counted on the raw text before escaping: 14 characters fails, 15 and
                // 255 pass, and 256 fails. Escaping in the builder can make the written xJust
                // longer; for example '&' becomes '&amp;'.
                if (evento.jutificativa == null || evento.jutificativa.Length < 15 || evento.jutificativa.Length > 255)
                    throw new Exception("Preencha a justificativa entre 15 a 255 caracteres");

                xmlString = montarXmlCancelamento(evento);
                // Code passed to the signer. It matches the tpEvento and the Id prefix that
                // montarXmlCancelamento writes.
                recepcaoEvento = "110111";
            }
            else if (evento.tipoEvento == TipoEvento.CartaCorrecao)
            {
                // Same raw-length rule with a higher ceiling: 1000 characters pass and 1001 fails.
                // The text becomes xCorrecao.
                if (evento.jutificativa == null || evento.jutificativa.Length < 15 || evento.jutificativa.Length > 1000)
                    throw new Exception("Preencha a justificativa entre 15 a 1000 caracteres");

                xmlString = montarXmlCartaoCorrecao(evento);
                recepcaoEvento = "110110";
            }
            else if (evento.tipoEvento == TipoEvento.Manifestacao)
            {
                // No length rule here. montarXmlManifestacao requires a justification itself, and
                // only for code 210240.
                xmlString = montarXmlManifestacao(evento);
                // The code comes from the caller unchecked, so whatever eventoManifestacao holds
                // becomes tpEvento, part of the Id and the signer's code.
                recepcaoEvento = evento.eventoManifestacao;
            }
            else
                throw new Exception("Tipo de evento não reconhecido (0 (zero) para Carta de Correção, 1 (um) para Cancelamento e 2 (dois) para Manifestação do Destinatário)");

            // The signed text replaces xmlString, and both the send step and the final file use
            // it. The builders' unsigned output is not kept.
            xmlString = assinar(xmlString, evento.certificado, evento.chave, recepcaoEvento, evento.sequenciaEvento);
            RetRecepcaoEvento objRetorno = enviarEventoNotaFiscal(xmlString, evento);
            // Runs only after a successful send, because enviarEventoNotaFiscal throws on every
            // other outcome.
            return atualizarXmlEvento(xmlString, objRetorno, evento.caminhoSalvarXml);
        }

        /// <summary>
        /// Checks run top to bottom, and the first failure throws a plain Exception with a
        /// Portuguese message. evento is tested for null first, so the later property reads cannot
        /// hit a null evento.
        /// </summary>
        private void validacoes(Evento evento)
        {
            if (evento == null || evento.chave == null || evento.chave.Equals(""))
                throw new Exception("Chave não preenchida para o evento solicitado");

            if (evento.caminhoSalvarXml == null || evento.caminhoSalvarXml.Equals(""))
                throw new Exception("Caminho para salvar o XML do evento não especificado");

            if (evento.cnpj == null || evento.cnpj.Equals(""))
                throw new Exception("CNPJ não preenchido");

            if (evento.caminhoSchema == null || evento.caminhoSchema.Equals(""))
                throw new Exception("Caminho do Schema do evento não especificado");

            if (evento.certificado == null)
                throw new Exception("Certificado não especificado");

            if (evento.caminhoSchema == null)
                throw new Exception("Justificativa não preenchida");

            if (evento.lote == null || evento.lote.Equals(""))
                throw new Exception("Lote da NFe não preenchido");

            if (evento.uf == null || evento.uf.Equals(""))
                throw new Exception("Código da UF do emitente não preenchida");

            if (evento.versao == null || evento.versao.Equals(""))
                throw new Exception("Versão do evento não estabelecida");
        }

        private string ToDescriptionString(TipoEvento val)
        {
            DescriptionAttribute[] attributes = (DescriptionAttribute[])val.GetType().GetField(val.ToString()).GetCustomAttributes(typeof(DescriptionAttribute), false);
            return attributes.Length > 0 ? attributes[0].Description : string.Empty;
        }

        /// <summary>
        /// Delegates to AssinaturaRecepcaoEvento.AssinarXml with the element name "evento", the
        /// key, the event code and the sequence. The returned string must still contain
        /// "&lt;evento", because adicionarTags and atualizarXmlEvento cut from there.
        /// </summary>
        private string assinar(string xmlString, X509Certificate2 x509Cert, string chave, string evento, string seqEvento)
        {
            Assinatura.AssinaturaRecepcaoEvento ass = new Assinatura.AssinaturaRecepcaoEvento();

            string xmlAssinado = ass.AssinarXml(xmlString, x509Cert, "evento", chave, evento, seqEvento, "");

            return xmlAssinado;
        }

        /// <summary>
        /// Builds the Cancelamento evento with a fixed sequence: the Id is "ID110111" + chave +
        /// "01" and nSeqEvento is 1. For a 44-character key the Id is 2 + 6 + 44 + 2 = 54
        /// characters. The tab before &lt;evento is dropped later, since adicionarTags and
        /// atualizarXmlEvento start at the first "&lt;evento".
        /// </summary>
        private string montarXmlCancelamento(Evento evento)
        {
            StringBuilder xmlString = new StringBuilder();

            xmlString.Append("	<evento xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + evento.versao + "\">");
            xmlString.Append("		<infEvento Id=\"ID110111" + evento.chave + "01\">");
            xmlString.Append("			<cOrgao>" + evento.uf + "</cOrgao>");
            xmlString.Append("			<tpAmb>" + evento.tipoAmbiente + "</tpAmb>");
            xmlString.Append("			<CNPJ>" + evento.cnpj + "</CNPJ>");
            xmlString.Append("			<chNFe>" + evento.chave + "</chNFe>");
            // Local time with its UTC offset from the zzz specifier, for example -03:00; the 'T'
            // is copied literally. The other inserted values (uf, cnpj, chave, protocolo) are not
            // escaped; only the justification is.
            xmlString.Append("			<dhEvento>" + DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz") + "</dhEvento>");
            xmlString.Append("			<tpEvento>" + 110111 + "</tpEvento>");
            xmlString.Append("			<nSeqEvento>1</nSeqEvento>");
            xmlString.Append("			<verEvento>1.00</verEvento>");
            xmlString.Append("			<detEvento versao=\"" + evento.versao + "\">");
            xmlString.Append("				<descEvento>Cancelamento</descEvento>");
            xmlString.Append("				<nProt>" + evento.protocolo + "</nProt>");
            // SecurityElement.Escape replaces <, >, &, quote and apostrophe with entities so the
            // free text cannot break the markup. A null justification was already rejected in
            // enviarEvento.
            xmlString.Append("				<xJust>" + SecurityElement.Escape(evento.jutificativa) + "</xJust>");
            xmlString.Append("			</detEvento>");
            xmlString.Append("		</infEvento>");
            xmlString.Append("	</evento>");

            return xmlString.ToString();
        }

        /// <summary>
        /// Builds the CartaCorrecao evento, where the caller's sequenciaEvento feeds both the Id
        /// suffix and nSeqEvento. With "02" the Id ends in chave + "02" and nSeqEvento is 2. With
        /// "2" the Id ends in chave + "2" and nSeqEvento is the same.
        /// </summary>
        private string montarXmlCartaoCorrecao(Evento evento)
        {
            StringBuilder xmlString = new StringBuilder();

            xmlString.Append("<evento xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + evento.versao + "\">");
            xmlString.Append("  <infEvento Id=\"ID110110" + evento.chave + evento.sequenciaEvento + "\">");
            xmlString.Append("      <cOrgao>" + evento.uf + "</cOrgao>");
            xmlString.Append("      <tpAmb>" + evento.tipoAmbiente + "</tpAmb>");
            xmlString.Append("      <CNPJ>" + evento.cnpj + "</CNPJ>");
            xmlString.Append("      <chNFe>" + evento.chave + "</chNFe>");
            xmlString.Append("      <dhEvento>" + DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz") + "</dhEvento>");
            xmlString.Append("      <tpEvento>" + 110110 + "</tpEvento>");
            // Convert.ToInt32 throws FormatException for non-numeric text and turns a null
            // sequence into 0.
            xmlString.Append("      <nSeqEvento>" + Convert.ToInt32(evento.sequenciaEvento) + "</nSeqEvento>");
            xmlString.Append("      <verEvento>1.00</verEvento>");
            xmlString.Append("      <detEvento versao=\"" + evento.versao + "\">");
            xmlString.Append("         <descEvento>Carta de Correcao</descEvento>");
            xmlString.Append("         <xCorrecao>" + SecurityElement.Escape(evento.jutificativa) + "</xCorrecao>");
            // Fixed condition-of-use text, written verbatim. It contains no characters that need
            // escaping.
            xmlString.Append("         <xCondUso>A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da operacao ou da prestacao; II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; III - a data de emissao ou de saida.</xCondUso>");
            xmlString.Append("      </detEvento>");
            xmlString.Append("  </infEvento>");
            xmlString.Append("</evento>");

            return xmlString.ToString();
        }

        /// <summary>
        /// Builds the Manifestacao evento with nSeqEvento fixed at 1, taking both the Id prefix and
        /// tpEvento from eventoManifestacao. For example, code "210240" gives the Id "ID210240" +
        /// chave + "01".
        /// </summary>
        private string montarXmlManifestacao(Evento evento)
        {
            StringBuilder xmlString = new StringBuilder();
            xmlString.Append("<evento xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"" + evento.versao + "\">");
            xmlString.Append("  <infEvento Id=\"ID" + evento.eventoManifestacao + evento.chave + "01\">");
            xmlString.Append("      <cOrgao>" + evento.uf + "</cOrgao>");
            xmlString.Append("      <tpAmb>" + evento.tipoAmbiente + "</tpAmb>");
            xmlString.Append("      <CNPJ>" + evento.cnpj + "</CNPJ>");
            xmlString.Append("      <chNFe>" + evento.chave + "</chNFe>");
            xmlString.Append("      <dhEvento>" + DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz") + "</dhEvento>");
            xmlString.Append("      <tpEvento>" + evento.eventoManifestacao + "</tpEvento>");
            xmlString.Append("      <nSeqEvento>" + 1 + "</nSeqEvento>");
            xmlString.Append("      <verEvento>1.00</verEvento>");
            xmlString.Append("      <detEvento versao=\"" + evento.versao + "\">");
            xmlString.Append("         <descEvento>" + evento.DescricaoEventoManifestacao + "</descEvento>");

            // Only code "210240" adds xJust. Its missing-justification check runs here, during
            // building, so it throws before anything is signed or saved. Other codes ignore
            // jutificativa.
            if (evento.eventoManifestacao.Equals("210240"))
            {
                if (evento.jutificativa == "" || evento.jutificativa == null)
                    throw new Exception("Justificativa não preenchida!");

                xmlString.Append("         <xJust>" + SecurityElement.Escape(evento.jutificativa) + "</xJust>");
            }

            xmlString.Append("      </detEvento>");
            xmlString.Append("  </infEvento>");
            xmlString.Append("</evento>");

            return xmlString.ToString();
        }

        /// <summary>
        /// The validator takes a path, not a string, which is why enviarEventoNotaFiscal saves the
        /// file before calling this.
        /// </summary>
        private bool validarXmlEvento(string caminhoXml, string caminhoSchema)
        {
            Validacao.ValidarNota validar = new Validacao.ValidarNota();
            return validar.validarXmlEvento(caminhoXml, caminhoSchema);
        }

        /// <summary>
        /// Parses the text and writes it back out through XmlDocument. Malformed text throws
        /// XmlException from LoadXml before anything is written, and an existing file at caminho is
        /// replaced.
        /// </summary>
        private void salvarXmlEvento(string xmlString, string caminho)
        {
            XmlDocument document = new XmlDocument();
            // With no resolver, LoadXml does not fetch external DTDs or entities referenced by the
            // text.
            document.XmlResolver = null;
            document.LoadXml(xmlString);
            document.Save(caminho);
        }

        /// <summary>
        /// Rewraps any deletion error in a plain Exception that keeps the original message.
        /// File.Delete does not throw when the file is absent.
        /// </summary>
        private void excluirXml(string caminho)
        {
            try
            {
                System.IO.File.Delete(caminho);
            }
            catch (Exception e)
            {
                throw new Exception("Não foi possível excluir o arquivo XML: " + e.Message);
            }
        }

        /// <summary>
        /// Sends the signed evento and reads the reply. It wraps the evento in envEvento, saves and
        /// validates the file, then chooses a service client class by tipoAmbiente, the key's model
        /// digits, versao and uf; each of these throws on a value not listed. Returns the reply
        /// fields only for cStat 135 or 155.
        /// </summary>
        private RetRecepcaoEvento enviarEventoNotaFiscal(string xmlString, Evento evento)
        {
            // Wrapping must come before saving, because the saved file is what the schema
            // validator checks. atualizarXmlEvento later overwrites the same path.
            xmlString = adicionarTags(xmlString, evento.lote, evento);                                          //Monta o XML para envio ao SEFAZ
            salvarXmlEvento(xmlString, evento.caminhoSalvarXml);                                                //Salva o XML com as tags                                       

            // The body runs when validarXmlEvento returns true, so true is the failure result
            // here, and the saved file is removed before throwing.
            if (validarXmlEvento(evento.caminhoSalvarXml, evento.caminhoSchema))                                // Valida o Xml com o Schema passado pelo usuário
            {
                excluirXml(evento.caminhoSalvarXml);                                                            // Se Xml não validado exclui o mesmo
                throw new Exception("XML não validado!");
            }

            // tipoAmbiente 1 uses the Prod* client classes and 2 the Hom* ones; any other value
            // deletes the saved file and throws at the end. Exceptions from the service call
            // itself fall outside the try below and reach the caller unwrapped.
            if (evento.tipoAmbiente == 1)
            {
                XmlNode node = null;

                // The model is read from the two characters at indices 20 and 21 of the key: "55"
                // takes this branch and "65" the next. A key shorter than 22 characters makes
                // Substring throw ArgumentOutOfRangeException, which is not caught here.
                if (evento.chave.Substring(20, 2).Equals("55"))                                          // Verifica o modelo da nota
                {
                    if (evento.versao.Equals("1.00"))
                    {
                        //  Verifica uf da nota (35) é o código da Sefaz de SP
                        // Coloquei para caso seja outro estado ainda seja gerado o xml, porem sem enviar até inserir os dados.
                        if (evento.uf.Equals("35"))
                        {
                            // The 1.00 clients need an nfeCabecMsg header carrying cUF and
                            // versaoDados, plus the certificate for TLS client authentication. The
                            // 4.00 clients below are given only the certificate.
                            ProdRecepcaoEvento310.RecepcaoEvento recepcao = new ProdRecepcaoEvento310.RecepcaoEvento();
                            ProdRecepcaoEvento310.nfeCabecMsg cabec = new ProdRecepcaoEvento310.nfeCabecMsg();
                            cabec.cUF = evento.uf;
                            cabec.versaoDados = evento.versao;
                            recepcao.nfeCabecMsgValue = cabec;
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (evento.uf.Equals("33"))
                        {
                            ProdRecepcaoEvento310_RS.RecepcaoEvento recepcao = new ProdRecepcaoEvento310_RS.RecepcaoEvento();
                            ProdRecepcaoEvento310_RS.nfeCabecMsg cabec = new ProdRecepcaoEvento310_RS.nfeCabecMsg();
                            cabec.cUF = evento.uf;
                            cabec.versaoDados = evento.versao;
                            recepcao.nfeCabecMsgValue = cabec;
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 35 ou 33");
                    }
                    else if (evento.versao.Equals("4.00"))
                    {
                        if (evento.uf.Equals("35"))
                        {
                            ProdRecepcaoEvento400.NFeRecepcaoEvento4 recepcao = new ProdRecepcaoEvento400.NFeRecepcaoEvento4();
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (evento.uf.Equals("33"))
                        {
                            ProdRecepcaoEvento400_RS.NFeRecepcaoEvento4 recepcao = new ProdRecepcaoEvento400_RS.NFeRecepcaoEvento4();
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 35 ou 33");
                    }
                    else
                        throw new Exception("Versão diferente de 1.00 ou 4.00");
                }
                else if (evento.chave.Substring(20, 2).Equals("65"))                                    // NFCe
                {
                    // For model 65 only uf "33" has clients, in both versions; "35" and every
                    // other value throw.
                    if (evento.versao.Equals("1.00"))
                    {
                        if (evento.uf.Equals("33"))
                        {
                            ProdNFCRecepcaoEvento310_RS.RecepcaoEvento recepcao = new ProdNFCRecepcaoEvento310_RS.RecepcaoEvento();
                            ProdNFCRecepcaoEvento310_RS.nfeCabecMsg cabec = new ProdNFCRecepcaoEvento310_RS.nfeCabecMsg();
                            cabec.cUF = evento.uf;
                            cabec.versaoDados = evento.versao;
                            recepcao.nfeCabecMsgValue = cabec;
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 33");
                    }
                    else if (evento.versao.Equals("4.00"))
                    {
                        if (evento.uf.Equals("33"))
                        {
                            ProdNFCRecepcaoEvento400_RS.NFeRecepcaoEvento4 recepcao = new ProdNFCRecepcaoEvento400_RS.NFeRecepcaoEvento4();
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 33");
                    }
                    else
                        throw new Exception("Versão diferente de 1.00 ou 4.00");
                }
                else
                    throw new Exception("Erro ao reconhecer modelo da nota (55 ou 65)");

                // Verifica o status gerado no XML de retorno
                RetRecepcaoEvento retorno = new RetRecepcaoEvento();

                // The try also covers the status check, so a rejected event surfaces as "Não foi
                // possível ler o retorno: Evento não registrado, Status: ..., Motivo: ..." rather
                // than with its own message.
                try
                {
                    // XmlNode's string indexer returns null when no child element has that name. A
                    // missing element, or a null reply, therefore throws NullReferenceException
                    // here, and the catch rewraps it.
                    retorno.status = node["retEvento"]["infEvento"]["cStat"].InnerText;
                    retorno.motivo = node["retEvento"]["infEvento"]["xMotivo"].InnerText;

                    // Every other cStat is thrown as an error, so callers never receive a
                    // RetRecepcaoEvento for a rejected event.
                    if (retorno.status == "135" || retorno.status == "155")   // Status == 135 para evento registrado e vinculado a NFe
                    {                                                       // Status == 155 para evento fora do prazo
                        retorno.tpAmb = node["retEvento"]["infEvento"]["tpAmb"].InnerText;
                        retorno.verAplic = node["retEvento"]["infEvento"]["verAplic"].InnerText;
                        retorno.cOrgao = node["retEvento"]["infEvento"]["cOrgao"].InnerText;
                        retorno.chNFe = node["retEvento"]["infEvento"]["chNFe"].InnerText;
                        retorno.tpEvento = node["retEvento"]["infEvento"]["tpEvento"].InnerText;
                        retorno.nSeqEvento = node["retEvento"]["infEvento"]["nSeqEvento"].InnerText;                        
                        // CNPJDest is optional in the reply: it is read only when present and
                        // non-empty, and cnpjDest stays null otherwise. Every other field read
                        // here is required.
                        XmlNode aux = node["retEvento"]["infEvento"]["CNPJDest"];
                        if (aux != null && !String.IsNullOrEmpty(aux.InnerText))
                            retorno.cnpjDest = aux.InnerText;
                        retorno.dhRegEvento = node["retEvento"]["infEvento"]["dhRegEvento"].InnerText;
                        retorno.nProt = node["retEvento"]["infEvento"]["nProt"].InnerText;
                        return retorno;
                    }
                    else
                        throw new Exception("Evento não registrado, Status: " + retorno.status + ", Motivo: " + retorno.motivo);
                }
                catch (Exception e)
                {
                    throw new Exception("Não foi possível ler o retorno: " + e.Message);
                }
            }
            else if (evento.tipoAmbiente == 2)
            {
                XmlNode node = null;

                if (evento.chave.Substring(20, 2).Equals("55"))                                          // Verifica o modelo da nota
                {
                    if (evento.versao.Equals("1.00"))
                    {
                        //  Verifica uf da nota (35) é o código da Sefaz de SP
                        // Coloquei para caso seja outro estado ainda seja gerado o xml, porem sem enviar até inserir os dados.
                        if (evento.uf.Equals("35"))
                        {
                            HomCancelamento100.RecepcaoEvento recepcao = new HomCancelamento100.RecepcaoEvento();
                            HomCancelamento100.nfeCabecMsg cabec = new HomCancelamento100.nfeCabecMsg();
                            cabec.cUF = evento.uf;
                            cabec.versaoDados = evento.versao;
                            recepcao.nfeCabecMsgValue = cabec;
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (evento.uf.Equals("33"))
                        {
                            HomCancelamento100_RS.RecepcaoEvento recepcao = new HomCancelamento100_RS.RecepcaoEvento();
                            HomCancelamento100_RS.nfeCabecMsg cabec = new HomCancelamento100_RS.nfeCabecMsg();
                            cabec.cUF = evento.uf;
                            cabec.versaoDados = evento.versao;
                            recepcao.nfeCabecMsgValue = cabec;
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 35 ou 33");
                    }
                    else if (evento.versao.Equals("4.00"))
                    {
                        if (evento.uf.Equals("35"))
                        {
                            HomRecepcaoEvento400.NFeRecepcaoEvento4 recepcao = new HomRecepcaoEvento400.NFeRecepcaoEvento4();
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else if (evento.uf.Equals("33"))
                        {
                            HomRecepcaoEvento400_RS.NFeRecepcaoEvento4 recepcao = new HomRecepcaoEvento400_RS.NFeRecepcaoEvento4();
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 35 ou 33");
                    }
                    else
                        throw new Exception("Versão diferente de 1.00 ou 4.00");
                }
                else if (evento.chave.Substring(20, 2).Equals("65"))                                    // NFCe
                {
                    if (evento.versao.Equals("1.00"))
                    {
                        if (evento.uf.Equals("33"))
                        {
                            HomNFCRecepcaoEvento310_RS.RecepcaoEvento recepcao = new HomNFCRecepcaoEvento310_RS.RecepcaoEvento();
                            HomNFCRecepcaoEvento310_RS.nfeCabecMsg cabec = new HomNFCRecepcaoEvento310_RS.nfeCabecMsg();
                            cabec.cUF = evento.uf;
                            cabec.versaoDados = evento.versao;
                            recepcao.nfeCabecMsgValue = cabec;
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 33");
                    }
                    else if (evento.versao.Equals("4.00"))
                    {
                        if (evento.uf.Equals("33"))
                        {
                            HomNFCRecepcaoEvento400_RS.NFeRecepcaoEvento4 recepcao = new HomNFCRecepcaoEvento400_RS.NFeRecepcaoEvento4();
                            recepcao.ClientCertificates.Add(evento.certificado);
                            node = recepcao.nfeRecepcaoEvento(Bll.Xml.StringToXml(xmlString.ToString()));
                        }
                        else
                            throw new Exception("UF diferente de 33");
                    }
                    else
                        throw new Exception("Versão diferente de 1.00 ou 4.00");
                }
                else
                    throw new Exception("Erro ao reconhecer modelo da nota (55 ou 65)");

                // Verifica o status gerado no XML de retorno
                RetRecepcaoEvento retorno = new RetRecepcaoEvento();

                try
                {
                    retorno.status = node["retEvento"]["infEvento"]["cStat"].InnerText;
                    retorno.motivo = node["retEvento"]["infEvento"]["xMotivo"].InnerText;

                    if (retorno.status == "135" || retorno.status == "155")   // Status == 135 para evento registrado e vinculado a NFe
                    {                                                       // Status == 155 para evento fora do prazo
                        retorno.tpAmb = node["retEvento"]["infEvento"]["tpAmb"].InnerText;
                        retorno.verAplic = node["retEvento"]["infEvento"]["verAplic"].InnerText;
                        retorno.cOrgao = node["retEvento"]["infEvento"]["cOrgao"].InnerText;
                        retorno.chNFe = node["retEvento"]["infEvento"]["chNFe"].InnerText;
                        retorno.tpEvento = node["retEvento"]["infEvento"]["tpEvento"].InnerText;
                        retorno.nSeqEvento = node["retEvento"]["infEvento"]["nSeqEvento"].InnerText;
                        XmlNode aux = node["retEvento"]["infEvento"]["CNPJDest"];
                        if (aux != null && !String.IsNullOrEmpty(aux.InnerText))
                            retorno.cnpjDest = aux.InnerText;
                        retorno.dhRegEvento = node["retEvento"]["infEvento"]["dhRegEvento"].InnerText;
                        retorno.nProt = node["retEvento"]["infEvento"]["nProt"].InnerText;
                        return retorno;
                    }
                    else
                        throw new Exception("Evento não registrado, Status: " + retorno.status + ", Motivo: " + retorno.motivo);
                }
                catch (Exception e)
                {
                    throw new Exception("Não foi possível ler o retorno: " + e.Message);
                }
            }
            else
            {
                // Only tipoAmbiente values other than 1 and 2 reach here, and the envEvento file
                // saved above is deleted first.
                excluirXml(evento.caminhoSalvarXml);                                                    // Ambiente inválido, o XML é excluído
                throw new Exception("Tipo do ambiente do servidor não estabelecido!");
            }
        }

        /// <summary>
        /// Prefixes an XML declaration, an envEvento root carrying the event versao, and idLote,
        /// then appends the signed text from its first "&lt;evento" to the end. For example, if
        /// "&lt;evento" starts at index 38 of a 500-character string, tamanho is 462 and characters
        /// 38 to 499 are kept. Any declaration or whitespace before that point is dropped.
        /// </summary>
        private string adicionarTags(string xmlString, string lote, Evento evento)
        {
            string xmlStringCompleta = "<?xml version=\"1.0\" encoding=\"utf-8\"?>";
            xmlStringCompleta += "<envEvento versao=\"" + evento.versao + "\" xmlns=\"http://www.portalfiscal.inf.br/nfe\">";
            xmlStringCompleta += "	<idLote>" + lote + "</idLote>";

            // If "<evento" is absent, IndexOf returns -1 and Substring throws
            // ArgumentOutOfRangeException.
            int inicio = xmlString.IndexOf("<evento");
            int tamanho = xmlString.Length - inicio;

            xmlStringCompleta += xmlString.Substring(inicio, tamanho);
            xmlStringCompleta += "</envEvento>";

            return xmlStringCompleta;
        }

        /// <summary>
        /// Rebuilds the saved file as procEventoNFe: the signed evento, cut from its first
        /// "&lt;evento" as in adicionarTags, followed by a retEvento written from the reply fields.
        /// Neither the lote nor the envEvento wrapper is carried over.
        /// </summary>
        private RetRecepcaoEvento atualizarXmlEvento(string xmlString, RetRecepcaoEvento retorno, string caminho)
        {
            string xmlStringCompleta = "<?xml version=\"1.0\" encoding=\"utf-8\"?>";
            xmlStringCompleta += "<procEventoNFe versao=\"1.00\" xmlns=\"http://www.portalfiscal.inf.br/nfe\">";

            int inicio = xmlString.IndexOf("<evento");
            int tamanho = xmlString.Length - inicio;

            xmlStringCompleta += xmlString.Substring(inicio, tamanho);
            // Values are concatenated unescaped. Null properties, such as cnpjDest when the reply
            // had no CNPJDest, become empty elements because concatenating null yields an empty
            // string. The result must still parse in salvarXmlEvento, or it throws XmlException.
            xmlStringCompleta += "<retEvento xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao =\"1.00\">";
            xmlStringCompleta += "  <infEvento>";
            xmlStringCompleta += "      <tpAmb>" + retorno.tpAmb + "</tpAmb>";
            xmlStringCompleta += "	    <verAplic>" + retorno.verAplic + "</verAplic>";
            xmlStringCompleta += "	    <cOrgao>" + retorno.cOrgao + "</cOrgao>";
            xmlStringCompleta += "	    <cStat>" + retorno.status + "</cStat>";
            xmlStringCompleta += "	    <xMotivo>" + retorno.motivo + "</xMotivo>";
            xmlStringCompleta += "	    <chNFe>" + retorno.chNFe + "</chNFe>";
            xmlStringCompleta += "	    <tpEvento>" + retorno.tpEvento + "</tpEvento>";
            xmlStringCompleta += "	    <xEvento>" + retorno.evento + "</xEvento>";
            xmlStringCompleta += "	    <nSeqEvento>" + retorno.nSeqEvento + "</nSeqEvento>";
            xmlStringCompleta += "	    <CNPJDest>" + retorno.cnpjDest + "</CNPJDest>";
            xmlStringCompleta += "	    <emailDest>" + retorno.emailDest + "</emailDest>";
            xmlStringCompleta += "	    <dhRegEvento>" + retorno.dhRegEvento + "</dhRegEvento>";
            xmlStringCompleta += "	    <nProt>" + retorno.nProt + "</nProt>";
            xmlStringCompleta += "	</infEvento>";
            xmlStringCompleta += "  </retEvento>";
            xmlStringCompleta += "</procEventoNFe>";

            // Replaces the envEvento file written at the same path during sending, so only the
            // procEventoNFe form remains on success.
            salvarXmlEvento(xmlStringCompleta, caminho);

            // Returns the object it was given; nothing read back from the file changes it.
            return retorno;
        }
    }
}
