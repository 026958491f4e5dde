' Describes the reply to a freight calculation and provides a client that requests it. A caller
' builds a CalculoFreteServiceClient with one of its constructors and passes a cotacaoWebService
' to calculaFrete or calculaFreteAsync. The call goes through the channel that ClientBase
' supplies, and XmlSerializer reads the reply XML into calculoFreteWebServiceRetorno, following
' the Order and Form settings on its properties. Every setter on the reply stores its value and
' then raises PropertyChanged with its own property name, so bound views refresh as
' deserialization fills each member. The vl-prefixed values and the phone and area-code fields
' stay as text, and nothing here converts them.
Option Strict On
Option Explicit On


Namespace TNT_WebService
    
    ''' <summary>
    ''' Reply object filled from the service's XML. The XmlType namespace applies to the type
    ''' itself. Each property's Unqualified form means its child elements are written and matched
    ''' without a namespace, so changing either setting stops the elements from matching the
    ''' service's messages. DebuggerStepThrough makes the debugger step over these accessors instead
    ''' of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class calculoFreteWebServiceRetorno
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The array fields stay Nothing when their element is absent from the reply, and an empty
        ''' wrapper element gives a zero-length array. Callers must check for Nothing before
        ''' iterating.
        ''' </summary>
        Private parcelasField() As parcelasFreteWebService
        
        Private servicosAdicionaisField() As servicoAdicionalWebService
        
        ''' <summary>
        ''' Holds the service's error texts; a reply that carries no errorList element leaves this
        ''' as Nothing.
        ''' </summary>
        Private errorListField() As String
        
        Private nmDestinatarioField As String
        
        Private nmMunicipioDestinoField As String
        
        Private nmMunicipioOrigemField As String
        
        Private nmRemetenteField As String
        
        Private nrDDDFilialDestinoField As String
        
        Private nrDDDFilialOrigemField As String
        
        Private nrTelefoneFilialDestinoField As String
        
        Private nrTelefoneFilialOrigemField As String
        
        ''' <summary>
        ''' Long is a value type, so its default of 0 cannot show whether the element was present.
        ''' prazoEntregaFieldSpecified records that fact separately.
        ''' </summary>
        Private prazoEntregaField As Long
        
        Private prazoEntregaFieldSpecified As Boolean
        
        Private vlDescontoField As String
        
        Private vlICMSubstituicaoTributariaField As String
        
        Private vlImpostoField As String
        
        Private vlTotalCtrcField As String
        
        Private vlTotalFreteField As String
        
        Private vlTotalServicoField As String
        
        ''' <summary>
        ''' Orders 0 to 17 fix the sequence in which XmlSerializer writes and expects the elements,
        ''' so a new property needs an Order that fits the service's sequence. This property reads a
        ''' parcelas wrapper element with one ParcelasFreteWebService element per entry. Because
        ''' IsNullable is False, Nothing entries are skipped rather than written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ParcelasFreteWebService", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property parcelas() As parcelasFreteWebService()
            Get
                Return Me.parcelasField
            End Get
            Set
                Me.parcelasField = value
                Me.RaisePropertyChanged("parcelas")
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same wrapper-and-items layout as parcelas: a servicosAdicionais wrapper holding
        ''' ServicoAdicionalWebService items.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ServicoAdicionalWebService", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property servicosAdicionais() As servicoAdicionalWebService()
            Get
                Return Me.servicosAdicionaisField
            End Get
            Set
                Me.servicosAdicionaisField = value
                Me.RaisePropertyChanged("servicosAdicionais")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlElement on an array drops the wrapper, so each string is its own errorList element
        ''' directly under the reply. For example, two sibling errorList elements produce an array
        ''' of length 2. IsNullable True means a Nothing entry is written as an errorList element
        ''' marked xsi:nil rather than being skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("errorList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=2)>  _
        Public Property errorList() As String()
            Get
                Return Me.errorListField
            End Get
            Set
                Me.errorListField = value
                Me.RaisePropertyChanged("errorList")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property nmDestinatario() As String
            Get
                Return Me.nmDestinatarioField
            End Get
            Set
                Me.nmDestinatarioField = value
                Me.RaisePropertyChanged("nmDestinatario")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property nmMunicipioDestino() As String
            Get
                Return Me.nmMunicipioDestinoField
            End Get
            Set
                Me.nmMunicipioDestinoField = value
                Me.RaisePropertyChanged("nmMunicipioDestino")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property nmMunicipioOrigem() As String
            Get
                Return Me.nmMunicipioOrigemField
            End Get
            Set
                Me.nmMunicipioOrigemField = value
                Me.RaisePropertyChanged("nmMunicipioOrigem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property nmRemetente() As String
            Get
                Return Me.nmRemetenteField
            End Get
            Set
                Me.nmRemetenteField = value
                Me.RaisePropertyChanged("nmRemetente")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property nrDDDFilialDestino() As String
            Get
                Return Me.nrDDDFilialDestinoField
            End Get
            Set
                Me.nrDDDFilialDestinoField = value
                Me.RaisePropertyChanged("nrDDDFilialDestino")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property nrDDDFilialOrigem() As String
            Get
                Return Me.nrDDDFilialOrigemField
            End Get
            Set
                Me.nrDDDFilialOrigemField = value
                Me.RaisePropertyChanged("nrDDDFilialOrigem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property nrTelefoneFilialDestino() As String
            Get
                Return Me.nrTelefoneFilialDestinoField
            End Get
            Set
                Me.nrTelefoneFilialDestinoField = value
                Me.RaisePropertyChanged("nrTelefoneFilialDestino")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property nrTelefoneFilialOrigem() As String
            Get
                Return Me.nrTelefoneFilialOrigemField
            End Get
            Set
                Me.nrTelefoneFilialOrigemField = value
                Me.RaisePropertyChanged("nrTelefoneFilialOrigem")
            End Set
        End Property
        
        ''' <summary>
        ''' When reading, XmlSerializer sets prazoEntregaSpecified to True if this element is found.
        ''' When writing, the element is emitted only while prazoEntregaSpecified is True, so
        ''' assigning a value here alone does not make it appear in outgoing XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property prazoEntrega() As Long
            Get
                Return Me.prazoEntregaField
            End Get
            Set
                Me.prazoEntregaField = value
                Me.RaisePropertyChanged("prazoEntrega")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML. XmlSerializer links it to prazoEntrega only
        ''' through the name pattern of the property name plus Specified, so renaming either
        ''' property breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property prazoEntregaSpecified() As Boolean
            Get
                Return Me.prazoEntregaFieldSpecified
            End Get
            Set
                Me.prazoEntregaFieldSpecified = value
                Me.RaisePropertyChanged("prazoEntregaSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as the received text. Any arithmetic requires the caller to parse it and to handle
        ''' text that does not parse as a number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property vlDesconto() As String
            Get
                Return Me.vlDescontoField
            End Get
            Set
                Me.vlDescontoField = value
                Me.RaisePropertyChanged("vlDesconto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property vlICMSubstituicaoTributaria() As String
            Get
                Return Me.vlICMSubstituicaoTributariaField
            End Get
            Set
                Me.vlICMSubstituicaoTributariaField = value
                Me.RaisePropertyChanged("vlICMSubstituicaoTributaria")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=14)>  _
        Public Property vlImposto() As String
            Get
                Return Me.vlImpostoField
            End Get
            Set
                Me.vlImpostoField = value
                Me.RaisePropertyChanged("vlImposto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=15)>  _
        Public Property vlTotalCtrc() As String
            Get
                Return Me.vlTotalCtrcField
            End Get
            Set
                Me.vlTotalCtrcField = value
                Me.RaisePropertyChanged("vlTotalCtrc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=16)>  _
        Public Property vlTotalFrete() As String
            Get
                Return Me.vlTotalFreteField
            End Get
            Set
                Me.vlTotalFreteField = value
                Me.RaisePropertyChanged("vlTotalFrete")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=17)>  _
        Public Property vlTotalServico() As String
            Get
                Return Me.vlTotalServicoField
            End Get
            Set
                Me.vlTotalServicoField = value
                Me.RaisePropertyChanged("vlTotalServico")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every setter even when the new value equals the old one, so handlers can see
        ''' repeated notifications. During deserialization it fires once for each property the
        ''' serializer assigns.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called after the field is written, so a handler that reads the property already gets the
        ''' new value. RaiseEvent does nothing when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' ClientBase builds the channel either from configuration or from an explicit binding and
    ''' address. Each operation here forwards straight to that channel, and none of them adds
    ''' retries or error handling.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CalculoFreteServiceClient
        Inherits System.ServiceModel.ClientBase(Of Pedidos.TNT_WebService.CalculoFreteService)
        Implements Pedidos.TNT_WebService.CalculoFreteService
        
        ''' <summary>
        ''' Uses the one configured endpoint for the CalculoFreteService contract. Construction
        ''' throws if configuration has no such endpoint, or has several and none is named.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the configured endpoint whose name matches endpointConfigurationName.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviours from the named endpoint but sends to remoteAddress,
        ''' given here as a URI string, instead of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, because both the binding and the address are supplied in
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocks until the reply has been deserialized into calculoFreteWebServiceRetorno; in0 is
        ''' sent as the request body. The channel opens on first use if it is not already open, and
        ''' communication errors or service faults come out of this call as exceptions.
        ''' </summary>
        Public Function calculaFrete(ByVal in0 As cotacaoWebService) As calculoFreteWebServiceRetorno Implements CalculoFreteService.calculaFrete
            Return MyBase.Channel.calculaFrete(in0)
        End Function
        
        ''' <summary>
        ''' Returns a Task at once without blocking. Awaiting it yields the same reply object as
        ''' calculaFrete, or rethrows the same kinds of exceptions.
        ''' </summary>
        Public Function calculaFreteAsync(ByVal in0 As cotacaoWebService) As System.Threading.Tasks.Task(Of calculoFreteWebServiceRetorno) Implements CalculoFreteService.calculaFreteAsync
            Return MyBase.Channel.calculaFreteAsync(in0)
        End Function
    End Class
End Namespace
