' Defines the data types exchanged with a SOAP service and the request message for its
' buscaServicosAdicionaisAtivos operation. Each of the three data classes keeps string fields
' behind properties, and attributes set the XML element names and order. Each setter raises
' PropertyChanged so that bound UI can refresh. The request class instead exposes plain public
' fields, and its MessageBodyMember order fixes how usuario and senha are written inside the
' wrapper element.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WSCorreios

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Class servicoAdicionalXML
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields are read and written only through the matching properties, so any change
        ''' made through a property notifies listeners.
        ''' </summary>
        Private codigoField As String

        ''' <summary>
        ''' The Order values 0, 1 and 2 make codigo, descricao and sigla serialize in that sequence.
        ''' The Unqualified form writes the elements without the type's namespace.
        ''' </summary>
        Private descricaoField As String

        Private siglaField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property codigo() As String
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                ' The event fires on every assignment, even when the new value equals the old one.
                Me.RaisePropertyChanged("codigo")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("descricao")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property sigla() As String
            Get
                Return Me.siglaField
            End Get
            Set
                Me.siglaField = value
                Me.RaisePropertyChanged("sigla")
            End Set
        End Property

        ''' <summary>
        ''' Each class declares this event itself, since each one implements INotifyPropertyChanged
        ''' directly with Object as its base.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent with no handlers attached does nothing, so properties can be set before
            ' anything subscribes.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Class [Exception]
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Inside the WSCorreios namespace, an unqualified Exception refers to this class and not
        ''' to System.Exception, so code placed here that handles framework errors must qualify that
        ''' type.
        ''' </summary>
        Private messageField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
                ' Follows the same pattern as servicoAdicionalXML: one string element at Order 0
                ' that notifies on each set.
                Me.RaisePropertyChanged("message")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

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
    Public Class ErroMontagemRelatorio
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Carries only a message text and has the same shape as the Exception class. The two
        ''' differ only by their XML type name.
        ''' </summary>
        Private messageField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
                ' Each assignment raises PropertyChanged under the name "message", which listeners
                ' use to tell which property changed.
                Me.RaisePropertyChanged("message")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This method is Protected, so derived classes can raise notifications for properties they
        ''' add.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="buscaServicosAdicionaisAtivos", WrapperNamespace:="http://cliente.bean.master.sigep.bsb.correios.com.br/", IsWrapped:=true)>  _
    Public Class buscaServicosAdicionaisAtivos

        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public usuario As String

        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public senha As String

        '''<remarks/>
        Public Sub New()
            ' The parameterless constructor lets the serializer create an empty request and fill
            ' usuario and senha afterwards.
            MyBase.New
        End Sub

        '''<remarks/>
        Public Sub New(ByVal usuario As String, ByVal senha As String)
            ' This constructor builds the request in one step. It only stores the two values and
            ' performs no checks on either argument.
            MyBase.New
            ' Me. picks out the fields, because the parameters share their names and would
            ' otherwise shadow them.
            Me.usuario = usuario
            Me.senha = senha
        End Sub
    End Class
End Namespace
