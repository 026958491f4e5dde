' Holds the data types for two XML replies read by XmlSerializer. cResultado wraps a list of
' cServico entries; each has an Integer code, text amounts, delivery data and its own error
' fields. cResultadoServicos wraps a list of cServicosCalculo entries; each has a code, a
' description, two calcula_ text fields and error fields. The serializer fills each type in the
' element sequence fixed by its Order attributes, and every setter stores the value and then
' raises PropertyChanged with the property's name. Apart from cServico.Codigo, every scalar is a
' String, so these types perform no numeric, boolean or date conversion.
Option Strict On
Option Explicit On


Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WSCorreiosPreco
    
    ''' <summary>
    ''' Outer reply that wraps the Servicos list. No Form is given on its properties, so their
    ''' elements are qualified with the type's namespace. A change here must therefore keep the
    ''' namespace, or the elements will no longer match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class cResultado
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Stays Nothing until a Servicos element is read; an empty Servicos wrapper gives a
        ''' zero-length array.
        ''' </summary>
        Private servicosField() As cServico
        
        ''' <summary>
        ''' No item name is given, so each entry is an element named after its type, cServico,
        ''' inside a Servicos wrapper. With IsNullable False, Nothing entries are skipped on output
        ''' instead of being written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Servicos() As cServico()
            Get
                Return Me.servicosField
            End Get
            Set
                Me.servicosField = value
                Me.RaisePropertyChanged("Servicos")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised after every assignment, including those XmlSerializer makes while reading,
        ''' whether or not the value changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Runs after the field is stored, so handlers read the new array. It has no effect when no
        ''' handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Result for one service. Each entry carries its own Erro and MsgErro, so errors are reported
    ''' per entry rather than once for the whole reply, and callers need to inspect each entry.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class cServico
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Codigo is the only non-String member. Its element text must parse as an XML integer, or
        ''' deserialization of the whole reply throws.
        ''' </summary>
        Private codigoField As Integer
        
        ''' <summary>
        ''' Amounts are stored as received text. Converting them is left to callers, which must cope
        ''' with text that does not parse as a number.
        ''' </summary>
        Private valorField As String
        
        Private prazoEntregaField As String
        
        Private valorMaoPropriaField As String
        
        Private valorAvisoRecebimentoField As String
        
        Private valorValorDeclaradoField As String
        
        Private entregaDomiciliarField As String
        
        Private entregaSabadoField As String
        
        Private erroField As String
        
        Private msgErroField As String
        
        Private valorSemAdicionaisField As String
        
        Private obsFimField As String
        
        Private dataMaxEntregaField As String
        
        Private horaMaxEntregaField As String
        
        ''' <summary>
        ''' Orders 0 to 13 must follow the element sequence of the reply. Inserting a property in
        ''' the middle means renumbering every property after it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
                Me.RaisePropertyChanged("Valor")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property PrazoEntrega() As String
            Get
                Return Me.prazoEntregaField
            End Get
            Set
                Me.prazoEntregaField = value
                Me.RaisePropertyChanged("PrazoEntrega")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ValorMaoPropria() As String
            Get
                Return Me.valorMaoPropriaField
            End Get
            Set
                Me.valorMaoPropriaField = value
                Me.RaisePropertyChanged("ValorMaoPropria")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ValorAvisoRecebimento() As String
            Get
                Return Me.valorAvisoRecebimentoField
            End Get
            Set
                Me.valorAvisoRecebimentoField = value
                Me.RaisePropertyChanged("ValorAvisoRecebimento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ValorValorDeclarado() As String
            Get
                Return Me.valorValorDeclaradoField
            End Get
            Set
                Me.valorValorDeclaradoField = value
                Me.RaisePropertyChanged("ValorValorDeclarado")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property EntregaDomiciliar() As String
            Get
                Return Me.entregaDomiciliarField
            End Get
            Set
                Me.entregaDomiciliarField = value
                Me.RaisePropertyChanged("EntregaDomiciliar")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property EntregaSabado() As String
            Get
                Return Me.entregaSabadoField
            End Get
            Set
                Me.entregaSabadoField = value
                Me.RaisePropertyChanged("EntregaSabado")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as plain text and not interpreted here; the caller decides which values count as
        ''' failure.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property Erro() As String
            Get
                Return Me.erroField
            End Get
            Set
                Me.erroField = value
                Me.RaisePropertyChanged("Erro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property MsgErro() As String
            Get
                Return Me.msgErroField
            End Get
            Set
                Me.msgErroField = value
                Me.RaisePropertyChanged("MsgErro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property ValorSemAdicionais() As String
            Get
                Return Me.valorSemAdicionaisField
            End Get
            Set
                Me.valorSemAdicionaisField = value
                Me.RaisePropertyChanged("ValorSemAdicionais")
            End Set
        End Property
        
        ''' <summary>
        ''' Its lower-case name is used as the element name as it stands, so renaming the property
        ''' changes which element is matched.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property obsFim() As String
            Get
                Return Me.obsFimField
            End Get
            Set
                Me.obsFimField = value
                Me.RaisePropertyChanged("obsFim")
            End Set
        End Property
        
        ''' <summary>
        ''' The date and the hour are both kept as strings, so deserialization does no
        ''' culture-dependent or format parsing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property DataMaxEntrega() As String
            Get
                Return Me.dataMaxEntregaField
            End Get
            Set
                Me.dataMaxEntregaField = value
                Me.RaisePropertyChanged("DataMaxEntrega")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property HoraMaxEntrega() As String
            Get
                Return Me.horaMaxEntregaField
            End Get
            Set
                Me.horaMaxEntregaField = value
                Me.RaisePropertyChanged("HoraMaxEntrega")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every setter after the field is assigned, even when the value is unchanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Runs after the field is written, so handlers see the new value. It is a no-op without
        ''' subscribers.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One entry in a services list. All six members are strings, including codigo; unlike
    ''' cServico.Codigo it is not an Integer, so comparing the two needs a conversion. For example,
    ''' the text "40010" here must be parsed before it can equal an Integer 40010 there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class cServicosCalculo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codigoField As String
        
        Private descricaoField As String
        
        ''' <summary>
        ''' These two fields are text, not Boolean, and no conversion is applied to them.
        ''' </summary>
        Private calcula_precoField As String
        
        Private calcula_prazoField As String
        
        Private erroField As String
        
        Private msgErroField As String
        
        ''' <summary>
        ''' Orders 0 to 5 fix the element sequence; the lower-case names are the element names as
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property codigo() As String
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("codigo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("descricao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property calcula_preco() As String
            Get
                Return Me.calcula_precoField
            End Get
            Set
                Me.calcula_precoField = value
                Me.RaisePropertyChanged("calcula_preco")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property calcula_prazo() As String
            Get
                Return Me.calcula_prazoField
            End Get
            Set
                Me.calcula_prazoField = value
                Me.RaisePropertyChanged("calcula_prazo")
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the entry's own error text, separate from the error text on any other entry.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property erro() As String
            Get
                Return Me.erroField
            End Get
            Set
                Me.erroField = value
                Me.RaisePropertyChanged("erro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property msgErro() As String
            Get
                Return Me.msgErroField
            End Get
            Set
                Me.msgErroField = value
                Me.RaisePropertyChanged("msgErro")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised after every assignment, including those made during deserialization.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called after the field is stored; without subscribers RaiseEvent has no effect.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Outer reply that wraps the ServicosCalculo list. It uses the same qualified namespace as
    ''' cResultado.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class cResultadoServicos
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nothing when the ServicosCalculo element is absent; an empty wrapper gives a zero-length
        ''' array.
        ''' </summary>
        Private servicosCalculoField() As cServicosCalculo
        
        ''' <summary>
        ''' Each item is an element named cServicosCalculo, after its type, inside the
        ''' ServicosCalculo wrapper; Nothing entries are not written.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property ServicosCalculo() As cServicosCalculo()
            Get
                Return Me.servicosCalculoField
            End Get
            Set
                Me.servicosCalculoField = value
                Me.RaisePropertyChanged("ServicosCalculo")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once for each assignment to ServicosCalculo, whether the array was replaced or
        ''' reassigned with the same value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Invoked after the field is set, so handlers observe the new array.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
