' SOAP client for a single freight-quote operation, plus its request type. CalculoFrete inherits
' SoapHttpClientProtocol and takes its endpoint from application settings. It sends calculaFrete
' either synchronously, blocking until the reply is deserialized, or asynchronously, with
' completion reported through calculaFreteCompleted. Its Url and UseDefaultCredentials wrappers
' share one flag, so moving from a localhost endpoint to a remote one drops default credentials
' unless the caller chose them. cotacaoWebService is the request body that XmlSerializer writes
' element by element; all its values are strings except cdDivisaoCliente, which is sent only when
' its Specified flag is set.
Option Strict On
Option Explicit On


Namespace TNT_WebService
    
    ''' <summary>
    ''' Each call is posted to Url as a document/literal SOAP message under the binding named in the
    ''' attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CalculoFreteServicePortBinding", [Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class CalculoFrete
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and then reused, so repeated calls share one delegate.
        ''' </summary>
        Private calculaFreteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the constructor found a
        ''' non-local URL. While it is True, changing Url never touches the credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' For a localhost URL on port 1024 or above, it turns default credentials on and then
        ''' clears the flag, because the shadowed setter has just set it; the two lines must stay in
        ''' that order. A malformed settings URL makes New Uri throw here.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.FreteCalcular_TNT_WebService_CalculoFrete
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: if the old Url is on localhost port 8080, the caller has not set
                ' credentials, and the new Url is a remote host, UseDefaultCredentials becomes
                ' False before the switch.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true) _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false)) _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' MyBase is used so that the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting through this property, rather than through MyBase, marks the choice as the
        ''' caller's, so later Url changes keep it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised through OncalculaFreteOperationCompleted when an async call finishes, fails or is
        ''' cancelled.
        ''' </summary>
        Public Event calculaFreteCompleted As calculaFreteCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://service.calculoFrete.mercurio.com", ResponseNamespace:="http://service.calculoFrete.mercurio.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function calculaFrete(ByVal in0 As cotacaoWebService) As <System.Xml.Serialization.XmlElementAttribute("out")> calculoFreteWebServiceRetorno
            ' Invoke serializes in0, blocks until the response arrives and returns the
            ' deserialized parts, where element 0 is the out element. A SOAP fault surfaces as an
            ' exception rather than as a Nothing result.
            Dim results() As Object = Me.Invoke("calculaFrete", New Object() {in0})
            Return CType(results(0),calculoFreteWebServiceRetorno)
        End Function
        
        ''' <summary>
        ''' Same as the two-argument overload, with no user state.
        ''' </summary>
        Public Overloads Sub calculaFreteAsync(ByVal in0 As cotacaoWebService)
            Me.calculaFreteAsync(in0, Nothing)
        End Sub
        
        Public Overloads Sub calculaFreteAsync(ByVal in0 As cotacaoWebService, ByVal userState As Object)
            If (Me.calculaFreteOperationCompleted Is Nothing) Then
                Me.calculaFreteOperationCompleted = AddressOf Me.OncalculaFreteOperationCompleted
            End If
            ' userState is handed back in the completed event and identifies the call for
            ' CancelAsync.
            Me.InvokeAsync("calculaFrete", New Object() {in0}, Me.calculaFreteOperationCompleted, userState)
        End Sub
        
        Private Sub OncalculaFreteOperationCompleted(ByVal arg As Object)
            ' calculaFreteCompletedEvent is the backing delegate VB creates for the event. It is
            ' Nothing when no handler is attached, and in that case the result is dropped.
            If (Not (Me.calculaFreteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged.
                RaiseEvent calculaFreteCompleted(Me, New calculaFreteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call that was started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for a non-empty URL whose host is localhost in any letter case and whose port
        ''' is 1024 or higher; the same host on port 80 gives False. Nothing or String.Empty gives
        ''' False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request body. XmlSerializer writes each public property as a child element in declaration
    ''' order, using the model namespace given on each property rather than the type's own
    ''' namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class cotacaoWebService

        ''' <summary>
        ''' Backing fields. Only cdDivisaoClienteField is numeric, so amounts and weights are sent
        ''' exactly as the caller formatted them.
        ''' </summary>
        Private loginField As String
        Private senhaField As String
        Private nrIdentifClienteRemField As String
        Private nrIdentifClienteDestField As String
        Private tpFreteField As String
        Private tpServicoField As String
        Private cepOrigemField As String
        Private cepDestinoField As String
        ''' <summary>
        ''' A String, so the decimal separator and precision are whatever the caller's formatting
        ''' produced.
        ''' </summary>
        Private vlMercadoriaField As String

        ''' <summary>
        ''' Also a String; no conversion or validation happens before it is sent.
        ''' </summary>
        Private psRealField As String

        Private nrInscricaoEstadualRemetenteField As String
        Private nrInscricaoEstadualDestinatarioField As String
        Private tpSituacaoTributariaRemetenteField As String
        Private tpSituacaoTributariaDestinatarioField As String
        ''' <summary>
        ''' Sent only when cdDivisaoClienteFieldSpecified is True; both start at their defaults, 0
        ''' and False.
        ''' </summary>
        Private cdDivisaoClienteField As Long
        Private cdDivisaoClienteFieldSpecified As Boolean
        Private tpPessoaRemetenteField As String
        Private tpPessoaDestinatarioField As String
        
        ''' <summary>
        ''' A property left as Nothing is omitted from the XML rather than sent as an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property login() As String
            Get
                Return Me.loginField
            End Get
            Set
                Me.loginField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property senha() As String
            Get
                Return Me.senhaField
            End Get
            Set
                Me.senhaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property nrIdentifClienteRem() As String
            Get
                Return Me.nrIdentifClienteRemField
            End Get
            Set
                Me.nrIdentifClienteRemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property nrIdentifClienteDest() As String
            Get
                Return Me.nrIdentifClienteDestField
            End Get
            Set
                Me.nrIdentifClienteDestField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property tpFrete() As String
            Get
                Return Me.tpFreteField
            End Get
            Set
                Me.tpFreteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property tpServico() As String
            Get
                Return Me.tpServicoField
            End Get
            Set
                Me.tpServicoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property cepOrigem() As String
            Get
                Return Me.cepOrigemField
            End Get
            Set
                Me.cepOrigemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property cepDestino() As String
            Get
                Return Me.cepDestinoField
            End Get
            Set
                Me.cepDestinoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property vlMercadoria() As String
            Get
                Return Me.vlMercadoriaField
            End Get
            Set
                Me.vlMercadoriaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property psReal() As String
            Get
                Return Me.psRealField
            End Get
            Set
                Me.psRealField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property nrInscricaoEstadualRemetente() As String
            Get
                Return Me.nrInscricaoEstadualRemetenteField
            End Get
            Set
                Me.nrInscricaoEstadualRemetenteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property nrInscricaoEstadualDestinatario() As String
            Get
                Return Me.nrInscricaoEstadualDestinatarioField
            End Get
            Set
                Me.nrInscricaoEstadualDestinatarioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property tpSituacaoTributariaRemetente() As String
            Get
                Return Me.tpSituacaoTributariaRemetenteField
            End Get
            Set
                Me.tpSituacaoTributariaRemetenteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property tpSituacaoTributariaDestinatario() As String
            Get
                Return Me.tpSituacaoTributariaDestinatarioField
            End Get
            Set
                Me.tpSituacaoTributariaDestinatarioField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting this alone does not send it; cdDivisaoClienteSpecified must also be set to True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property cdDivisaoCliente() As Long
            Get
                Return Me.cdDivisaoClienteField
            End Get
            Set
                Me.cdDivisaoClienteField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer reads this flag through its Specified name suffix to decide whether
        ''' cdDivisaoCliente is written, and XmlIgnore keeps the flag itself out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cdDivisaoClienteSpecified() As Boolean
            Get
                Return Me.cdDivisaoClienteFieldSpecified
            End Get
            Set
                Me.cdDivisaoClienteFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property tpPessoaRemetente() As String
            Get
                Return Me.tpPessoaRemetenteField
            End Get
            Set
                Me.tpPessoaRemetenteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com")>  _
        Public Property tpPessoaDestinatario() As String
            Get
                Return Me.tpPessoaDestinatarioField
            End Get
            Set
                Me.tpPessoaDestinatarioField = value
            End Set
        End Property
    End Class

  
End Namespace
