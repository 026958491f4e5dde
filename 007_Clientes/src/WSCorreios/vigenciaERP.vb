' Holds one record of five values exchanged as XML with a web service, each stored in a private
' field behind a public property. XmlSerializer maps all five properties to unqualified child
' elements, written in the sequence fixed by their Order values. Each value has a companion
' Boolean Specified property that the serializer reads to decide whether to write the element, and
' sets when the element arrives. Every setter stores its value and then calls
' RaisePropertyChanged, so listeners see each change through INotifyPropertyChanged.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WSCorreios
    
    ''' <summary>
    ''' The XmlType attribute gives the type its schema namespace, so serialized instances carry the
    ''' namespace the service's messages use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cliente.bean.master.sigep.bsb.correios.com.br/")>  _
    Public Class vigenciaERP
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Value types start at their default, so a never-assigned dataFinal is Date.MinValue
        ''' rather than absent; only the Specified flag marks it as present.
        ''' </summary>
        Private dataFinalField As Date
        
        ''' <summary>
        ''' When False, XmlSerializer leaves the dataFinal element out entirely; on deserialization
        ''' it becomes True only if the element was present.
        ''' </summary>
        Private dataFinalFieldSpecified As Boolean
        
        Private dataInicialField As Date
        
        Private dataInicialFieldSpecified As Boolean
        
        ''' <summary>
        ''' Integer, so zero is an ordinary value and cannot mean "missing"; datajFimFieldSpecified
        ''' carries that instead.
        ''' </summary>
        Private datajFimField As Integer
        
        Private datajFimFieldSpecified As Boolean
        
        Private datajIniField As Integer
        
        Private datajIniFieldSpecified As Boolean
        
        Private idField As Long
        
        Private idFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property dataFinal() As Date
            Get
                Return Me.dataFinalField
            End Get
            Set
                ' Assigning the value does not touch dataFinalSpecified; a caller building a
                ' request must also set that flag to True or the value is not sent.
                Me.dataFinalField = value
                ' The event fires on every assignment, even when the new value equals the old one.
                Me.RaisePropertyChanged("dataFinal")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dataFinalSpecified() As Boolean
            Get
                Return Me.dataFinalFieldSpecified
            End Get
            Set
                Me.dataFinalFieldSpecified = value
                Me.RaisePropertyChanged("dataFinalSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property dataInicial() As Date
            Get
                Return Me.dataInicialField
            End Get
            Set
                Me.dataInicialField = value
                Me.RaisePropertyChanged("dataInicial")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dataInicialSpecified() As Boolean
            Get
                Return Me.dataInicialFieldSpecified
            End Get
            Set
                Me.dataInicialFieldSpecified = value
                Me.RaisePropertyChanged("dataInicialSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property datajFim() As Integer
            Get
                Return Me.datajFimField
            End Get
            Set
                ' Same pairing rule as dataFinal: set datajFimSpecified as well before
                ' serializing.
                Me.datajFimField = value
                Me.RaisePropertyChanged("datajFim")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property datajFimSpecified() As Boolean
            Get
                Return Me.datajFimFieldSpecified
            End Get
            Set
                Me.datajFimFieldSpecified = value
                Me.RaisePropertyChanged("datajFimSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property datajIni() As Integer
            Get
                Return Me.datajIniField
            End Get
            Set
                Me.datajIniField = value
                Me.RaisePropertyChanged("datajIni")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property datajIniSpecified() As Boolean
            Get
                Return Me.datajIniFieldSpecified
            End Get
            Set
                Me.datajIniFieldSpecified = value
                Me.RaisePropertyChanged("datajIniSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                ' With idSpecified False, an id of 0 is omitted from the XML rather than sent as
                ' 0.
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
                Me.RaisePropertyChanged("idSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners attach here to receive the name of each property as it is assigned.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters work without any
            ' listener. Each setter passes its property name as a literal string, so renaming a
            ' property means updating that string too.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
