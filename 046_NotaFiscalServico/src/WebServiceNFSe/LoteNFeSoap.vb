' Declares a client-side WCF contract for a SOAP service with ten operations, plus a request and a
' response message contract for each. Every request carries the same two body parts, an Integer
' VersaoSchema followed by the string MensagemXML, and every response carries one string,
' RetornoXML. The XML documents therefore travel as escaped text that the caller builds and parses
' itself. Each operation appears twice, blocking and Task-returning, under the same Action, and
' both forms send the same message. A client or channel built on LoteNFeSoap finds its endpoint
' settings through the configuration name WebServiceNFSe.LoteNFeSoap.
Option Strict On
Option Explicit On


Namespace WebServiceNFSe

    ''' <summary>
    ''' The contract of the city's LoteNFe web service (lotenfe.asmx): each operation takes the schema version and the
    ''' XML message as text and answers the XML reply as text (RetornoXML).
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", ConfigurationName:="WebServiceNFSe.LoteNFeSoap")>  _
    Public Interface LoteNFeSoap

        ''' <summary>
        ''' The Action string is sent as the SOAPAction of the call. Since every request body has
        ''' the same layout, it is how the service tells the operations apart. ReplyAction "*" lets
        ''' the client accept a reply whatever action it carries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/envioRPS", ReplyAction:="*")>  _
        Function EnvioRPS(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest) As NotaFiscalServico.WebServiceNFSe.EnvioRPSResponse

        ''' <summary>
        ''' WCF pairs this Task-returning method with EnvioRPS through the Async suffix and the
        ''' shared Action, so both are one operation on the wire. The Task completes with the same
        ''' EnvioRPSResponse the blocking call returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/envioRPS", ReplyAction:="*")>  _
        Function EnvioRPSAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.EnvioRPSResponse)

        ''' <summary>
        ''' Same body layout as EnvioRPS, but with its own Action and wrapper element,
        ''' EnvioLoteRPSRequest; what the caller puts in MensagemXML is not checked here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/envioLoteRPS", ReplyAction:="*")>  _
        Function EnvioLoteRPS(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest) As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSResponse

        ''' <summary>
        ''' Async form of EnvioLoteRPS; awaiting it yields EnvioLoteRPSResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/envioLoteRPS", ReplyAction:="*")>  _
        Function EnvioLoteRPSAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSResponse)

        ''' <summary>
        ''' Here the Action's last segment, testeenvio, differs from the method name. The Action
        ''' string is what goes out on the wire, so it, not the name TesteEnvioLoteRPS, has to match
        ''' what the service expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/testeenvio", ReplyAction:="*")>  _
        Function TesteEnvioLoteRPS(ByVal request As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest) As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSResponse

        ''' <summary>
        ''' Keeps the same testeenvio Action as the blocking form; if the two strings differed, they
        ''' would no longer be one operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/testeenvio", ReplyAction:="*")>  _
        Function TesteEnvioLoteRPSAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSResponse)

        ''' <summary>
        ''' The contract only carries CancelamentoNFeRequest's text through; it neither reads nor
        ''' checks the MensagemXML the caller puts in it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/cancelamentoNFe", ReplyAction:="*")>  _
        Function CancelamentoNFe(ByVal request As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest) As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeResponse

        ''' <summary>
        ''' Task-returning form of CancelamentoNFe, under the same Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/cancelamentoNFe", ReplyAction:="*")>  _
        Function CancelamentoNFeAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.CancelamentoNFeResponse)

        ''' <summary>
        ''' A blocking call: the calling thread waits until the reply arrives or the binding's send
        ''' timeout expires, so running it on a form's UI thread freezes the form meanwhile.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaNFe", ReplyAction:="*")>  _
        Function ConsultaNFe(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaNFeResponse

        ''' <summary>
        ''' Same Action as ConsultaNFe; awaiting the Task avoids that wait.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaNFe", ReplyAction:="*")>  _
        Function ConsultaNFeAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeResponse)

        ''' <summary>
        ''' ConsultaNFeRecebidas and ConsultaNFeEmitidas share one shape. Only their Actions and
        ''' wrapper names differ, and those alone decide which one the service runs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaNFeRecebidas", ReplyAction:="*")>  _
        Function ConsultaNFeRecebidas(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasResponse

        ''' <summary>
        ''' Async form; the Task's result is ConsultaNFeRecebidasResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaNFeRecebidas", ReplyAction:="*")>  _
        Function ConsultaNFeRecebidasAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasResponse)

        ''' <summary>
        ''' Its request type has the same members as ConsultaNFeRecebidasRequest, but the two are
        ''' separate classes, so one cannot be passed where the other is expected.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaNFeEmitidas", ReplyAction:="*")>  _
        Function ConsultaNFeEmitidas(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaNFeEmitidas", ReplyAction:="*")>  _
        Function ConsultaNFeEmitidasAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasResponse)

        ''' <summary>
        ''' Takes ConsultaLoteRequest; as with every operation here, the reply's content is only in
        ''' RetornoXML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaLote", ReplyAction:="*")>  _
        Function ConsultaLote(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaLoteResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaLote", ReplyAction:="*")>  _
        Function ConsultaLoteAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaLoteResponse)

        ''' <summary>
        ''' Shares the Lote wording with ConsultaLote but has its own Action and its own wrapper,
        ''' ConsultaInformacoesLoteRequest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaInformacoesLote", ReplyAction:="*")>  _
        Function ConsultaInformacoesLote(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaInformacoesLote", ReplyAction:="*")>  _
        Function ConsultaInformacoesLoteAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteResponse)

        ''' <summary>
        ''' Its request uses the same VersaoSchema and MensagemXML pair as every other operation in
        ''' the contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaCNPJ", ReplyAction:="*")>  _
        Function ConsultaCNPJ(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJResponse

        ''' <summary>
        ''' Task-returning form of ConsultaCNPJ, sharing its Action and message types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.prefeitura.sp.gov.br/nfe/ws/consultaCNPJ", ReplyAction:="*")>  _
        Function ConsultaCNPJAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaCNPJResponse)
    End Interface

    <System.ServiceModel.MessageContractAttribute(WrapperName:="EnvioRPSRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class EnvioRPSRequest

        ''' <summary>
        ''' IsWrapped places both members inside one EnvioRPSRequest element in the service
        ''' namespace, and Order 0 makes VersaoSchema the first child. As an Integer it is always
        ''' written, as 0 if the caller never set it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        ''' <summary>
        ''' A plain string, so its markup is escaped in transit: "&lt;x/&gt;" is written with
        ''' &amp;lt; in place of &lt;. It follows VersaoSchema because of Order 1.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        ''' <summary>
        ''' Callers create the request with this constructor and then set the two public fields;
        ''' MensagemXML stays Nothing until they do.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="EnvioRPSResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class EnvioRPSResponse

        ''' <summary>
        ''' The reply document comes back unescaped into this one string, and reading its content is
        ''' left to the caller.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        ''' <summary>
        ''' WCF needs this parameterless constructor to create the response object when it reads the
        ''' reply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="EnvioLoteRPSRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class EnvioLoteRPSRequest

        ''' <summary>
        ''' Same two members and orders as EnvioRPSRequest; only the wrapper name,
        ''' EnvioLoteRPSRequest, differs in the message.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="EnvioLoteRPSResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class EnvioLoteRPSResponse

        ''' <summary>
        ''' The only body part of the EnvioLoteRPS reply, inside the EnvioLoteRPSResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="TesteEnvioLoteRPSRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class TesteEnvioLoteRPSRequest

        ''' <summary>
        ''' TesteEnvioLoteRPSRequest matches EnvioLoteRPSRequest member for member, but the separate
        ''' type and wrapper keep the two operations from being mixed up.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="TesteEnvioLoteRPSResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class TesteEnvioLoteRPSResponse

        ''' <summary>
        ''' Read after a TesteEnvioLoteRPS call in the same way as the other RetornoXML fields.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="CancelamentoNFeRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class CancelamentoNFeRequest

        ''' <summary>
        ''' Order 0 and 1 fix the child order as VersaoSchema, then MensagemXML, as in every request
        ''' class here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="CancelamentoNFeResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class CancelamentoNFeResponse

        ''' <summary>
        ''' Carries the reply to CancelamentoNFe inside CancelamentoNFeResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaNFeRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaNFeRequest

        ''' <summary>
        ''' The WrapperName on this class, not the class name itself, sets the element name written
        ''' on the wire for the ConsultaNFe request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaNFeResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaNFeResponse

        ''' <summary>
        ''' ConsultaNFeResponse's only member, at Order 0 since nothing else is in the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaNFeRecebidasRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaNFeRecebidasRequest

        ''' <summary>
        ''' The first of the ConsultaNFeRecebidas body parts, written before MensagemXML because of
        ''' its lower Order.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaNFeRecebidasResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaNFeRecebidasResponse

        ''' <summary>
        ''' RetornoXML for ConsultaNFeRecebidas, in the ConsultaNFeRecebidasResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaNFeEmitidasRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaNFeEmitidasRequest

        ''' <summary>
        ''' Same layout as the Recebidas request, under the ConsultaNFeEmitidasRequest wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaNFeEmitidasResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaNFeEmitidasResponse

        ''' <summary>
        ''' Reply text of ConsultaNFeEmitidas.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaLoteRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaLoteRequest

        ''' <summary>
        ''' Body of ConsultaLote: VersaoSchema, then MensagemXML.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaLoteResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaLoteResponse

        ''' <summary>
        ''' Reply text of ConsultaLote.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaInformacoesLoteRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaInformacoesLoteRequest

        ''' <summary>
        ''' Body of ConsultaInformacoesLote: the same two parts under its own wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaInformacoesLoteResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaInformacoesLoteResponse

        ''' <summary>
        ''' Reply text of ConsultaInformacoesLote.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaCNPJRequest", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaCNPJRequest

        ''' <summary>
        ''' Request body of ConsultaCNPJ, where the Integer VersaoSchema again comes first.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public VersaoSchema As Integer

        ''' <summary>
        ''' As in every request class, the whole document to send goes in this one string.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=1)>  _
        Public MensagemXML As String

        Public Sub New()
            MyBase.New
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaCNPJResponse", WrapperNamespace:="http://www.prefeitura.sp.gov.br/nfe", IsWrapped:=True)>  _
    Partial Public Class ConsultaCNPJResponse

        ''' <summary>
        ''' Reply text of ConsultaCNPJ, in the ConsultaCNPJResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.prefeitura.sp.gov.br/nfe", Order:=0)>  _
        Public RetornoXML As String

        ''' <summary>
        ''' The parameterless constructor WCF uses to create this response type when it reads the
        ''' reply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
