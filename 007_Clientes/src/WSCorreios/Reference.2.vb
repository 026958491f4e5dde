' Holds three data classes that XmlSerializer maps to and from XML elements in one fixed XML
' namespace. Each public property reads and writes a private backing field, and each setter then
' raises PropertyChanged with the property's own name, so bound views or listeners see every
' assignment. The Order value on each property fixes the sequence of child elements on the wire.
' enderecoERP nests an array of unidadePostagemERP items, so serializing an address also
' serializes its units in turn.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WSCorreios

    ''' <summary>
    ''' The type namespace set here applies to the class as a whole. Each child element is marked
    ''' Unqualified, so XmlSerializer writes it without a namespace prefix.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Class parametroMaster
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' A Long defaults to 0, so a message that leaves out this element deserializes as 0 rather
        ''' than as a missing value.
        ''' </summary>
        Private prmCoParametroField As Long

        Private prmTxParametroField As String

        Private prmTxValorField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property prmCoParametro() As Long
            Get
                ' The getter only returns the stored field; it does no lazy loading or conversion.
                Return Me.prmCoParametroField
            End Get
            Set
                ' The setter does not compare the new value with the old one, so assigning the
                ' same value again still raises PropertyChanged.
                Me.prmCoParametroField = value
                ' The name passed must match the property name exactly, or listeners that filter
                ' on PropertyName will miss the change.
                Me.RaisePropertyChanged("prmCoParametro")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property prmTxParametro() As String
            Get
                Return Me.prmTxParametroField
            End Get
            Set
                ' XmlSerializer calls this setter during deserialization, so listeners already
                ' attached would fire once for each element read.
                Me.prmTxParametroField = value
                Me.RaisePropertyChanged("prmTxParametro")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property prmTxValor() As String
            Get
                Return Me.prmTxValorField
            End Get
            Set
                ' Order values must stay distinct within the class, and once any element has an
                ' Order, XmlSerializer requires one on every element. Renumbering them changes the
                ' order in which elements are written.
                Me.prmTxValorField = value
                Me.RaisePropertyChanged("prmTxValor")
            End Set
        End Property

        ''' <summary>
        ''' VB generates the backing delegate for this event, and RaiseEvent does nothing when no
        ''' handler is attached, so no null check is needed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is the instance itself, so one handler can tell apart changes coming from
            ' several objects.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Class contratoERPPK
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Serialized first (Order 0), ahead of numero.
        ''' </summary>
        Private diretoriaField As Long

        ''' <summary>
        ''' Kept as a String, so leading zeros or non-digit characters in the incoming text are
        ''' preserved as they are.
        ''' </summary>
        Private numeroField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property diretoria() As Long
            Get
                Return Me.diretoriaField
            End Get
            Set
                ' Like every setter here, it stores the value first and then notifies, so a
                ' handler that reads the property sees the new value.
                Me.diretoriaField = value
                Me.RaisePropertyChanged("diretoria")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("numero")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so that derived classes can raise change notices for properties they add.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Class enderecoERP
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' All string fields start as Nothing; XmlSerializer omits a Nothing string element on
        ''' output instead of writing an empty one.
        ''' </summary>
        Private bairroField As String

        Private cepField As String

        Private cidadeField As String

        Private complementoField As String

        Private complemento2Field As String

        ''' <summary>
        ''' This field backs the property [end], which is bracketed because End is a VB keyword. The
        ''' XML element and the change-notice name are still plain "end".
        ''' </summary>
        Private endField As String

        Private idField As Long

        Private ufField As String

        ''' <summary>
        ''' Nothing until assigned; a deserialized message with no unit elements leaves it Nothing
        ''' rather than an empty array.
        ''' </summary>
        Private unidadesPostagemField() As unidadePostagemERP

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
                Me.RaisePropertyChanged("bairro")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property cep() As String
            Get
                Return Me.cepField
            End Get
            Set
                ' No format check is made, so any text, including Nothing, is stored as given.
                Me.cepField = value
                Me.RaisePropertyChanged("cep")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property cidade() As String
            Get
                Return Me.cidadeField
            End Get
            Set
                Me.cidadeField = value
                Me.RaisePropertyChanged("cidade")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
                Me.RaisePropertyChanged("complemento")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property complemento2() As String
            Get
                Return Me.complemento2Field
            End Get
            Set
                Me.complemento2Field = value
                Me.RaisePropertyChanged("complemento2")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property [end]() As String
            Get
                Return Me.endField
            End Get
            Set
                Me.endField = value
                ' The notice uses "end" without brackets, which matches the name that reflection
                ' reports for the property.
                Me.RaisePropertyChanged("end")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property id() As Long
            Get
                ' Like prmCoParametro, this reads 0 when the element is absent.
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property uf() As String
            Get
                Return Me.ufField
            End Get
            Set
                Me.ufField = value
                Me.RaisePropertyChanged("uf")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("unidadesPostagem", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=8)>  _
        Public Property unidadesPostagem() As unidadePostagemERP()
            Get
                ' The getter returns the array itself, so a caller that changes an element in
                ' place raises no PropertyChanged; only replacing the whole array does.
                Return Me.unidadesPostagemField
            End Get
            Set
                ' Because the element name is given on an array property, each item is written as
                ' a repeated unidadesPostagem element directly inside the address, with no
                ' wrapping element. IsNullable makes a Nothing item appear as an element marked
                ' xsi:nil instead of being skipped.
                Me.unidadesPostagemField = value
                Me.RaisePropertyChanged("unidadesPostagem")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Each instance gets a new PropertyChangedEventArgs, even when several changes carry
            ' the same name.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
