' Wraps the LoteNFeSoap SOAP contract in a System.ServiceModel ClientBase so callers can invoke
' its ten operations either synchronously or as tasks. Each operation has two overloads. One takes
' and returns the contract's request and response message objects and passes them straight to the
' channel held by ClientBase. The other takes a schema version number and an XML string, packs
' them into a new request object and reaches the channel through the first overload. The
' synchronous string overloads return only the response's RetornoXML text, while the task
' overloads return the whole response. The class declares no fields, so all connection state lives
' in ClientBase.
Option Strict On
Option Explicit On


Namespace WebServiceNFSe
    
    ''' <summary>
    ''' The constructors only choose how ClientBase finds its binding and address, and none of them
    ''' opens a connection. The channel behind MyBase.Channel is what every operation below uses,
    ''' and the instance is an ICommunicationObject and IDisposable that should be closed when no
    ''' longer needed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class LoteNFeSoapClient
        Inherits System.ServiceModel.ClientBase(Of NotaFiscalServico.WebServiceNFSe.LoteNFeSoap)
        Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap
        
        ''' <summary>
        ''' Takes the binding and address from the client endpoint configured for the LoteNFeSoap
        ''' contract in the application configuration file; ClientBase raises an error if it cannot
        ''' pick exactly one matching endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Looks up the configured client endpoint whose name equals endpointConfigurationName,
        ''' which is how to choose when the configuration holds more than one endpoint for this
        ''' contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding and settings but replaces its address with
        ''' remoteAddress, so the same configuration can point at another server URL.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form but takes an EndpointAddress already built, which can also carry
        ''' an identity or headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file: the caller supplies both the binding and the address in
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Hands the request object unchanged to the channel and returns the service's response
        ''' object. This member is the one that satisfies the interface's EnvioRPS, so the string
        ''' overload below also reaches the network through it. The Advanced attribute keeps it out
        ''' of the default editor member list.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EnvioRPS(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest) As NotaFiscalServico.WebServiceNFSe.EnvioRPSResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.EnvioRPS
            Return MyBase.Channel.EnvioRPS(request)
        End Function
        
        ''' <summary>
        ''' Builds a fresh EnvioRPSRequest on every call, so nothing carries over between calls,
        ''' fills its two fields from the arguments and returns the reply as an XML string.
        ''' </summary>
        Public Function EnvioRPS(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest = New NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            ' Casting Me to the interface routes the call to the Implements member above, so both
            ' overloads end in the same single channel call.
            Dim retVal As NotaFiscalServico.WebServiceNFSe.EnvioRPSResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).EnvioRPS(inValue)
            ' Only RetornoXML is passed back; callers that need anything else the response object
            ' holds must use the request overload instead.
            Return retVal.RetornoXML
        End Function
        
        ''' <summary>
        ''' The returned task completes with the full response object once the channel's reply
        ''' arrives.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EnvioRPSAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.EnvioRPSResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.EnvioRPSAsync
            Return MyBase.Channel.EnvioRPSAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous string overload, this returns a task of the whole response, so
        ''' the caller reads RetornoXML from the awaited result. For example, awaiting
        ''' EnvioRPSAsync(1, xml) yields an EnvioRPSResponse rather than text.
        ''' </summary>
        Public Function EnvioRPSAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.EnvioRPSResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest = New NotaFiscalServico.WebServiceNFSe.EnvioRPSRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            ' The interface call's task is returned directly without being awaited here, so no
            ' extra async step sits between the caller and the channel.
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).EnvioRPSAsync(inValue)
        End Function
        
        ''' <summary>
        ''' EnvioLoteRPS follows the same two-overload pattern as EnvioRPS: this member satisfies
        ''' the interface and talks to the channel, and the overloads below only wrap their
        ''' arguments.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EnvioLoteRPS(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest) As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.EnvioLoteRPS
            Return MyBase.Channel.EnvioLoteRPS(request)
        End Function
        
        ''' <summary>
        ''' The XML is neither inspected nor validated, so a malformed message is sent as given and
        ''' whatever the service replies comes back in RetornoXML.
        ''' </summary>
        Public Function EnvioLoteRPS(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest = New NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).EnvioLoteRPS(inValue)
            Return retVal.RetornoXML
        End Function
        
        ''' <summary>
        ''' Nothing is caught here, so any exception from the channel reaches the caller directly or
        ''' through the task.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EnvioLoteRPSAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.EnvioLoteRPSAsync
            Return MyBase.Channel.EnvioLoteRPSAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same request as the synchronous EnvioLoteRPS string overload. Switching a
        ''' caller between the two changes only the return type: a task of EnvioLoteRPSResponse
        ''' instead of the RetornoXML string.
        ''' </summary>
        Public Function EnvioLoteRPSAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest = New NotaFiscalServico.WebServiceNFSe.EnvioLoteRPSRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).EnvioLoteRPSAsync(inValue)
        End Function
        
        ''' <summary>
        ''' TesteEnvioLoteRPS has the same request and response shape as EnvioLoteRPS but uses its
        ''' own message types, and this is the member the interface binds.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function TesteEnvioLoteRPS(ByVal request As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest) As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.TesteEnvioLoteRPS
            Return MyBase.Channel.TesteEnvioLoteRPS(request)
        End Function
        
        ''' <summary>
        ''' VersaoSchema is copied as given with no range check, so any number the caller passes
        ''' reaches the service, and an unknown version can only be reported in the service's reply.
        ''' </summary>
        Public Function TesteEnvioLoteRPS(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest = New NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).TesteEnvioLoteRPS(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function TesteEnvioLoteRPSAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.TesteEnvioLoteRPSAsync
            Return MyBase.Channel.TesteEnvioLoteRPSAsync(request)
        End Function
        
        ''' <summary>
        ''' Uses a fresh request per call; the task yields a TesteEnvioLoteRPSResponse whose
        ''' RetornoXML the caller must read after awaiting.
        ''' </summary>
        Public Function TesteEnvioLoteRPSAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest = New NotaFiscalServico.WebServiceNFSe.TesteEnvioLoteRPSRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).TesteEnvioLoteRPSAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This is the only place where CancelamentoNFe touches the channel, so any per-call
        ''' handling added here covers both the object callers and the string callers.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CancelamentoNFe(ByVal request As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest) As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.CancelamentoNFe
            Return MyBase.Channel.CancelamentoNFe(request)
        End Function
        
        ''' <summary>
        ''' MensagemXML is not checked for Nothing or empty text; it is stored in the request
        ''' exactly as received.
        ''' </summary>
        Public Function CancelamentoNFe(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest = New NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).CancelamentoNFe(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CancelamentoNFeAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.CancelamentoNFeResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.CancelamentoNFeAsync
            Return MyBase.Channel.CancelamentoNFeAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the request exactly as the synchronous CancelamentoNFe overload does, but returns
        ''' the task of the full response.
        ''' </summary>
        Public Function CancelamentoNFeAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.CancelamentoNFeResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest = New NotaFiscalServico.WebServiceNFSe.CancelamentoNFeRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).CancelamentoNFeAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Channel exceptions are not caught, so a transport or service failure reaches both this
        ''' member's callers and the string overload's callers.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaNFe(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaNFeResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaNFe
            Return MyBase.Channel.ConsultaNFe(request)
        End Function
        
        ''' <summary>
        ''' Creates a new ConsultaNFeRequest, sets its two fields, calls through the interface and
        ''' returns only the response's RetornoXML.
        ''' </summary>
        Public Function ConsultaNFe(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.ConsultaNFeResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaNFe(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaNFeAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaNFeAsync
            Return MyBase.Channel.ConsultaNFeAsync(request)
        End Function
        
        ''' <summary>
        ''' The caller receives a task of ConsultaNFeResponse, not a string, and reads RetornoXML
        ''' after awaiting it.
        ''' </summary>
        Public Function ConsultaNFeAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaNFeRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaNFeAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Forwards the ConsultaNFeRecebidas message object unchanged to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaNFeRecebidas(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaNFeRecebidas
            Return MyBase.Channel.ConsultaNFeRecebidas(request)
        End Function
        
        ''' <summary>
        ''' Same wrapping as the other string overloads; the two fields can be assigned in either
        ''' order because nothing is sent until the interface call.
        ''' </summary>
        Public Function ConsultaNFeRecebidas(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaNFeRecebidas(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaNFeRecebidasAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaNFeRecebidasAsync
            Return MyBase.Channel.ConsultaNFeRecebidasAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the interface call's task for ConsultaNFeRecebidas without awaiting it.
        ''' </summary>
        Public Function ConsultaNFeRecebidasAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaNFeRecebidasRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaNFeRecebidasAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This is the interface-bound member for ConsultaNFeEmitidas, and both of its convenience
        ''' overloads end here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaNFeEmitidas(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaNFeEmitidas
            Return MyBase.Channel.ConsultaNFeEmitidas(request)
        End Function
        
        ''' <summary>
        ''' Returns only RetornoXML from the ConsultaNFeEmitidas response; the request is discarded
        ''' after the call.
        ''' </summary>
        Public Function ConsultaNFeEmitidas(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaNFeEmitidas(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaNFeEmitidasAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaNFeEmitidasAsync
            Return MyBase.Channel.ConsultaNFeEmitidasAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the request the same way as the synchronous form, but hands back the whole
        ''' response inside a task.
        ''' </summary>
        Public Function ConsultaNFeEmitidasAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaNFeEmitidasRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaNFeEmitidasAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Passes ConsultaLote straight to the channel without changing either the request or the
        ''' response.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaLote(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaLoteResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaLote
            Return MyBase.Channel.ConsultaLote(request)
        End Function
        
        ''' <summary>
        ''' Packs the version and the XML into a ConsultaLoteRequest and returns the reply's
        ''' RetornoXML string.
        ''' </summary>
        Public Function ConsultaLote(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.ConsultaLoteResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaLote(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaLoteAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaLoteResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaLoteAsync
            Return MyBase.Channel.ConsultaLoteAsync(request)
        End Function
        
        ''' <summary>
        ''' The returned task yields a ConsultaLoteResponse; only the synchronous overload unwraps
        ''' it to a string.
        ''' </summary>
        Public Function ConsultaLoteAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaLoteResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaLoteRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaLoteAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This is the interface-bound member for ConsultaInformacoesLote, and it is reached by
        ''' both convenience overloads.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaInformacoesLote(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaInformacoesLote
            Return MyBase.Channel.ConsultaInformacoesLote(request)
        End Function
        
        ''' <summary>
        ''' Performs the same wrapping as ConsultaLote but with the ConsultaInformacoesLote message
        ''' types.
        ''' </summary>
        Public Function ConsultaInformacoesLote(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaInformacoesLote(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaInformacoesLoteAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaInformacoesLoteAsync
            Return MyBase.Channel.ConsultaInformacoesLoteAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the channel's task for ConsultaInformacoesLote through the interface, without
        ''' awaiting it.
        ''' </summary>
        Public Function ConsultaInformacoesLoteAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaInformacoesLoteRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaInformacoesLoteAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This is the interface-bound member for ConsultaCNPJ and passes the request object to the
        ''' channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaCNPJ(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest) As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJResponse Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaCNPJ
            Return MyBase.Channel.ConsultaCNPJ(request)
        End Function
        
        ''' <summary>
        ''' Builds a new ConsultaCNPJRequest from the two arguments, calls through the interface and
        ''' returns only RetornoXML.
        ''' </summary>
        Public Function ConsultaCNPJ(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As String
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Dim retVal As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJResponse = CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaCNPJ(inValue)
            Return retVal.RetornoXML
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultaCNPJAsync(ByVal request As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaCNPJResponse) Implements NotaFiscalServico.WebServiceNFSe.LoteNFeSoap.ConsultaCNPJAsync
            Return MyBase.Channel.ConsultaCNPJAsync(request)
        End Function
        
        ''' <summary>
        ''' Like every other task convenience overload here, this one returns the full response
        ''' inside the task, leaving RetornoXML for the caller to read.
        ''' </summary>
        Public Function ConsultaCNPJAsync(ByVal VersaoSchema As Integer, ByVal MensagemXML As String) As System.Threading.Tasks.Task(Of NotaFiscalServico.WebServiceNFSe.ConsultaCNPJResponse)
            Dim inValue As NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest = New NotaFiscalServico.WebServiceNFSe.ConsultaCNPJRequest()
            inValue.VersaoSchema = VersaoSchema
            inValue.MensagemXML = MensagemXML
            Return CType(Me,NotaFiscalServico.WebServiceNFSe.LoteNFeSoap).ConsultaCNPJAsync(inValue)
        End Function
    End Class
End Namespace
