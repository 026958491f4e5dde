' Declares the client-side SOAP contract for a remote service, along with the enumerations its
' messages carry, so that WCF can call each operation through one interface. A caller fills in a
' request wrapper object and invokes either the blocking method or its Task-returning twin. WCF
' serializes the wrapper with XmlSerializer into a SOAP body in the contract's XML namespace, then
' reads the reply into the matching response wrapper. Server faults arrive as FaultException(Of
' T), where T is a detail type named in that operation's FaultContract list. The enumerations
' travel by member name, and Option Strict Off lets this file convert them to and from integers
' implicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization
Imports System.Threading.Tasks

Namespace WSCorreios
    
    ''' <summary>
    ''' The ServiceContract namespace is the XML namespace that every request, reply and fault
    ''' element of this contract is read and written in. ConfigurationName is the string that an
    ''' endpoint's contract attribute in the application configuration must match. Changing the
    ''' namespace breaks the match with the service's messages, and changing ConfigurationName
    ''' breaks the match with the endpoint. The interface holds no state of its own: WCF builds the
    ''' implementation as a proxy, for example through ChannelFactory(Of AtendeCliente), and each
    ''' call goes through that proxy's binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://cliente.bean.master.sigep.bsb.correios.com.br/", ConfigurationName:="WSCorreios.AtendeCliente")>  _
    Public Interface AtendeCliente
        
        ''' <summary>
        ''' Every synchronous operation here follows the same pattern. Action "" sends an empty
        ''' SOAPAction header, and ReplyAction "*" makes WCF accept a reply whatever action it
        ''' carries. XmlSerializerFormat replaces DataContractSerializer with XmlSerializer for the
        ''' messages, and SupportFaults makes fault details go through XmlSerializer as well. For
        ''' this operation, a SQLException detail surfaces as FaultException(Of SQLException), and a
        ''' SigepClienteException detail surfaces as FaultException(Of String).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(SQLException), Action:="", Name:="SQLException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaServicosAdicionaisAtivos(ByVal request As buscaServicosAdicionaisAtivos) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaServicosAdicionaisAtivosResponse
        
        ''' <summary>
        ''' WCF pairs this Task-returning method with the synchronous one above by name, dropping
        ''' the Async suffix, so both describe one operation and use the same request and response
        ''' wrappers. Awaiting the Task yields the same response object that the blocking call
        ''' returns. Faults and communication errors are stored in the Task and are raised where it
        ''' is awaited, not where the method is called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaServicosAdicionaisAtivosAsync(ByVal request As buscaServicosAdicionaisAtivos) As System.Threading.Tasks.Task(Of buscaServicosAdicionaisAtivosResponse)
        
        ''' <summary>
        ''' AutenticacaoException and SigepClienteException both carry a String detail, so a handler
        ''' for FaultException(Of String) receives either one, and the exception type alone does not
        ''' tell them apart. The same pair of string faults recurs on many operations below, so a
        ''' shared handler must inspect the fault rather than rely on its type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function fechaPlp(ByVal request As fechaPlp) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> fechaPlpResponse
        
        ''' <summary>
        ''' This returns a Task of fechaPlpResponse. It takes the same fechaPlp wrapper as the
        ''' blocking call, so request-building code can serve both forms without change.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function fechaPlpAsync(ByVal request As fechaPlp) As System.Threading.Tasks.Task(Of fechaPlpResponse)
        
        ''' <summary>
        ''' Only SigepClienteException is declared here. A fault whose detail matches no declared
        ''' contract is not mapped to a typed exception and reaches the caller as a plain
        ''' FaultException. Any catch for other typed faults would therefore never fire for this
        ''' operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function consultaSRO(ByVal request As consultaSRO) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> consultaSROResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function consultaSROAsync(ByVal request As consultaSRO) As System.Threading.Tasks.Task(Of consultaSROResponse)
        
        ''' <summary>
        ''' A third fault contract names a detail of type Exception, which arrives as
        ''' FaultException(Of Exception), separate from the two string faults. Every
        ''' FaultException(Of T) derives from FaultException, so a Catch for the base FaultException
        ''' placed before the typed ones would take all three. Handlers must therefore run from the
        ''' specific detail types down to the base class.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(Exception), Action:="", Name:="Exception")>  _
        Function calculaTarifaServico(ByVal request As calculaTarifaServico) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> calculaTarifaServicoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function calculaTarifaServicoAsync(ByVal request As calculaTarifaServico) As System.Threading.Tasks.Task(Of calculaTarifaServicoResponse)
        
        ''' <summary>
        ''' Declares the same two string faults as fechaPlp, so the single FaultException(Of String)
        ''' handler described above covers both operations' declared faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function validaPlp(ByVal request As validaPlp) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> validaPlpResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function validaPlpAsync(ByVal request As validaPlp) As System.Threading.Tasks.Task(Of validaPlpResponse)
        
        ''' <summary>
        ''' This is the one operation whose name begins with a capital letter. The name becomes the
        ''' operation and body element name, and XML names are case-sensitive, so the exact casing
        ''' must be kept. Renaming it to match the others would change what is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function VerificaSeTodosObjetosCancelados(ByVal request As VerificaSeTodosObjetosCancelados) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> VerificaSeTodosObjetosCanceladosResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function VerificaSeTodosObjetosCanceladosAsync(ByVal request As VerificaSeTodosObjetosCancelados) As System.Threading.Tasks.Task(Of VerificaSeTodosObjetosCanceladosResponse)
        
        ''' <summary>
        ''' Declares the same three faults as calculaTarifaServico and buscaTarifaVale: two string
        ''' details and one Exception detail. The catch order described for calculaTarifaServico
        ''' applies here as well.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(Exception), Action:="", Name:="Exception")>  _
        Function cancelarObjeto(ByVal request As cancelarObjeto) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> cancelarObjetoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function cancelarObjetoAsync(ByVal request As cancelarObjeto) As System.Threading.Tasks.Task(Of cancelarObjetoResponse)
        
        ''' <summary>
        ''' The operations that declare SQLException (this one, buscaServicosAdicionaisAtivos,
        ''' buscaServicosValorDeclarado, consultaCEP, atualizaRemessaAgrupada and
        ''' buscaServicosXServicosAdicionais) declare no AutenticacaoException. Which typed faults a
        ''' caller can meet therefore depends on the operation, and one handler set does not fit the
        ''' whole contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(SQLException), Action:="", Name:="SQLException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function atualizaPagamentoNaEntrega(ByVal request As atualizaPagamentoNaEntrega) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> atualizaPagamentoNaEntregaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function atualizaPagamentoNaEntregaAsync(ByVal request As atualizaPagamentoNaEntrega) As System.Threading.Tasks.Task(Of atualizaPagamentoNaEntregaResponse)
        
        ''' <summary>
        ''' The blocking call waits on the calling thread until the reply or a fault arrives, or
        ''' until the binding's send timeout expires, in which case WCF raises a TimeoutException
        ''' rather than a FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function obterClienteAtualizacao(ByVal request As obterClienteAtualizacao) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> obterClienteAtualizacaoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function obterClienteAtualizacaoAsync(ByVal request As obterClienteAtualizacao) As System.Threading.Tasks.Task(Of obterClienteAtualizacaoResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function verificaDisponibilidadeServico(ByVal request As verificaDisponibilidadeServico) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> verificaDisponibilidadeServicoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function verificaDisponibilidadeServicoAsync(ByVal request As verificaDisponibilidadeServico) As System.Threading.Tasks.Task(Of verificaDisponibilidadeServicoResponse)
        
        ''' <summary>
        ''' fechaPlpVariosServicos has its own request and response wrappers, distinct from those of
        ''' fechaPlp. Each request type fixes the operation it can be passed to, so one operation's
        ''' wrapper cannot be sent to the other.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function fechaPlpVariosServicos(ByVal request As fechaPlpVariosServicos) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> fechaPlpVariosServicosResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function fechaPlpVariosServicosAsync(ByVal request As fechaPlpVariosServicos) As System.Threading.Tasks.Task(Of fechaPlpVariosServicosResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function geraDigitoVerificadorEtiquetas(ByVal request As geraDigitoVerificadorEtiquetas) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> geraDigitoVerificadorEtiquetasResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function geraDigitoVerificadorEtiquetasAsync(ByVal request As geraDigitoVerificadorEtiquetas) As System.Threading.Tasks.Task(Of geraDigitoVerificadorEtiquetasResponse)
        
        ''' <summary>
        ''' Like consultaSRO, VerificaSeTodosObjetosCancelados and getStatusPLP, this operation
        ''' declares only SigepClienteException. Any other fault detail it returns arrives untyped,
        ''' as described for consultaSRO.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function obterEmbalagemLRS(ByVal request As obterEmbalagemLRS) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> obterEmbalagemLRSResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function obterEmbalagemLRSAsync(ByVal request As obterEmbalagemLRS) As System.Threading.Tasks.Task(Of obterEmbalagemLRSResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function validaEtiquetaPLP(ByVal request As validaEtiquetaPLP) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> validaEtiquetaPLPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function validaEtiquetaPLPAsync(ByVal request As validaEtiquetaPLP) As System.Threading.Tasks.Task(Of validaEtiquetaPLPResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(SQLException), Action:="", Name:="SQLException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaServicosValorDeclarado(ByVal request As buscaServicosValorDeclarado) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaServicosValorDeclaradoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaServicosValorDeclaradoAsync(ByVal request As buscaServicosValorDeclarado) As System.Threading.Tasks.Task(Of buscaServicosValorDeclaradoResponse)
        
        ''' <summary>
        ''' Declares SQLException and SigepClienteException, so a failure here surfaces as
        ''' FaultException(Of SQLException) or FaultException(Of String). It never surfaces as an
        ''' authentication fault type, because none is declared.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(SQLException), Action:="", Name:="SQLException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function consultaCEP(ByVal request As consultaCEP) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> consultaCEPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function consultaCEPAsync(ByVal request As consultaCEP) As System.Threading.Tasks.Task(Of consultaCEPResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function integrarUsuarioScol(ByVal request As integrarUsuarioScol) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> integrarUsuarioScolResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function integrarUsuarioScolAsync(ByVal request As integrarUsuarioScol) As System.Threading.Tasks.Task(Of integrarUsuarioScolResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(SQLException), Action:="", Name:="SQLException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function atualizaRemessaAgrupada(ByVal request As atualizaRemessaAgrupada) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> atualizaRemessaAgrupadaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function atualizaRemessaAgrupadaAsync(ByVal request As atualizaRemessaAgrupada) As System.Threading.Tasks.Task(Of atualizaRemessaAgrupadaResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function solicitaPLP(ByVal request As solicitaPLP) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> solicitaPLPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function solicitaPLPAsync(ByVal request As solicitaPLP) As System.Threading.Tasks.Task(Of solicitaPLPResponse)
        
        ''' <summary>
        ''' Follows the common two-string-fault pattern. Any enumeration values in its response are
        ''' matched by name against the enums at the end of this file, so an unlisted value makes
        ''' the reply fail to deserialize.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function getStatusCartaoPostagem(ByVal request As getStatusCartaoPostagem) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getStatusCartaoPostagemResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getStatusCartaoPostagemAsync(ByVal request As getStatusCartaoPostagem) As System.Threading.Tasks.Task(Of getStatusCartaoPostagemResponse)
        
        ''' <summary>
        ''' Declares the Exception-detail fault alongside the two string faults, the same trio as
        ''' calculaTarifaServico and cancelarObjeto.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(Exception), Action:="", Name:="Exception")>  _
        Function buscaTarifaVale(ByVal request As buscaTarifaVale) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaTarifaValeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaTarifaValeAsync(ByVal request As buscaTarifaVale) As System.Threading.Tasks.Task(Of buscaTarifaValeResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function validarPostagemSimultanea(ByVal request As validarPostagemSimultanea) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> validarPostagemSimultaneaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function validarPostagemSimultaneaAsync(ByVal request As validarPostagemSimultanea) As System.Threading.Tasks.Task(Of validarPostagemSimultaneaResponse)
        
        ''' <summary>
        ''' Declares a single string fault. Failures of other kinds therefore arrive as a plain
        ''' FaultException, or as a CommunicationException when the channel itself fails.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function getStatusPLP(ByVal request As getStatusPLP) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getStatusPLPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getStatusPLPAsync(ByVal request As getStatusPLP) As System.Threading.Tasks.Task(Of getStatusPLPResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(SQLException), Action:="", Name:="SQLException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaServicosXServicosAdicionais(ByVal request As buscaServicosXServicosAdicionais) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaServicosXServicosAdicionaisResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaServicosXServicosAdicionaisAsync(ByVal request As buscaServicosXServicosAdicionais) As System.Threading.Tasks.Task(Of buscaServicosXServicosAdicionaisResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function cancelarPedidoScol(ByVal request As cancelarPedidoScol) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> cancelarPedidoScolResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function cancelarPedidoScolAsync(ByVal request As cancelarPedidoScol) As System.Threading.Tasks.Task(Of cancelarPedidoScolResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function bloquearObjeto(ByVal request As bloquearObjeto) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> bloquearObjetoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function bloquearObjetoAsync(ByVal request As bloquearObjeto) As System.Threading.Tasks.Task(Of bloquearObjetoResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaContrato(ByVal request As buscaContrato) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaContratoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaContratoAsync(ByVal request As buscaContrato) As System.Threading.Tasks.Task(Of buscaContratoResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function solicitaEtiquetas(ByVal request As solicitaEtiquetas) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> solicitaEtiquetasResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function solicitaEtiquetasAsync(ByVal request As solicitaEtiquetas) As System.Threading.Tasks.Task(Of solicitaEtiquetasResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function solicitaXmlPlp(ByVal request As solicitaXmlPlp) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> solicitaXmlPlpResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function solicitaXmlPlpAsync(ByVal request As solicitaXmlPlp) As System.Threading.Tasks.Task(Of solicitaXmlPlpResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function validarPostagemReversa(ByVal request As validarPostagemReversa) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> validarPostagemReversaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function validarPostagemReversaAsync(ByVal request As validarPostagemReversa) As System.Threading.Tasks.Task(Of validarPostagemReversaResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaCliente(ByVal request As buscaCliente) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaClienteResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaClienteAsync(ByVal request As buscaCliente) As System.Threading.Tasks.Task(Of buscaClienteResponse)
        
        ''' <summary>
        ''' This is the only operation that declares ErroMontagemRelatorio. That detail arrives as
        ''' FaultException(Of ErroMontagemRelatorio), while the other two faults arrive as
        ''' FaultException(Of String). A handler for the ErroMontagemRelatorio type is needed only
        ''' around this call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErroMontagemRelatorio), Action:="", Name:="ErroMontagemRelatorio"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaPagamentoEntrega(ByVal request As buscaPagamentoEntrega) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaPagamentoEntregaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaPagamentoEntregaAsync(ByVal request As buscaPagamentoEntrega) As System.Threading.Tasks.Task(Of buscaPagamentoEntregaResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function solicitarPostagemScol(ByVal request As solicitarPostagemScol) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> solicitarPostagemScolResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function solicitarPostagemScolAsync(ByVal request As solicitarPostagemScol) As System.Threading.Tasks.Task(Of solicitarPostagemScolResponse)
        
        ''' <summary>
        ''' The last operation of the contract keeps the common shape: one request wrapper in, one
        ''' response wrapper out, and the two string faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="AutenticacaoException"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="", Name:="SigepClienteException")>  _
        Function buscaServicos(ByVal request As buscaServicos) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> buscaServicosResponse
        
        ''' <summary>
        ''' As with every Async member, no XmlSerializerFormat or FaultContract attribute is
        ''' repeated here. The operation described by its blocking twin governs serialization and
        ''' fault mapping for both forms.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function buscaServicosAsync(ByVal request As buscaServicos) As System.Threading.Tasks.Task(Of buscaServicosResponse)
    End Interface
    
    ''' <summary>
    ''' XmlType gives the schema type name and namespace that this enum maps to. XmlSerializer
    ''' writes the member name as element text, so acao.DESBLOQUEADO is sent as "DESBLOQUEADO". A
    ''' reply holding text that matches no member makes deserialization throw
    ''' InvalidOperationException. Renaming a member therefore changes the wire format, and a value
    ''' the server adds must be added here before replies carrying it can be read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("acao", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum acao
        
        ''' <summary>
        ''' As the first member, this has the value 0, which is also the default of any unassigned
        ''' field of type acao. An unset field is therefore indistinguishable from an explicit
        ''' DEVOLVIDO_AO_REMETENTE.
        ''' </summary>
        DEVOLVIDO_AO_REMETENTE
        
        ENCAMINHADO_PARA_REFUGO
        
        REINTEGRADO_E_DEVOLVIDO_AO_REMETENTE
        
        DESBLOQUEADO
    End Enum
    
    ''' <summary>
    ''' The numeric values follow declaration order: SEM_CATEGORIA is 0, PAC 1, SEDEX 2,
    ''' CARTA_REGISTRADA 3, SERVICO_COM_RESTRICAO 4, REVERSO 5 and CARTA_CTR 6. Only the names go on
    ''' the wire, so reordering leaves the XML unchanged but changes any integer this program stores
    ''' or compares.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("categoriaServico", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum categoriaServico
        
        ''' <summary>
        ''' SEM_CATEGORIA is value 0 and the default of an unassigned categoriaServico field, so
        ''' code cannot tell "not set" from an explicit SEM_CATEGORIA by value alone.
        ''' </summary>
        SEM_CATEGORIA
        
        PAC
        
        SEDEX
        
        CARTA_REGISTRADA
        
        SERVICO_COM_RESTRICAO
        
        REVERSO
        
        CARTA_CTR
    End Enum
    
    ''' <summary>
    ''' The values run Desconhecido 0, Normal 1, Suspenso 2, Cancelado 3 and Irregular 4. With
    ''' Option Strict Off, a comparison such as status = 3 compiles and is true for Cancelado, so
    ''' inserting a member earlier in the list silently changes the meaning of such integer checks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("statusCartao", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum statusCartao
        
        Desconhecido
        
        Normal
        
        Suspenso
        
        Cancelado
        
        Irregular
    End Enum
    
    ''' <summary>
    ''' statusGerente and statusUsuario both declare Ativo as 0 and Inativo as 1. Option Strict Off
    ''' allows an implicit conversion from one to the other by number, and the matching order keeps
    ''' the meaning: statusUsuario.Inativo becomes statusGerente.Inativo. Reordering either enum
    ''' would break that without a compile error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("statusGerente", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum statusGerente
        
        Ativo
        
        Inativo
    End Enum
    
    ''' <summary>
    ''' The values run EmBranco 0, Postado 1, Cancelado 2 and Estorno 3. Cancelado also exists in
    ''' statusCartao but as 3 there, so a numeric conversion allowed by Option Strict Off turns
    ''' statusObjetoPostal.Cancelado (2) into statusCartao.Suspenso. Conversions between these types
    ''' must go by name, not by number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("statusObjetoPostal", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum statusObjetoPostal
        
        EmBranco
        
        Postado
        
        Cancelado
        
        Estorno
    End Enum
    
    ''' <summary>
    ''' Aberta is 0, Fechada 1 and Postada 2, and each is sent as its name, so statusPlp.Fechada
    ''' appears in XML as "Fechada". An unassigned statusPlp field reads as Aberta.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("statusPlp", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum statusPlp
        
        Aberta
        
        Fechada
        
        Postada
    End Enum
    
    ''' <summary>
    ''' Mirrors statusGerente member for member, so the numeric-conversion note on that enum applies
    ''' here too. Keep the two in the same order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("statusUsuario", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum statusUsuario
        
        Ativo
        
        Inativo
    End Enum
    
    ''' <summary>
    ''' The members keep their underscores because XmlSerializer emits the names exactly as
    ''' declared, for example "EXTRAVIO_CORPORATIVO". The first member, FRAUDE_BLOQUEIO, is value 0
    ''' and so is what an unassigned tipoBloqueio field holds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("tipoBloqueio", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum tipoBloqueio
        
        FRAUDE_BLOQUEIO
        
        EXTRAVIO_VAREJO_PRE_INDENIZADO
        
        EXTRAVIO_VAREJO_POS_INDENIZADO
        
        EXTRAVIO_CORPORATIVO
        
        INTERNACIONAL_LDI
    End Enum
    
    ''' <summary>
    ''' GerenteConta is 0 and GerenteContaMaster is 1. Like every enum here, a new server value
    ''' needs a matching member, or deserializing a reply that contains it throws.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute("tipoGerente", [Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Enum tipoGerente
        
        GerenteConta
        
        GerenteContaMaster
    End Enum
    
End Namespace
