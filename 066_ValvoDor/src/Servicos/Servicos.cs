//Clientes dos web services do SEFAZ, um namespace por serviço, ambiente e UF (_RS: SVRS, usado pelo RJ).
//Cada um toma o endereço de appSettings "ValvoDor.<namespace>"; o valor abaixo é o endereço do SEFAZ.

namespace ValvoDor.HomCancelamento100
{
    /// <summary>
    /// The service name ends the SOAP namespace and starts the action, giving
    /// RecepcaoEvento/nfeRecepcaoEvento here; it is used verbatim, case included.
    /// </summary>
    public class RecepcaoEvento : Servicos.RecepcaoEvento { public RecepcaoEvento() : base("RecepcaoEvento", "https://homologacao.nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx") { } }
    /// <summary>
    /// An empty subclass in each namespace lets callers build a header of that namespace's type.
    /// Chamar writes only its cUF and versaoDados, and only after it is assigned to
    /// nfeCabecMsgValue.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomCancelamento100_RS
{
    /// <summary>
    /// Overridden by the key ValvoDor.HomCancelamento100_RS; the _RS suffix is part of the key, so
    /// each variant is configured separately.
    /// </summary>
    public class RecepcaoEvento : Servicos.RecepcaoEvento { public RecepcaoEvento() : base("RecepcaoEvento", "https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx") { } }
    /// <summary>
    /// A separate empty header type from the one in HomCancelamento100, though either one fits
    /// nfeCabecMsgValue.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomConsultaProtocolo310
{
    /// <summary>
    /// Consulta2 sends the operation nfeConsultaNF2 under the NfeConsulta2 service namespace.
    /// </summary>
    public class NfeConsulta2 : Servicos.Consulta2 { public NfeConsulta2() : base("NfeConsulta2", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx") { } }
    /// <summary>
    /// Header type for the 3.10 protocol query; assign it to the client before calling so that cUF
    /// and versaoDados are sent.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomConsultaProtocolo310_RS
{
    /// <summary>
    /// The _RS variant of the same 3.10 query; only the default endpoint and the configuration key
    /// differ.
    /// </summary>
    public class NfeConsulta2 : Servicos.Consulta2 { public NfeConsulta2() : base("NfeConsulta2", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx") { } }
    /// <summary>
    /// Header type for the _RS 3.10 query.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomConsultaProtocolo400
{
    /// <summary>
    /// The 4.00 query uses Consulta4 and the operation nfeConsultaNF. This namespace declares no
    /// header type, so no Header element is sent unless one is assigned.
    /// </summary>
    public class NFeConsultaProtocolo4 : Servicos.Consulta4 { public NFeConsultaProtocolo4() : base("NFeConsultaProtocolo4", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeconsultaprotocolo4.asmx") { } }
}

namespace ValvoDor.HomConsultaProtocolo400_RS
{
    /// <summary>
    /// The _RS 4.00 query, overridden by the key ValvoDor.HomConsultaProtocolo400_RS.
    /// </summary>
    public class NFeConsultaProtocolo4 : Servicos.Consulta4 { public NFeConsultaProtocolo4() : base("NFeConsultaProtocolo4", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx") { } }
}

namespace ValvoDor.HomInutilizacao310
{
    /// <summary>
    /// Inutilizacao2 binds nfeInutilizacaoNF2 under the NfeInutilizacao2 service namespace.
    /// </summary>
    public class NfeInutilizacao2 : Servicos.Inutilizacao2 { public NfeInutilizacao2() : base("NfeInutilizacao2", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx") { } }
    /// <summary>
    /// Header type for the 3.10 Inutilizacao call.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomInutilizacao310_RS
{
    /// <summary>
    /// The _RS variant of the 3.10 Inutilizacao client.
    /// </summary>
    public class NfeInutilizacao2 : Servicos.Inutilizacao2 { public NfeInutilizacao2() : base("NfeInutilizacao2", "https://nfe-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx") { } }
    /// <summary>
    /// Header type for the _RS 3.10 Inutilizacao call.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomInutilizacao400
{
    /// <summary>
    /// The 4.00 Inutilizacao client uses the operation nfeInutilizacaoNF and the service name
    /// NFeInutilizacao4, and declares no header type.
    /// </summary>
    public class NFeInutilizacao4 : Servicos.Inutilizacao4 { public NFeInutilizacao4() : base("NFeInutilizacao4", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeinutilizacao4.asmx") { } }
}

namespace ValvoDor.HomInutilizacao400_RS
{
    /// <summary>
    /// The _RS 4.00 Inutilizacao client, overridden by the key ValvoDor.HomInutilizacao400_RS.
    /// </summary>
    public class NFeInutilizacao4 : Servicos.Inutilizacao4 { public NFeInutilizacao4() : base("NFeInutilizacao4", "https://nfe-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx") { } }
}

namespace ValvoDor.HomInutilizacaoNFC310_RS
{
    /// <summary>
    /// The NFC namespaces repeat the NFe clients with their own defaults. This one keeps the 3.10
    /// Inutilizacao service name, so only the key and the endpoint change.
    /// </summary>
    public class NfeInutilizacao2 : Servicos.Inutilizacao2 { public NfeInutilizacao2() : base("NfeInutilizacao2", "https://nfce-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx") { } }
    /// <summary>
    /// Header type for the NFC 3.10 Inutilizacao call.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomInutilizacaoNFC400_RS
{
    /// <summary>
    /// NFC 4.00 Inutilizacao client on _RS; it declares no header type.
    /// </summary>
    public class NFeInutilizacao4 : Servicos.Inutilizacao4 { public NFeInutilizacao4() : base("NFeInutilizacao4", "https://nfce-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx") { } }
}

namespace ValvoDor.HomNFC310_RS
{
    /// <summary>
    /// Autorizacao sends nfeAutorizacaoLote; this is the NFC 3.10 batch submission, overridden by
    /// the key ValvoDor.HomNFC310_RS.
    /// </summary>
    public class NfeAutorizacao : Servicos.Autorizacao { public NfeAutorizacao() : base("NfeAutorizacao", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx") { } }
    /// <summary>
    /// Header type for the NFC 3.10 batch submission.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomNFC400_RS
{
    /// <summary>
    /// The NFC 4.00 submission; the service name NFeAutorizacao4 changes both the namespace and the
    /// action prefix.
    /// </summary>
    public class NFeAutorizacao4 : Servicos.Autorizacao { public NFeAutorizacao4() : base("NFeAutorizacao4", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx") { } }
}

namespace ValvoDor.HomNFCConsultaProtocolo310_RS
{
    /// <summary>
    /// NFC 3.10 protocol query on _RS.
    /// </summary>
    public class NfeConsulta2 : Servicos.Consulta2 { public NfeConsulta2() : base("NfeConsulta2", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx") { } }
    /// <summary>
    /// Header type for the NFC 3.10 query.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomNFCConsultaProtocolo400_RS
{
    /// <summary>
    /// NFC 4.00 protocol query on _RS; it declares no header type.
    /// </summary>
    public class NFeConsultaProtocolo4 : Servicos.Consulta4 { public NFeConsultaProtocolo4() : base("NFeConsultaProtocolo4", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx") { } }
}

namespace ValvoDor.HomNFCRecepcaoEvento310_RS
{
    /// <summary>
    /// NFC 3.10 events share the RecepcaoEvento service name with the NFe ones, so the action is
    /// the same and only the endpoint and key differ.
    /// </summary>
    public class RecepcaoEvento : Servicos.RecepcaoEvento { public RecepcaoEvento() : base("RecepcaoEvento", "https://nfce-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx") { } }
    /// <summary>
    /// Header type for NFC 3.10 events.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomNFCRecepcaoEvento400_RS
{
    /// <summary>
    /// For 4.00 events the service name changes to NFeRecepcaoEvento4, while the operation stays
    /// nfeRecepcaoEvento.
    /// </summary>
    public class NFeRecepcaoEvento4 : Servicos.RecepcaoEvento { public NFeRecepcaoEvento4() : base("NFeRecepcaoEvento4", "https://nfce-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx") { } }
}

namespace ValvoDor.HomNFe310
{
    /// <summary>
    /// NFe 3.10 batch submission, with the non-_RS default endpoint.
    /// </summary>
    public class NfeAutorizacao : Servicos.Autorizacao { public NfeAutorizacao() : base("NfeAutorizacao", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx") { } }
    /// <summary>
    /// Header type for the NFe 3.10 submission.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomNFe310_RS
{
    /// <summary>
    /// _RS NFe 3.10 submission; its namespace differs from HomNFC310_RS only in NFe versus NFC,
    /// which gives the two clients different keys.
    /// </summary>
    public class NfeAutorizacao : Servicos.Autorizacao { public NfeAutorizacao() : base("NfeAutorizacao", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx") { } }
    /// <summary>
    /// Header type for the _RS NFe 3.10 submission.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomNFe400
{
    /// <summary>
    /// NFe 4.00 submission; setting a ValvoDor.HomNFe400 key redirects it without rebuilding.
    /// </summary>
    public class NFeAutorizacao4 : Servicos.Autorizacao { public NFeAutorizacao4() : base("NFeAutorizacao4", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeautorizacao4.asmx") { } }
}

namespace ValvoDor.HomNFe400_RS
{
    /// <summary>
    /// _RS NFe 4.00 submission, with no header type.
    /// </summary>
    public class NFeAutorizacao4 : Servicos.Autorizacao { public NFeAutorizacao4() : base("NFeAutorizacao4", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx") { } }
}

namespace ValvoDor.HomNFeDistribuicaoDFe
{
    /// <summary>
    /// This client binds nfeDistDFeInteresse. Its key is ValvoDor.HomNFeDistribuicaoDFe, with no
    /// version in it, and it declares no header type.
    /// </summary>
    public class NFeDistribuicaoDFe : Servicos.DistribuicaoDFe { public NFeDistribuicaoDFe() : base("NFeDistribuicaoDFe", "https://hom.nfe.fazenda.gov.br/NFeDistribuicaoDFe/NFeDistribuicaoDFe.asmx") { } }
}

namespace ValvoDor.HomNFeDownload
{
    /// <summary>
    /// DownloadNF sends nfeDownloadNF; unlike the other clients without a 310 version, this
    /// namespace does declare a header type.
    /// </summary>
    public class NfeDownloadNF : Servicos.DownloadNF { public NfeDownloadNF() : base("NfeDownloadNF", "https://hom.nfe.fazenda.gov.br/NfeDownloadNF/NfeDownloadNF.asmx") { } }
    /// <summary>
    /// Header type for the nfeDownloadNF call.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomRecepcaoEvento400
{
    /// <summary>
    /// 4.00 event reception with the non-_RS default.
    /// </summary>
    public class NFeRecepcaoEvento4 : Servicos.RecepcaoEvento { public NFeRecepcaoEvento4() : base("NFeRecepcaoEvento4", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferecepcaoevento4.asmx") { } }
}

namespace ValvoDor.HomRecepcaoEvento400_RS
{
    /// <summary>
    /// _RS 4.00 event reception.
    /// </summary>
    public class NFeRecepcaoEvento4 : Servicos.RecepcaoEvento { public NFeRecepcaoEvento4() : base("NFeRecepcaoEvento4", "https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx") { } }
}

namespace ValvoDor.HomRetNFC310_RS
{
    /// <summary>
    /// RetAutorizacao sends nfeRetAutorizacaoLote, the receipt query for a submitted batch; this is
    /// the NFC 3.10 client on _RS.
    /// </summary>
    public class NfeRetAutorizacao : Servicos.RetAutorizacao { public NfeRetAutorizacao() : base("NfeRetAutorizacao", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NfeRetAutorizacao.asmx") { } }
    /// <summary>
    /// Header type for the NFC 3.10 receipt query.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomRetNFC400_RS
{
    /// <summary>
    /// NFC 4.00 receipt query; the service name NFeRetAutorizacao4 changes both the namespace and
    /// the action.
    /// </summary>
    public class NFeRetAutorizacao4 : Servicos.RetAutorizacao { public NFeRetAutorizacao4() : base("NFeRetAutorizacao4", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx") { } }
}

namespace ValvoDor.HomRetNFe310
{
    /// <summary>
    /// NFe 3.10 receipt query, with the non-_RS default.
    /// </summary>
    public class NfeRetAutorizacao : Servicos.RetAutorizacao { public NfeRetAutorizacao() : base("NfeRetAutorizacao", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx") { } }
    /// <summary>
    /// Header type for the NFe 3.10 receipt query.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomRetNFe310_RS
{
    /// <summary>
    /// _RS NFe 3.10 receipt query.
    /// </summary>
    public class NfeRetAutorizacao : Servicos.RetAutorizacao { public NfeRetAutorizacao() : base("NfeRetAutorizacao", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NfeRetAutorizacao.asmx") { } }
    /// <summary>
    /// Header type for the _RS NFe 3.10 receipt query.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.HomRetNFe400
{
    /// <summary>
    /// NFe 4.00 receipt query, with no header type.
    /// </summary>
    public class NFeRetAutorizacao4 : Servicos.RetAutorizacao { public NFeRetAutorizacao4() : base("NFeRetAutorizacao4", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferetautorizacao4.asmx") { } }
}

namespace ValvoDor.HomRetNFe400_RS
{
    /// <summary>
    /// _RS NFe 4.00 receipt query.
    /// </summary>
    public class NFeRetAutorizacao4 : Servicos.RetAutorizacao { public NFeRetAutorizacao4() : base("NFeRetAutorizacao4", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx") { } }
}

namespace ValvoDor.HomStatusServico310
{
    /// <summary>
    /// StatusServico2 sends nfeStatusServicoNF2. The status service is declared here only for 3.10
    /// and only without the _RS suffix.
    /// </summary>
    public class NfeStatusServico2 : Servicos.StatusServico2 { public NfeStatusServico2() : base("NfeStatusServico2", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx") { } }
    /// <summary>
    /// Header type for the 3.10 status call.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.NFeDistribuicaoDFe100
{
    /// <summary>
    /// The production distribution client. Its namespace has no Prod prefix, so its key is
    /// ValvoDor.NFeDistribuicaoDFe100.
    /// </summary>
    public class NFeDistribuicaoDFe : Servicos.DistribuicaoDFe { public NFeDistribuicaoDFe() : base("NFeDistribuicaoDFe", "https://www1.nfe.fazenda.gov.br/NFeDistribuicaoDFe/NFeDistribuicaoDFe.asmx") { } }
}

namespace ValvoDor.ProdConsultaProtocolo310
{
    /// <summary>
    /// The Prod clients mirror the Hom ones. The prefix keeps their keys apart, so a homologation
    /// override never redirects a production client.
    /// </summary>
    public class NfeConsulta2 : Servicos.Consulta2 { public NfeConsulta2() : base("NfeConsulta2", "https://nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx") { } }
    /// <summary>
    /// Header type for the production 3.10 query.
    /// </summary>
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdConsultaProtocolo310_RS
{
    /// <summary>
    /// _RS production 3.10 query.
    /// </summary>
    public class NfeConsulta2 : Servicos.Consulta2 { public NfeConsulta2() : base("NfeConsulta2", "https://nfe.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdConsultaProtocolo400
{
    /// <summary>
    /// Production 4.00 query, with no header type.
    /// </summary>
    public class NFeConsultaProtocolo4 : Servicos.Consulta4 { public NFeConsultaProtocolo4() : base("NFeConsultaProtocolo4", "https://nfe.fazenda.sp.gov.br/ws/nfeconsultaprotocolo4.asmx") { } }
}

namespace ValvoDor.ProdConsultaProtocolo400_RS
{
    /// <summary>
    /// _RS production 4.00 query.
    /// </summary>
    public class NFeConsultaProtocolo4 : Servicos.Consulta4 { public NFeConsultaProtocolo4() : base("NFeConsultaProtocolo4", "https://nfe.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx") { } }
}

namespace ValvoDor.ProdInutilizacao310
{
    /// <summary>
    /// Production 3.10 Inutilizacao client.
    /// </summary>
    public class NfeInutilizacao2 : Servicos.Inutilizacao2 { public NfeInutilizacao2() : base("NfeInutilizacao2", "https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdInutilizacao310_RS
{
    /// <summary>
    /// _RS production 3.10 Inutilizacao client.
    /// </summary>
    public class NfeInutilizacao2 : Servicos.Inutilizacao2 { public NfeInutilizacao2() : base("NfeInutilizacao2", "https://nfe.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdInutilizacao400
{
    /// <summary>
    /// Production 4.00 Inutilizacao client.
    /// </summary>
    public class NFeInutilizacao4 : Servicos.Inutilizacao4 { public NFeInutilizacao4() : base("NFeInutilizacao4", "https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao4.asmx") { } }
}

namespace ValvoDor.ProdInutilizacao400_RS
{
    /// <summary>
    /// _RS production 4.00 Inutilizacao client.
    /// </summary>
    public class NFeInutilizacao4 : Servicos.Inutilizacao4 { public NFeInutilizacao4() : base("NFeInutilizacao4", "https://nfe.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx") { } }
}

namespace ValvoDor.ProdInutilizacaoNFC310_RS
{
    /// <summary>
    /// NFC production 3.10 Inutilizacao client.
    /// </summary>
    public class NfeInutilizacao2 : Servicos.Inutilizacao2 { public NfeInutilizacao2() : base("NfeInutilizacao2", "https://nfce.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdInutilizacaoNFC400_RS
{
    /// <summary>
    /// NFC production 4.00 Inutilizacao client.
    /// </summary>
    public class NFeInutilizacao4 : Servicos.Inutilizacao4 { public NFeInutilizacao4() : base("NFeInutilizacao4", "https://nfce.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx") { } }
}

namespace ValvoDor.ProdNFC310_RS
{
    /// <summary>
    /// NFC production 3.10 batch submission.
    /// </summary>
    public class NfeAutorizacao : Servicos.Autorizacao { public NfeAutorizacao() : base("NfeAutorizacao", "https://nfce.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdNFC400_RS
{
    /// <summary>
    /// NFC production 4.00 batch submission.
    /// </summary>
    public class NFeAutorizacao4 : Servicos.Autorizacao { public NFeAutorizacao4() : base("NFeAutorizacao4", "https://nfce.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx") { } }
}

namespace ValvoDor.ProdNFCConsultaProtocolo310_RS
{
    /// <summary>
    /// NFC production 3.10 query.
    /// </summary>
    public class NfeConsulta2 : Servicos.Consulta2 { public NfeConsulta2() : base("NfeConsulta2", "https://nfce.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdNFCConsultaProtocolo400_RS
{
    /// <summary>
    /// NFC production 4.00 query.
    /// </summary>
    public class NFeConsultaProtocolo4 : Servicos.Consulta4 { public NFeConsultaProtocolo4() : base("NFeConsultaProtocolo4", "https://nfce.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx") { } }
}

namespace ValvoDor.ProdNFCRecepcaoEvento310_RS
{
    /// <summary>
    /// NFC production 3.10 events.
    /// </summary>
    public class RecepcaoEvento : Servicos.RecepcaoEvento { public RecepcaoEvento() : base("RecepcaoEvento", "https://nfce.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdNFCRecepcaoEvento400_RS
{
    /// <summary>
    /// NFC production 4.00 events.
    /// </summary>
    public class NFeRecepcaoEvento4 : Servicos.RecepcaoEvento { public NFeRecepcaoEvento4() : base("NFeRecepcaoEvento4", "https://nfce.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx") { } }
}

namespace ValvoDor.ProdNFe310
{
    /// <summary>
    /// Production NFe 3.10 submission, with the non-_RS default.
    /// </summary>
    public class NfeAutorizacao : Servicos.Autorizacao { public NfeAutorizacao() : base("NfeAutorizacao", "https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdNFe310_RS
{
    /// <summary>
    /// _RS production NFe 3.10 submission.
    /// </summary>
    public class NfeAutorizacao : Servicos.Autorizacao { public NfeAutorizacao() : base("NfeAutorizacao", "https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdNFe400
{
    /// <summary>
    /// Production NFe 4.00 submission.
    /// </summary>
    public class NFeAutorizacao4 : Servicos.Autorizacao { public NFeAutorizacao4() : base("NFeAutorizacao4", "https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao4.asmx") { } }
}

namespace ValvoDor.ProdNFe400_RS
{
    /// <summary>
    /// _RS production NFe 4.00 submission.
    /// </summary>
    public class NFeAutorizacao4 : Servicos.Autorizacao { public NFeAutorizacao4() : base("NFeAutorizacao4", "https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx") { } }
}

namespace ValvoDor.ProdRecepcaoEvento310
{
    /// <summary>
    /// Production 3.10 events, with the non-_RS default.
    /// </summary>
    public class RecepcaoEvento : Servicos.RecepcaoEvento { public RecepcaoEvento() : base("RecepcaoEvento", "https://nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdRecepcaoEvento310_RS
{
    /// <summary>
    /// _RS production 3.10 events.
    /// </summary>
    public class RecepcaoEvento : Servicos.RecepcaoEvento { public RecepcaoEvento() : base("RecepcaoEvento", "https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdRecepcaoEvento400
{
    /// <summary>
    /// Production 4.00 events.
    /// </summary>
    public class NFeRecepcaoEvento4 : Servicos.RecepcaoEvento { public NFeRecepcaoEvento4() : base("NFeRecepcaoEvento4", "https://nfe.fazenda.sp.gov.br/ws/nferecepcaoevento4.asmx") { } }
}

namespace ValvoDor.ProdRecepcaoEvento400_RS
{
    /// <summary>
    /// _RS production 4.00 events.
    /// </summary>
    public class NFeRecepcaoEvento4 : Servicos.RecepcaoEvento { public NFeRecepcaoEvento4() : base("NFeRecepcaoEvento4", "https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx") { } }
}

namespace ValvoDor.ProdRetNFC310_RS
{
    /// <summary>
    /// NFC production 3.10 receipt query.
    /// </summary>
    public class NfeRetAutorizacao : Servicos.RetAutorizacao { public NfeRetAutorizacao() : base("NfeRetAutorizacao", "https://nfce.svrs.rs.gov.br/ws/NfeRetAutorizacao/NfeRetAutorizacao.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdRetNFC400_RS
{
    /// <summary>
    /// NFC production 4.00 receipt query.
    /// </summary>
    public class NFeRetAutorizacao4 : Servicos.RetAutorizacao { public NFeRetAutorizacao4() : base("NFeRetAutorizacao4", "https://nfce.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx") { } }
}

namespace ValvoDor.ProdRetNFe310
{
    /// <summary>
    /// Production NFe 3.10 receipt query.
    /// </summary>
    public class NfeRetAutorizacao : Servicos.RetAutorizacao { public NfeRetAutorizacao() : base("NfeRetAutorizacao", "https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdRetNFe310_RS
{
    /// <summary>
    /// _RS production NFe 3.10 receipt query.
    /// </summary>
    public class NfeRetAutorizacao : Servicos.RetAutorizacao { public NfeRetAutorizacao() : base("NfeRetAutorizacao", "https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NfeRetAutorizacao.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}

namespace ValvoDor.ProdRetNFe400
{
    /// <summary>
    /// Production NFe 4.00 receipt query.
    /// </summary>
    public class NFeRetAutorizacao4 : Servicos.RetAutorizacao { public NFeRetAutorizacao4() : base("NFeRetAutorizacao4", "https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao4.asmx") { } }
}

namespace ValvoDor.ProdRetNFe400_RS
{
    /// <summary>
    /// _RS production NFe 4.00 receipt query.
    /// </summary>
    public class NFeRetAutorizacao4 : Servicos.RetAutorizacao { public NFeRetAutorizacao4() : base("NFeRetAutorizacao4", "https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx") { } }
}

namespace ValvoDor.ProdStatusServico310
{
    /// <summary>
    /// Production 3.10 status service, with the non-_RS default only.
    /// </summary>
    public class NfeStatusServico2 : Servicos.StatusServico2 { public NfeStatusServico2() : base("NfeStatusServico2", "https://nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx") { } }
    public class nfeCabecMsg : Servicos.nfeCabecMsg { }
}
