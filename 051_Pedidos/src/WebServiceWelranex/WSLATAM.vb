' A SOAP client that calls the displayQuotationByClient operation, together with the
' XML-serializable classes that carry the request and parts of its reply. A caller fills a
' DisplayQuotationByClientRQ with its Client, Document, Cargo and Payment parts and passes it to
' displayQuotationByClient. XmlSerializer writes that object as the SOAP body, posts it to Url,
' and reads the reply back as a DisplayQuotationByClientRS. The async overloads run the same call
' through InvokeAsync and report the outcome through the displayQuotationByClientCompleted event.
' Url and UseDefaultCredentials share the useDefaultCredentialsSetExplicitly flag, so assigning
' UseDefaultCredentials before changing Url decides whether the Url change may turn default
' credentials off.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebServiceWelranex
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DisplayQuotationByClientSoapBinding", [Namespace]:="http://ws.welranex.com/v3_0"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CargoDocumentPiecesType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LegalPersonType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NaturalPersonType))>  _
    Public Class DisplayQuotationByClient300
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Stays Nothing until the first async call and is then shared by every later async call on
        ''' this instance.
        ''' </summary>
        Private displayQuotationByClientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Is False only while the default credentials in use are the ones the constructor switched
        ''' on for a local Url. It becomes True as soon as anything assigns UseDefaultCredentials
        ''' through this class.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment runs through the shadowing Url setter below. On a fresh instance the
            ' previous base Url is empty, which IsLocalFileSystemWebService treats as not local,
            ' so here the setter only stores the value.
            Me.Url = My.MySettings.Default.Pedidos_WebServiceWelranex_DisplayQuotationByClient_3_0_0
            ' A local URL, meaning host "localhost" on a port of 1024 or above, switches on
            ' default Windows credentials. They are flagged as not set explicitly so that a later
            ' change of Url to a remote host can switch them off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote starting Url marks the credentials as pinned, so no later Url change
                ' ever touches them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The test reads MyBase.Url before the new value is stored, so it compares the old
                ' Url with the new one. Storing the value first would make the first and third
                ' tests look at the same Url.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase rather than Me so that the flag stays False. The
                    ' shadowing setter would pin the value.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any explicit assignment pins the value, even False, so later Url changes leave
                ' the credentials alone.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive the results, error, cancel flag and userState of one async call. The
        ''' event is raised from the callback that InvokeAsync posts to the context that was current
        ''' when the call started.
        ''' </summary>
        Public Event displayQuotationByClientCompleted As displayQuotationByClientCompletedEventHandler
        
        ''' <summary>
        ''' The SOAPAction header is displayQuotationByClient. Literal use with the Bare style puts
        ''' the request element itself in the SOAP body with no wrapper element. A SOAP fault from
        ''' the server surfaces from Invoke as an exception instead of a result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("displayQuotationByClient", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function displayQuotationByClient(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.welranex.com/v3_0")> ByVal DisplayQuotationByClientRQ As DisplayQuotationByClientRQ) As <System.Xml.Serialization.XmlElementAttribute("DisplayQuotationByClientRS", [Namespace]:="http://ws.welranex.com/v3_0")> DisplayQuotationByClientRS
            ' With the Bare parameter style the response body is the single element of results, so
            ' it is cast directly. A response of any other type makes CType throw.
            Dim results() As Object = Me.Invoke("displayQuotationByClient", New Object() {DisplayQuotationByClientRQ})
            Return CType(results(0),DisplayQuotationByClientRS)
        End Function
        
        ''' <summary>
        ''' Starts the call with no userState, so the completed event cannot tell this call apart
        ''' from other calls that were also started without one.
        ''' </summary>
        Public Overloads Sub displayQuotationByClientAsync(ByVal DisplayQuotationByClientRQ As DisplayQuotationByClientRQ)
            Me.displayQuotationByClientAsync(DisplayQuotationByClientRQ, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged in the completed event args and is also the key that
        ''' CancelAsync uses to find this call.
        ''' </summary>
        Public Overloads Sub displayQuotationByClientAsync(ByVal DisplayQuotationByClientRQ As DisplayQuotationByClientRQ, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused for every later
            ' one.
            If (Me.displayQuotationByClientOperationCompleted Is Nothing) Then
                Me.displayQuotationByClientOperationCompleted = AddressOf Me.OndisplayQuotationByClientOperationCompleted
            End If
            ' Returns without waiting. The serialized request, the response and any failure all
            ' come back through displayQuotationByClientOperationCompleted.
            Me.InvokeAsync("displayQuotationByClient", New Object() {DisplayQuotationByClientRQ}, Me.displayQuotationByClientOperationCompleted, userState)
        End Sub
        
        Private Sub OndisplayQuotationByClientOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome of the call, including any error, is
            ' discarded.
            If (Not (Me.displayQuotationByClientCompletedEvent) Is Nothing) Then
                ' InvokeAsync always hands its callback an InvokeCompletedEventArgs, so this cast
                ' matches what the base class posts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is passed through together with the error, the cancel flag
                ' and the caller's userState. Handlers must check Error and Cancelled before they
                ' use the results.
                RaiseEvent displayQuotationByClientCompleted(Me, New displayQuotationByClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The cancelled call is the pending one started with this same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal checkedUrl As String) As Boolean
            ' Nothing or String.Empty counts as not local, so neither enables default credentials.
            If ((checkedUrl Is Nothing)  _
                        OrElse (checkedUrl Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, so a bad URL setting
            ' fails construction of this client.
            Dim wsUri As System.Uri = New System.Uri(checkedUrl)
            ' Both tests must pass. A localhost Url on a port below 1024, including an omitted
            ' http port, is treated like a remote host.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Root of the request. Because the type is anonymous, the element name
    ''' DisplayQuotationByClientRQ comes from the parameter attribute on displayQuotationByClient.
    ''' Each of the four parts that is Nothing is left out of the XML entirely rather than written
    ''' as an empty element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQ
        
        Private clientField As DisplayQuotationByClientRQClient
        
        Private documentField As DisplayQuotationByClientRQDocument
        
        Private cargoField As DisplayQuotationByClientRQCargo
        
        Private paymentField As DisplayQuotationByClientRQPayment
        
        ''' <summary>
        ''' Unqualified form writes this child element, and the others marked the same way, without
        ''' a namespace, even though the parent is in the v3_0 namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Client() As DisplayQuotationByClientRQClient
            Get
                Return Me.clientField
            End Get
            Set
                Me.clientField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Document() As DisplayQuotationByClientRQDocument
            Get
                Return Me.documentField
            End Get
            Set
                Me.documentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Cargo() As DisplayQuotationByClientRQCargo
            Get
                Return Me.cargoField
            End Get
            Set
                Me.cargoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Payment() As DisplayQuotationByClientRQPayment
            Get
                Return Me.paymentField
            End Get
            Set
                Me.paymentField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQClient
        
        ''' <summary>
        ''' Sent as free text with no check on the client side. When it is Nothing the element is
        ''' omitted.
        ''' </summary>
        Private typeField As String
        
        ''' <summary>
        ''' isPayer is a Boolean with no Specified companion, so it is always sent, with False when
        ''' it is not set.
        ''' </summary>
        Private isPayerField As Boolean
        
        Private naturalPersonField As DisplayQuotationByClientRQClientNaturalPerson
        
        Private legalPersonField As DisplayQuotationByClientRQClientLegalPerson
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [Type]() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isPayer() As Boolean
            Get
                Return Me.isPayerField
            End Get
            Set
                Me.isPayerField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property NaturalPerson() As DisplayQuotationByClientRQClientNaturalPerson
            Get
                Return Me.naturalPersonField
            End Get
            Set
                Me.naturalPersonField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property LegalPerson() As DisplayQuotationByClientRQClientLegalPerson
            Get
                Return Me.legalPersonField
            End Get
            Set
                Me.legalPersonField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQClientNaturalPerson
        Inherits NaturalPersonType
        
        Private aditionalInfoBrField As DisplayQuotationByClientRQClientNaturalPersonAditionalInfoBr
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property AditionalInfoBr() As DisplayQuotationByClientRQClientNaturalPersonAditionalInfoBr
            Get
                Return Me.aditionalInfoBrField
            End Get
            Set
                Me.aditionalInfoBrField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQClientNaturalPersonAditionalInfoBr
        
        Private typeField As String
        
        Private codeField As String
        
        Private emissionCompanyField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [type]() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The schema type is integer although the property is a String, so the value should be
        ''' digits only, with an optional sign.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain text that is sent as it is, with no format imposed by the attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property emissionCompany() As String
            Get
                Return Me.emissionCompanyField
            End Get
            Set
                Me.emissionCompanyField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class ServiceStatusType
        
        ''' <summary>
        ''' The code has no Specified companion, so a missing element reads as 0 and cannot be told
        ''' apart from a returned 0.
        ''' </summary>
        Private codeField As Integer
        
        ''' <summary>
        ''' Text returned by the service. It stays Nothing when the element is absent from the
        ''' reply.
        ''' </summary>
        Private messageField As String
        
        ''' <summary>
        ''' Read separately from message, so either of the two can be present without the other.
        ''' </summary>
        Private nativeMessageField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As Integer
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nativeMessage() As String
            Get
                Return Me.nativeMessageField
            End Get
            Set
                Me.nativeMessageField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class QuotChargeType
        
        ''' <summary>
        ''' Read as text, so codes keep any leading zeros or letters that the service sends.
        ''' </summary>
        Private codeField As String
        
        Private nameField As String
        
        ''' <summary>
        ''' Always written and read as a Double, so an absent element reads as 0. Binary floating
        ''' point means that summing charges can show rounding error; for example, 0.1 + 0.2 gives
        ''' 0.30000000000000004.
        ''' </summary>
        Private totalValueField As Double
        
        ''' <summary>
        ''' Holds a meaningful value only while quantitySpecified is True. Otherwise it keeps its
        ''' previous value, or 0 on a fresh instance.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' When this is Nothing no AccountingInfo element is written, and after reading it stays
        ''' Nothing if the reply has no such element.
        ''' </summary>
        Private accountingInfoField As QuotChargeTypeAccountingInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalValue() As Double
            Get
                Return Me.totalValueField
            End Get
            Set
                Me.totalValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer writes quantity only while this is True, so assigning quantity alone sends
        ''' nothing. On reading, this is set only when the quantity element is present, which tells
        ''' an absent quantity apart from a real 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unqualified like the other children, so the nested element carries no namespace of its
        ''' own.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property AccountingInfo() As QuotChargeTypeAccountingInfo
            Get
                Return Me.accountingInfoField
            End Get
            Set
                Me.accountingInfoField = value
            End Set
        End Property
    End Class
    
End Namespace
