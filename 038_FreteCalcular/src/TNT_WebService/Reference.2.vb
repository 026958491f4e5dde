' Defines the data shapes that XmlSerializer fills from the freight-calculation service's SOAP
' reply, plus the event types for completing that call asynchronously. The reply object,
' calculoFreteWebServiceRetorno, carries sender, recipient and branch text, monetary totals, an
' optional delivery term and error strings. It also nests arrays of installment and
' additional-service objects. Every property is a plain field-backed get/set with no validation,
' so whatever text the service sends is stored unchanged. When an asynchronous call ends, its raw
' results array is wrapped in calculaFreteCompletedEventArgs and passed to handlers matching
' calculaFreteCompletedEventHandler, whose Result property casts the first element to the typed
' reply.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TNT_WebService
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class servicoAdicionalWebService
        
        ''' <summary>
        ''' Backing fields stay Nothing when the element is absent from the XML, while an empty
        ''' element yields an empty string, so callers can tell "not sent" from "sent blank".
        ''' </summary>
        Private dsComplementoField As String
        
        Private nmServicoField As String
        
        Private sgMoedaField As String
        
        ''' <summary>
        ''' Amounts are kept as text exactly as received, never as numbers; any parsing, including
        ''' which decimal separator is expected, is left to the caller.
        ''' </summary>
        Private vlServicoField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dsComplemento() As String
            Get
                ' XmlSerializer reads and writes through these public properties rather than the
                ' fields, so any logic added to a getter or setter runs on every serialization and
                ' deserialization.
                Return Me.dsComplementoField
            End Get
            Set
                Me.dsComplementoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nmServico() As String
            Get
                Return Me.nmServicoField
            End Get
            Set
                Me.nmServicoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property sgMoeda() As String
            Get
                Return Me.sgMoedaField
            End Get
            Set
                Me.sgMoedaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlServico() As String
            Get
                Return Me.vlServicoField
            End Get
            Set
                Me.vlServicoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class parcelasFreteWebService
        
        ''' <summary>
        ''' One entry per installment, a description paired with a value that is again stored as
        ''' text rather than a number.
        ''' </summary>
        Private dsParcelaField As String
        
        Private vlParcelaField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dsParcela() As String
            Get
                Return Me.dsParcelaField
            End Get
            Set
                Me.dsParcelaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlParcela() As String
            Get
                ' Returns the stored string as is; no trimming or conversion happens anywhere in
                ' these classes.
                Return Me.vlParcelaField
            End Get
            Set
                Me.vlParcelaField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class calculoFreteWebServiceRetorno
        
        ''' <summary>
        ''' Read from a parcelas wrapper element whose children are named ParcelasFreteWebService;
        ''' if the wrapper is missing the array stays Nothing, so check for Nothing before using
        ''' Length or looping.
        ''' </summary>
        Private parcelasField() As parcelasFreteWebService
        
        ''' <summary>
        ''' Same wrapper pattern as parcelas, with ServicoAdicionalWebService child elements; the
        ''' item type is the four-string class defined above.
        ''' </summary>
        Private servicosAdicionaisField() As servicoAdicionalWebService
        
        ''' <summary>
        ''' Unlike the two arrays above, errors have no wrapper: each message is its own repeated
        ''' errorList element directly under the reply. Because IsNullable is True, an element
        ''' marked nil becomes a Nothing entry in the array.
        ''' </summary>
        Private errorListField() As String
        
        ''' <summary>
        ''' Names, municipalities, area codes and phone numbers are all plain strings with no format
        ''' checks, so a phone number keeps whatever punctuation the service sent.
        ''' </summary>
        Private nmDestinatarioField As String
        
        Private nmMunicipioDestinoField As String
        
        Private nmMunicipioOrigemField As String
        
        Private nmRemetenteField As String
        
        Private nrDDDFilialDestinoField As String
        
        Private nrDDDFilialOrigemField As String
        
        Private nrTelefoneFilialDestinoField As String
        
        Private nrTelefoneFilialOrigemField As String
        
        ''' <summary>
        ''' The only numeric field; it defaults to 0, so a missing element and a real 0 look the
        ''' same unless prazoEntregaSpecified is checked.
        ''' </summary>
        Private prazoEntregaField As Long
        
        Private prazoEntregaFieldSpecified As Boolean
        
        ''' <summary>
        ''' Discount, tax and total fields follow the same text-only rule as the other amounts; no
        ''' field is computed from another, so consistency between them is whatever the service
        ''' returned.
        ''' </summary>
        Private vlDescontoField As String
        
        Private vlICMSubstituicaoTributariaField As String
        
        Private vlImpostoField As String
        
        Private vlTotalCtrcField As String
        
        Private vlTotalFreteField As String
        
        Private vlTotalServicoField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ParcelasFreteWebService", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property parcelas() As parcelasFreteWebService()
            Get
                ' Returns the stored array reference itself, so changing its elements changes this
                ' object's data as well.
                Return Me.parcelasField
            End Get
            Set
                Me.parcelasField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ServicoAdicionalWebService", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property servicosAdicionais() As servicoAdicionalWebService()
            Get
                Return Me.servicosAdicionaisField
            End Get
            Set
                Me.servicosAdicionaisField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("errorList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property errorList() As String()
            Get
                ' May be Nothing when no errorList element arrived; an array with entries is the
                ' service's way of reporting problems, so check it before trusting the totals.
                Return Me.errorListField
            End Get
            Set
                Me.errorListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nmDestinatario() As String
            Get
                Return Me.nmDestinatarioField
            End Get
            Set
                Me.nmDestinatarioField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nmMunicipioDestino() As String
            Get
                Return Me.nmMunicipioDestinoField
            End Get
            Set
                Me.nmMunicipioDestinoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nmMunicipioOrigem() As String
            Get
                Return Me.nmMunicipioOrigemField
            End Get
            Set
                Me.nmMunicipioOrigemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nmRemetente() As String
            Get
                Return Me.nmRemetenteField
            End Get
            Set
                Me.nmRemetenteField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nrDDDFilialDestino() As String
            Get
                Return Me.nrDDDFilialDestinoField
            End Get
            Set
                Me.nrDDDFilialDestinoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nrDDDFilialOrigem() As String
            Get
                Return Me.nrDDDFilialOrigemField
            End Get
            Set
                Me.nrDDDFilialOrigemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nrTelefoneFilialDestino() As String
            Get
                Return Me.nrTelefoneFilialDestinoField
            End Get
            Set
                Me.nrTelefoneFilialDestinoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nrTelefoneFilialOrigem() As String
            Get
                Return Me.nrTelefoneFilialOrigemField
            End Get
            Set
                Me.nrTelefoneFilialOrigemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property prazoEntrega() As Long
            Get
                Return Me.prazoEntregaField
            End Get
            Set
                ' Setting the value does not touch prazoEntregaSpecified; when building an object
                ' to serialize, set both or the element is left out.
                Me.prazoEntregaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property prazoEntregaSpecified() As Boolean
            Get
                ' XmlSerializer links this flag to prazoEntrega through the Specified name suffix.
                ' It sets the flag True when the element is present on reading, and on writing
                ' emits prazoEntrega only while the flag is True. XmlIgnore keeps the flag from
                ' becoming an element of its own.
                Return Me.prazoEntregaFieldSpecified
            End Get
            Set
                Me.prazoEntregaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlDesconto() As String
            Get
                Return Me.vlDescontoField
            End Get
            Set
                Me.vlDescontoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlICMSubstituicaoTributaria() As String
            Get
                Return Me.vlICMSubstituicaoTributariaField
            End Get
            Set
                Me.vlICMSubstituicaoTributariaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlImposto() As String
            Get
                Return Me.vlImpostoField
            End Get
            Set
                Me.vlImpostoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlTotalCtrc() As String
            Get
                Return Me.vlTotalCtrcField
            End Get
            Set
                Me.vlTotalCtrcField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlTotalFrete() As String
            Get
                ' Freight total as text; for example "123.45" stays the string "123.45" until the
                ' caller converts it.
                Return Me.vlTotalFreteField
            End Get
            Set
                Me.vlTotalFreteField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property vlTotalServico() As String
            Get
                Return Me.vlTotalServicoField
            End Get
            Set
                Me.vlTotalServicoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub calculaFreteCompletedEventHandler(ByVal sender As Object, ByVal e As calculaFreteCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class calculaFreteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw object array from the completed call; only index 0 is read, and it is expected to
        ''' hold a calculoFreteWebServiceRetorno or Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code inside this assembly can create these arguments; handlers only ever
        ''' receive them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the exception, cancellation flag and caller state and exposes
            ' them as Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As calculoFreteWebServiceRetorno
            Get
                ' Runs before the cast: if the call failed, the base class throws a
                ' TargetInvocationException wrapping Error, and if it was cancelled, an
                ' InvalidOperationException. Handlers that check e.Error and e.Cancelled first
                ' avoid catching these.
                Me.RaiseExceptionIfNecessary
                ' Gives the first result back typed. For example, results = {retorno} returns
                ' retorno, while results(0) = Nothing returns Nothing, so callers still need a
                ' Nothing check.
                Return CType(Me.results(0),calculoFreteWebServiceRetorno)
            End Get
        End Property
    End Class
End Namespace
