' Three data classes mirror the XML messages of a freight-quote web service and are read and
' written by XmlSerializer. servicoAdicionalWebService holds one additional service with its
' description, currency and value, and parcelasFreteWebService holds one named freight
' installment. cotacaoWebService carries the quote request: credentials, sender and recipient
' identifiers, postal codes, goods value, weight, tax data and an optional client division code.
' Every property setter stores the value in its backing field and then raises PropertyChanged with
' the property's own name, so bound views see both caller edits and values filled in during
' deserialization.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace TNT_WebService
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class servicoAdicionalWebService
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields hold exactly what was last assigned through the matching property.
        ''' Nothing here trims, validates or defaults them, so a field stays Nothing until it is set
        ''' or read from XML.
        ''' </summary>
        Private dsComplementoField As String
        
        Private nmServicoField As String
        
        Private sgMoedaField As String
        
        ''' <summary>
        ''' The service value is kept as text rather than a number, so the XML content passes
        ''' through unchanged. Any parsing, rounding or culture-specific decimal separator handling
        ''' is left to the code that reads it.
        ''' </summary>
        Private vlServicoField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property dsComplemento() As String
            Get
                ' Each getter is a plain read of the backing field and raises no event.
                Return Me.dsComplementoField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads
                ' dsComplemento sees the new value.
                Me.dsComplementoField = value
                ' The event fires on every assignment, even when the new value equals the old one.
                ' Handlers must therefore tolerate repeated notifications, for example when a
                ' response is deserialized into an object that is already bound.
                Me.RaisePropertyChanged("dsComplemento")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property nmServico() As String
            Get
                Return Me.nmServicoField
            End Get
            Set
                Me.nmServicoField = value
                Me.RaisePropertyChanged("nmServico")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property sgMoeda() As String
            Get
                Return Me.sgMoedaField
            End Get
            Set
                Me.sgMoedaField = value
                Me.RaisePropertyChanged("sgMoeda")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property vlServico() As String
            Get
                Return Me.vlServicoField
            End Get
            Set
                Me.vlServicoField = value
                Me.RaisePropertyChanged("vlServico")
            End Set
        End Property
        
        ''' <summary>
        ''' This event satisfies INotifyPropertyChanged. The sender is always this instance and the
        ''' argument carries the property name as a string literal, so renaming a property means
        ''' updating the literal in its setter as well.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in this class funnels through this one method. It is Protected, so a
        ''' derived class can raise notifications for its own members. In Visual Basic, RaiseEvent
        ''' does nothing when no handler is attached, so no null check is needed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class parcelasFreteWebService
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The installment's label and amount are kept as text, in the same way as vlServico in
        ''' servicoAdicionalWebService. Their elements are written unqualified and in Order 0 then
        ''' 1.
        ''' </summary>
        Private dsParcelaField As String
        
        Private vlParcelaField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property dsParcela() As String
            Get
                ' The getter reads the stored field directly. No conversion happens on either read
                ' or write.
                Return Me.dsParcelaField
            End Get
            Set
                Me.dsParcelaField = value
                Me.RaisePropertyChanged("dsParcela")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property vlParcela() As String
            Get
                Return Me.vlParcelaField
            End Get
            Set
                Me.vlParcelaField = value
                Me.RaisePropertyChanged("vlParcela")
            End Set
        End Property
        
        ''' <summary>
        ''' This is the notification contract for installment objects. Each instance keeps its own
        ''' subscriber list.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The event arguments are allocated only when RaiseEvent runs. Because RaiseEvent
            ' skips the call when nothing is subscribed, an object with no handlers pays only for
            ' the field assignment.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://service.calculoFrete.mercurio.com")>  _
    Public Class cotacaoWebService
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The request fields are serialized in the Order numbers set on their properties, from
        ''' login at 0 to tpPessoaDestinatario at 16. XmlSerializer rejects a type where only some
        ''' serialized members carry Order, so a new element needs its own distinct Order value.
        ''' </summary>
        Private loginField As String
        
        Private senhaField As String
        
        Private nrIdentifClienteRemField As String
        
        Private nrIdentifClienteDestField As String
        
        Private tpFreteField As String
        
        Private tpServicoField As String
        
        Private cepOrigemField As String
        
        Private cepDestinoField As String
        
        Private vlMercadoriaField As String
        
        Private psRealField As String
        
        Private nrInscricaoEstadualRemetenteField As String
        
        Private nrInscricaoEstadualDestinatarioField As String
        
        Private tpSituacaoTributariaRemetenteField As String
        
        Private tpSituacaoTributariaDestinatarioField As String
        
        ''' <summary>
        ''' This is a value type, so it defaults to 0 instead of Nothing. Whether it reaches the XML
        ''' at all depends on cdDivisaoClienteFieldSpecified, not on its value.
        ''' </summary>
        Private cdDivisaoClienteField As Long
        
        ''' <summary>
        ''' This flag starts as False. While it stays False, XmlSerializer leaves the
        ''' cdDivisaoCliente element out of the request entirely.
        ''' </summary>
        Private cdDivisaoClienteFieldSpecified As Boolean
        
        Private tpPessoaRemetenteField As String
        
        Private tpPessoaDestinatarioField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=0)>  _
        Public Property login() As String
            Get
                ' Unlike the other two classes, the request's elements are namespace-qualified
                ' with a namespace that differs from the one in the class's XmlType attribute.
                ' Changing either attribute alters the element names the service receives.
                Return Me.loginField
            End Get
            Set
                Me.loginField = value
                Me.RaisePropertyChanged("login")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=1)>  _
        Public Property senha() As String
            Get
                ' The password is stored and returned as a plain string and is serialized like
                ' every other element.
                Return Me.senhaField
            End Get
            Set
                Me.senhaField = value
                Me.RaisePropertyChanged("senha")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=2)>  _
        Public Property nrIdentifClienteRem() As String
            Get
                Return Me.nrIdentifClienteRemField
            End Get
            Set
                Me.nrIdentifClienteRemField = value
                Me.RaisePropertyChanged("nrIdentifClienteRem")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=3)>  _
        Public Property nrIdentifClienteDest() As String
            Get
                Return Me.nrIdentifClienteDestField
            End Get
            Set
                Me.nrIdentifClienteDestField = value
                Me.RaisePropertyChanged("nrIdentifClienteDest")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=4)>  _
        Public Property tpFrete() As String
            Get
                Return Me.tpFreteField
            End Get
            Set
                Me.tpFreteField = value
                Me.RaisePropertyChanged("tpFrete")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=5)>  _
        Public Property tpServico() As String
            Get
                Return Me.tpServicoField
            End Get
            Set
                Me.tpServicoField = value
                Me.RaisePropertyChanged("tpServico")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=6)>  _
        Public Property cepOrigem() As String
            Get
                ' Postal codes are strings, so leading zeros and any formatting the caller
                ' supplies are sent exactly as given.
                Return Me.cepOrigemField
            End Get
            Set
                Me.cepOrigemField = value
                Me.RaisePropertyChanged("cepOrigem")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=7)>  _
        Public Property cepDestino() As String
            Get
                Return Me.cepDestinoField
            End Get
            Set
                Me.cepDestinoField = value
                Me.RaisePropertyChanged("cepDestino")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=8)>  _
        Public Property vlMercadoria() As String
            Get
                Return Me.vlMercadoriaField
            End Get
            Set
                Me.vlMercadoriaField = value
                Me.RaisePropertyChanged("vlMercadoria")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=9)>  _
        Public Property psReal() As String
            Get
                Return Me.psRealField
            End Get
            Set
                Me.psRealField = value
                Me.RaisePropertyChanged("psReal")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=10)>  _
        Public Property nrInscricaoEstadualRemetente() As String
            Get
                Return Me.nrInscricaoEstadualRemetenteField
            End Get
            Set
                Me.nrInscricaoEstadualRemetenteField = value
                Me.RaisePropertyChanged("nrInscricaoEstadualRemetente")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=11)>  _
        Public Property nrInscricaoEstadualDestinatario() As String
            Get
                Return Me.nrInscricaoEstadualDestinatarioField
            End Get
            Set
                Me.nrInscricaoEstadualDestinatarioField = value
                Me.RaisePropertyChanged("nrInscricaoEstadualDestinatario")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=12)>  _
        Public Property tpSituacaoTributariaRemetente() As String
            Get
                Return Me.tpSituacaoTributariaRemetenteField
            End Get
            Set
                Me.tpSituacaoTributariaRemetenteField = value
                Me.RaisePropertyChanged("tpSituacaoTributariaRemetente")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=13)>  _
        Public Property tpSituacaoTributariaDestinatario() As String
            Get
                Return Me.tpSituacaoTributariaDestinatarioField
            End Get
            Set
                Me.tpSituacaoTributariaDestinatarioField = value
                Me.RaisePropertyChanged("tpSituacaoTributariaDestinatario")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=14)>  _
        Public Property cdDivisaoCliente() As Long
            Get
                ' The getter returns 0 both when the code was never set and when it was explicitly
                ' set to 0. cdDivisaoClienteSpecified is what tells these cases apart.
                Return Me.cdDivisaoClienteField
            End Get
            Set
                ' Assigning a division code does not turn on cdDivisaoClienteSpecified. For
                ' example, setting cdDivisaoCliente to 12 while the flag stays False produces a
                ' request without the element, so callers must set both.
                Me.cdDivisaoClienteField = value
                Me.RaisePropertyChanged("cdDivisaoCliente")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cdDivisaoClienteSpecified() As Boolean
            Get
                ' XmlSerializer pairs this property with cdDivisaoCliente by its name pattern. On
                ' writing it decides whether the element is emitted, and on reading it is set to
                ' True when the element was present.
                Return Me.cdDivisaoClienteFieldSpecified
            End Get
            Set
                ' Setting the flag also raises a change notification under its own name. A binding
                ' that watches cdDivisaoCliente is not told when only the flag changes.
                Me.cdDivisaoClienteFieldSpecified = value
                Me.RaisePropertyChanged("cdDivisaoClienteSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=15)>  _
        Public Property tpPessoaRemetente() As String
            Get
                Return Me.tpPessoaRemetenteField
            End Get
            Set
                Me.tpPessoaRemetenteField = value
                Me.RaisePropertyChanged("tpPessoaRemetente")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://model.vendas.lms.mercurio.com", Order:=16)>  _
        Public Property tpPessoaDestinatario() As String
            Get
                Return Me.tpPessoaDestinatarioField
            End Get
            Set
                Me.tpPessoaDestinatarioField = value
                Me.RaisePropertyChanged("tpPessoaDestinatario")
            End Set
        End Property
        
        ''' <summary>
        ''' This is the request object's notification event. It is raised by every setter, including
        ''' cdDivisaoClienteSpecified, which is itself excluded from XML by XmlIgnore.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is the single point where notifications for the request object are raised.
        ''' Overriding behaviour in a subclass means calling this method with the exact property
        ''' name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
