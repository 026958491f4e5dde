/*
 * Runs the note workflow end to end with the shared Ambiente fixture. The tests build and save a
 * note, sign it, check it against the 3.10 schema, send a batch, query the receipt, store the
 * authorized XML, and send cancellation and correction events. Every test uses the certificate
 * looked up by serial in the constructor. Most start from NovaNota, which fills in one RJ
 * homologation sale; NotaAssinada then saves and signs a model 65 note built from it.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;
using ValvoDor;
using ValvoDor.BuscaNota.Ambiente;
using ValvoDor.BuscaNota.Assinatura;
using ValvoDor.BuscaNota.AutorizacaoNFe;
using ValvoDor.BuscaNota.RecepcaoEvento;
using ValvoDor.BuscaNota.Validacao;
using ValvoDor.Model.Nota;
using Xunit;

namespace ValvoDorTests
{
    /// <summary>
    /// xUnit runs the tests of one collection one at a time, so sharing Serial keeps them out of
    /// parallel runs. IClassFixture creates a single Ambiente for the whole class and disposes of
    /// it after the last test.
    /// </summary>
    [Collection("Serial")]
    public class NotaTests : IClassFixture<Ambiente>
    {
        /// <summary>
        /// The expected keys for models 55 and 65, built from NovaNota's fields; they differ only
        /// in the model digits and the final check digit.
        /// </summary>
        private const string Chave55 = "33240111222333000181550010000001231000001233";
        private const string Chave65 = "33240111222333000181650010000001231000001236";
        /// <summary>
        /// Used both when signing and when recomputing cHashQRCode in the QR test.
        /// </summary>
        private const string Csc = "CSCDETESTE123";
        private readonly Ambiente ambiente;
        private readonly X509Certificate2 cert;
        /// <summary>
        /// The trailing slash is trimmed and exactly one is added back, so relative names such as
        /// NFeSchemas/... join correctly.
        /// </summary>
        private readonly string pasta = AppDomain.CurrentDomain.BaseDirectory.TrimEnd('/') + "/";

        public NotaTests(Ambiente ambiente)
        {
            this.ambiente = ambiente;
            //as the callers take it: by the serial of [NotaFiscal]SerialCert
            cert = new ValvoDor.BuscaNota.Certificado.Certificado().buscaPorSerial(ambiente.Certificado.SerialNumber);
        }

        //a note filled as 026's MontarNota fills it (RJ, homologation, one item)
        private Nota NovaNota(string modelo, string produto = "CABO USB")
        {
            // Every note uses the 3.10 layout, matching the 3.10 schemas and the "3.10" version
            // string the sending tests pass.
            Nota nota = new Nota(new NFeContexto(false, ValvoDor.Versao.NFeVersao.Versao310));
            nota.ide.cUF = "33"; nota.ide.natOp = "VENDA"; nota.ide.indPag = "0"; nota.ide.mod = modelo; nota.ide.serie = "1";
            nota.ide.nNF = "123"; nota.ide.cNF = "00000123"; nota.ide.dEmi = nota.ide.dhEmi = "2024-01-15"; nota.ide.tpNF = "1";
            nota.ide.idDest = "1"; nota.ide.cMunFG = "3304557"; nota.ide.tpImp = "1"; nota.ide.tpEmis = "1"; nota.ide.tpAmb = "2";
            nota.ide.finNFe = "1"; nota.ide.indFinal = "1"; nota.ide.indPres = "1"; nota.ide.procEmi = "0";
            nota.emit.CNPJ = "11222333000181"; nota.emit.xNome = "EMPRESA TESTE"; nota.emit.UF = "RJ"; nota.emit.IE = "12345678"; nota.emit.CRT = "1";
            nota.dest.CPF = "12345678909"; nota.dest.xNome = "CLIENTE"; nota.dest.IE = "ISENTO";
            // One item with CSOSN 102; the MontarNota test checks that it is written under
            // ICMSSN102.
            DET item = new DET { cProd = "1", xProd = produto, NCM = "85444200", CFOP = "5102", uCom = "UN", qCom = "1.0000", vUnCom = "10.0000",
                vProd = "10.00", uTrib = "UN", qTrib = "1.0000", vUnTrib = "10.0000", indTot = "1", icms = 10, icms_orig = "0", icms_CSOSN = "102" };
            nota.AddDet(item);
            nota.total.vProd = nota.total.vNF = "10.00"; nota.total.vICMS = "0.00";
            nota.pag.tPag = "1"; nota.pag.vPag = "10.00";
            // The CSC and its id feed the QR code; NotaAssinada passes the same pair to
            // assinaNota.
            nota.qrcode.csc = Csc; nota.qrcode.idCsc = "000001";
            return nota;
        }

        private Nota NotaAssinada(string produto = "CABO USB")
        {
            Nota nota = NovaNota("65", produto);
            // Checked before saving, because the file name below is built from Chave65 and not
            // from the returned key.
            Assert.Equal(Chave65, nota.GerarCodigoDaNota());
            nota.SalvarNota(pasta + "\\NFE\\" + Chave65 + "-nfe.xml");
            // Signs a new Nota loaded from the saved file, so the XML that gets signed is the one
            // on disk.
            return new AssinarNota().assinaNota(new Nota(nota.CaminhoFisico), cert, Csc, "000001");
        }

        private static bool AssinaturaConfere(string caminho)
        {
            // CheckSignature() with no arguments verifies with the key found in the signature's
            // KeyInfo.
            XmlDocument doc = new XmlDocument();
            doc.Load(caminho);
            SignedXml assinatura = new SignedXml(doc);
            assinatura.LoadXml((XmlElement)doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)[0]);
            return assinatura.CheckSignature();
        }

        [Fact]
        public void BuscaPorSerial_AchaOCertificadoA1ComChavePrivada()
        {
            // A matching thumbprint shows the lookup found the fixture's certificate, and
            // HasPrivateKey shows its key is reachable.
            Assert.Equal(ambiente.Certificado.Thumbprint, cert.Thumbprint);
            Assert.True(cert.HasPrivateKey);
        }

        [Fact]
        public void MontarNota_GeraAChaveGravaOXmlEONotaGravadaRecarrega()
        {
            Nota nota = NovaNota("55");
            // An IE number in place of ISENTO; the indIEDest assertion below expects 1 for this.
            nota.dest.IE = "987654";

            string chave = nota.GerarCodigoDaNota();
            nota.SalvarNota(pasta + "\\NFE\\" + chave + "-nfe.xml");

            Assert.Equal(Chave55, chave);
            // Chave55 ends in 3, and GerarCodigoDaNota stores the same check digit in ide.cDV.
            Assert.Equal("3", nota.ide.cDV);
            Nota gravada = new Nota(pasta + "\\NFE\\" + chave + "-nfe.xml");
            Assert.Equal(chave, gravada.NotaId);
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(gravada.ConteudoXml);
            XmlNamespaceManager ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("n", "http://www.portalfiscal.inf.br/nfe");
            Assert.Equal("1", doc.SelectSingleNode("//n:dest/n:indIEDest", ns).InnerText);
            Assert.Equal("102", doc.SelectSingleNode("//n:det[@nItem='1']/n:imposto/n:ICMS/n:ICMSSN102/n:CSOSN", ns).InnerText);
            // A model 55 note gets no infNFeSupl; the QR data appears only for model 65.
            Assert.Null(doc.SelectSingleNode("//n:infNFeSupl", ns));
        }

        [Fact]
        public void AssinarNota_NFCeAssinadaComQRCodePreenchido()
        {
            // The parentheses in the product name are checked to survive signing unchanged.
            Nota nota = NotaAssinada("CABO (2M)");

            Assert.True(AssinaturaConfere(nota.CaminhoFisico));
            XmlDocument doc = new XmlDocument();
            doc.Load(nota.CaminhoFisico);
            Assert.Equal("CABO (2M)", doc.GetElementsByTagName("xProd")[0].InnerText);
            string qr = doc.GetElementsByTagName("qrCode")[0].InnerText;
            string digest = doc.GetElementsByTagName("DigestValue")[0].InnerText;
            // digVal is the DigestValue text with each character written as two hex digits of its
            // code, so a digest starting with "Ab" gives "4162".
            Assert.Contains("&digVal=" + string.Concat(digest.Select(c => ((int)c).ToString("x2"))) + "&", qr);
            // Takes everything between '?' and &cHashQRCode=, which is the part the hash covers.
            string parametros = qr.Substring(qr.IndexOf('?') + 1, qr.IndexOf("&cHashQRCode=") - qr.IndexOf('?') - 1);
            Assert.StartsWith("chNFe=" + Chave65 + "&nVersao=100&tpAmb=2&cDest=12345678909&dhEmi=", parametros);
            Assert.EndsWith("&cIdToken=000001", parametros);
            // The hash is the lowercase hex SHA-1 of the UTF-8 bytes of those parameters with the
            // CSC appended directly after them.
            string hash = string.Concat(SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(parametros + Csc)).Select(b => b.ToString("x2")));
            Assert.EndsWith("&cHashQRCode=" + hash, qr);
        }

        [Fact]
        public void ValidarNota_TrueQuandoONaoPassaNoSchema()
        {
            Nota assinada = NotaAssinada();
            // Built the same way but never signed, so it has no Signature and fails the schema.
            Nota semAssinatura = NovaNota("65");
            semAssinatura.GerarCodigoDaNota();
            semAssinatura.SalvarNota(pasta + "NFE/sem-assinatura-nfe.xml");

            // validarNota returns false for a note that passes the schema and true for one with
            // errors.
            Assert.False(new ValidarNota().validarNota(assinada, pasta + "NFeSchemas/3.1.0/nfe_v3.10.xsd"));
            Assert.True(new ValidarNota().validarNota(semAssinatura, pasta + "NFeSchemas/3.1.0/nfe_v3.10.xsd"));
        }

        [Fact]
        public void EnviarEConsultarRecibo_NFCeAutorizadaEGravadaComProtocolo()
        {
            Nota nota = NotaAssinada();

            // 123 is the batch number; status 103 comes with the receipt that the next query
            // needs.
            var recepcao = new EnviarNota().Enviar(nota, 123, "3.10", cert, TipoAmbiente.homologacao);
            Assert.Equal("103", recepcao.Status);
            var retorno = new RetEnvioNota().Enviar(recepcao.Recibo, "3.10", cert, TipoAmbiente.homologacao, nota);
            // The authorized status 100 for the same key is what the test name refers to.
            Assert.Equal("100", retorno.Status);
            Assert.Equal(Chave65, retorno.chNFe);

            var atualiza = new AtualizaXMLAutorizado();
            // The authorized XML replaces ConteudoXml before saving, so salvarNotaAutorizada
            // writes the nfeProc checked below.
            nota.ConteudoXml = atualiza.atualizaXMLAutorizado(nota, "3.10", retorno);
            atualiza.salvarNotaAutorizada(nota);

            XmlDocument doc = new XmlDocument();
            doc.Load(nota.CaminhoFisico);
            Assert.Equal("nfeProc", doc.DocumentElement.LocalName);
            Assert.Equal(retorno.nProt, doc.GetElementsByTagName("nProt")[0].InnerText);
            // Wrapping the note in nfeProc must leave the signed NFe intact, so its signature
            // still verifies.
            Assert.True(AssinaturaConfere(nota.CaminhoFisico));
        }

        [Fact]
        public void ConsultarRecibo_NotaAlteradaDepoisDeAssinadaERejeitada()
        {
            Nota nota = NotaAssinada();
            // Changing a product name after signing leaves the DigestValue stale, which makes the
            // receipt query come back rejected with 297 and no protocol.
            nota.ConteudoXml = nota.ConteudoXml.Replace("CABO USB", "CABO HDMI");

            // Batch number 124, different from the one the authorization test uses.
            var recepcao = new EnviarNota().Enviar(nota, 124, "3.10", cert, TipoAmbiente.homologacao);
            var retorno = new RetEnvioNota().Enviar(recepcao.Recibo, "3.10", cert, TipoAmbiente.homologacao, nota);

            Assert.Equal("297", retorno.Status);
            Assert.Null(retorno.nProt);
        }

        private T Evento<T>(TipoEvento tipo, string arquivo, string schema) where T : Evento, new()
        {
            // Every event targets Chave55 with sequence 01 in environment 2; the schema argument
            // chooses the XSD the event is checked against.
            return new T { certificado = cert, chave = Chave55, protocolo = "333100000000001",
                jutificativa = "Erro na digitacao do pedido de venda", cnpj = "11222333000181", uf = "33", lote = "123", versao = "1.00",
                sequenciaEvento = "01", tipoAmbiente = 2, tipoEvento = tipo, caminhoSalvarXml = pasta + arquivo, caminhoSchema = pasta + "NFeSchemas/3.1.0/" + schema };
        }

        [Fact]
        public void EnviarEvento_CancelamentoECartaDeCorrecaoRegistrados()
        {
            var cancelamento = Evento<Cancelamento>(TipoEvento.Cancelamento, "cancelamento.xml", "envEventoCancNFe_v1.00.xsd");
            var carta = Evento<CartaCorrecao>(TipoEvento.CartaCorrecao, "carta.xml", "envCCe_v1.00.xsd");

            RetRecepcaoEvento cancelada = new RecepcaoEvento().enviarEvento(cancelamento);
            RetRecepcaoEvento corrigida = new RecepcaoEvento().enviarEvento(carta);

            Assert.Equal("135", cancelada.status);
            // 110111 for the cancellation and 110110 for the correction letter, matching the event
            // types sent.
            Assert.Equal("110111", cancelada.tpEvento);
            Assert.Equal("135", corrigida.status);
            Assert.Equal("110110", corrigida.tpEvento);
            XmlDocument doc = new XmlDocument();
            doc.Load(cancelamento.caminhoSalvarXml);
            Assert.Equal("procEventoNFe", doc.DocumentElement.LocalName);
            // Index 1 is used because the cancellation's detail carries the note's own protocol,
            // set as protocolo, as an earlier nProt; the registration's protocol is the second
            // one.
            Assert.Equal(cancelada.nProt, doc.GetElementsByTagName("nProt")[1].InnerText);

            //a correction text with an ampersand is kept as written in the saved event
            var comE = Evento<CartaCorrecao>(TipoEvento.CartaCorrecao, "carta-e.xml", "envCCe_v1.00.xsd");
            comE.jutificativa = "Preco & quantidade do item corrigidos";
            Assert.Equal("135", new RecepcaoEvento().enviarEvento(comE).status);
            doc.Load(comE.caminhoSalvarXml);
            // InnerText unescapes entities, so equality shows the ampersand was escaped exactly
            // once, neither lost nor doubled.
            Assert.Equal(comE.jutificativa, doc.GetElementsByTagName("xCorrecao")[0].InnerText);
        }

        [Fact]
        public void EnviarEvento_EventoForaDoSchemaEApagadoENaoEnviado()
        {
            // A cancellation checked against the correction-letter schema cannot pass, which
            // drives the failure path.
            var cancelamento = Evento<Cancelamento>(TipoEvento.Cancelamento, "cancelamento-invalido.xml", "envCCe_v1.00.xsd");

            Exception erro = Assert.ThrowsAny<Exception>(() => new RecepcaoEvento().enviarEvento(cancelamento));

            Assert.Equal("XML não validado!", erro.Message);
            // The event file that failed validation is deleted, so nothing is left on disk.
            Assert.False(File.Exists(cancelamento.caminhoSalvarXml));
        }
    }
}
