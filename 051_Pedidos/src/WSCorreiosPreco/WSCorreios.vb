' Defines two plain data classes that the XML serializer maps to and from elements in the
' namespace given in each type's XmlType attribute. cResultadoObjeto holds an array of cObjeto, so
' a whole result is read into one cResultadoObjeto and its items are reached through Objetos. Each
' property setter stores its value in a private backing field and then raises PropertyChanged, so
' bound views see every assignment, including those the serializer makes while filling an object.
' No member validates, converts or compares values; whatever text the XML holds is kept as is.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WSCorreiosPreco
    
    ''' <summary>
    ''' One item of a result. The XML serializer creates it through the implicit parameterless
    ''' constructor and then assigns each public property in turn, so every assignment raises
    ''' PropertyChanged even before any listener can have subscribed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class cObjeto
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each backing field is touched only by its own property, and the property's setter is the
        ''' only place that raises the change event for it.
        ''' </summary>
        Private codigoField As String
        
        Private servicoField As String
        
        Private cepOrigemField As String
        
        Private cepDestinoField As String
        
        ''' <summary>
        ''' The only non-string field, so a missing or empty element leaves it at 0. Code reading it
        ''' cannot tell "absent" from a real zero.
        ''' </summary>
        Private prazoEntregaField As Integer
        
        ''' <summary>
        ''' Date and time values are kept as raw strings, not DateTime, so their format is whatever
        ''' the XML carries and any parsing is up to the caller.
        ''' </summary>
        Private dataPostagemField As String
        
        Private dataPostagemCalculoField As String
        
        Private dataMaxEntregaField As String
        
        Private postagemDHField As String
        
        Private dataUltimoEventoField As String
        
        Private codigoUltimoEventoField As String
        
        Private tipoUltimoEventoField As String
        
        Private descricaoUltimoEventoField As String
        
        Private erroField As String
        
        Private msgErroField As String
        
        Private nuTicketField As String
        
        Private formaPagamentoField As String
        
        Private valorPagamentoField As String
        
        ''' <summary>
        ''' Order fixes the element sequence; once one member has an Order, the XmlSerializer
        ''' requires every serialized member of the class to have one. Renumbering changes the
        ''' expected element order and can make incoming XML fail to map.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property codigo() As String
            Get
                Return Me.codigoField
            End Get
            Set
                ' Assigns without comparing to the old value, so setting the same value again
                ' still fires PropertyChanged.
                Me.codigoField = value
                ' The name passed is a string literal that must match the property name exactly.
                ' Renaming the property without updating this text sends listeners a name that no
                ' longer exists.
                Me.RaisePropertyChanged("codigo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property servico() As String
            Get
                Return Me.servicoField
            End Get
            Set
                Me.servicoField = value
                Me.RaisePropertyChanged("servico")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property cepOrigem() As String
            Get
                Return Me.cepOrigemField
            End Get
            Set
                Me.cepOrigemField = value
                Me.RaisePropertyChanged("cepOrigem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property cepDestino() As String
            Get
                Return Me.cepDestinoField
            End Get
            Set
                Me.cepDestinoField = value
                Me.RaisePropertyChanged("cepDestino")
            End Set
        End Property
        
        ''' <summary>
        ''' Typed Integer, so the serializer must parse the element text as an xs:int. Non-numeric
        ''' text makes deserialization throw instead of storing the text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property prazoEntrega() As Integer
            Get
                Return Me.prazoEntregaField
            End Get
            Set
                Me.prazoEntregaField = value
                Me.RaisePropertyChanged("prazoEntrega")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property dataPostagem() As String
            Get
                Return Me.dataPostagemField
            End Get
            Set
                Me.dataPostagemField = value
                Me.RaisePropertyChanged("dataPostagem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property dataPostagemCalculo() As String
            Get
                Return Me.dataPostagemCalculoField
            End Get
            Set
                Me.dataPostagemCalculoField = value
                Me.RaisePropertyChanged("dataPostagemCalculo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property dataMaxEntrega() As String
            Get
                Return Me.dataMaxEntregaField
            End Get
            Set
                Me.dataMaxEntregaField = value
                Me.RaisePropertyChanged("dataMaxEntrega")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property postagemDH() As String
            Get
                Return Me.postagemDHField
            End Get
            Set
                Me.postagemDHField = value
                Me.RaisePropertyChanged("postagemDH")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property dataUltimoEvento() As String
            Get
                Return Me.dataUltimoEventoField
            End Get
            Set
                Me.dataUltimoEventoField = value
                Me.RaisePropertyChanged("dataUltimoEvento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property codigoUltimoEvento() As String
            Get
                Return Me.codigoUltimoEventoField
            End Get
            Set
                Me.codigoUltimoEventoField = value
                Me.RaisePropertyChanged("codigoUltimoEvento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property tipoUltimoEvento() As String
            Get
                Return Me.tipoUltimoEventoField
            End Get
            Set
                Me.tipoUltimoEventoField = value
                Me.RaisePropertyChanged("tipoUltimoEvento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property descricaoUltimoEvento() As String
            Get
                Return Me.descricaoUltimoEventoField
            End Get
            Set
                Me.descricaoUltimoEventoField = value
                Me.RaisePropertyChanged("descricaoUltimoEvento")
            End Set
        End Property
        
        ''' <summary>
        ''' erro and msgErro are carried as plain strings alongside the other data. This class does
        ''' not interpret them, so callers must check them themselves.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property erro() As String
            Get
                Return Me.erroField
            End Get
            Set
                Me.erroField = value
                Me.RaisePropertyChanged("erro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property msgErro() As String
            Get
                Return Me.msgErroField
            End Get
            Set
                Me.msgErroField = value
                Me.RaisePropertyChanged("msgErro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property nuTicket() As String
            Get
                Return Me.nuTicketField
            End Get
            Set
                Me.nuTicketField = value
                Me.RaisePropertyChanged("nuTicket")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property formaPagamento() As String
            Get
                Return Me.formaPagamentoField
            End Get
            Set
                Me.formaPagamentoField = value
                Me.RaisePropertyChanged("formaPagamento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property valorPagamento() As String
            Get
                Return Me.valorPagamentoField
            End Get
            Set
                Me.valorPagamentoField = value
                Me.RaisePropertyChanged("valorPagamento")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners receive only the property name, not the old or new value; they must read the
        ''' property again to get the current value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by all setters of this class; it sends one PropertyChangedEventArgs per call with
        ''' Me as the sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the event's backing delegate into a local first. If another thread removes
            ' the last handler between the check and the call, the local copy still holds the old
            ' handlers, so the call cannot hit Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the method does nothing, which is
            ' the usual state right after deserialization.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the item list as a single object, so a serialized result is one element containing an
    ''' Objetos array element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class cResultadoObjeto
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Stays Nothing until assigned; an empty array and Nothing are distinct, and callers
        ''' should handle both before looping.
        ''' </summary>
        Private objetosField() As cObjeto
        
        ''' <summary>
        ''' XmlArray makes Objetos an element wrapping one child per cObjeto, named after the item
        ''' type. IsNullable false means Nothing entries are not written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Objetos() As cObjeto()
            Get
                Return Me.objetosField
            End Get
            Set
                ' Replacing the whole array raises the event, but changing an element inside the
                ' existing array does not. Listeners only see reassignment of Objetos.
                Me.objetosField = value
                Me.RaisePropertyChanged("Objetos")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same pattern as in cObjeto: copy the delegate, test it for Nothing, then invoke it with
        ''' this object as sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
