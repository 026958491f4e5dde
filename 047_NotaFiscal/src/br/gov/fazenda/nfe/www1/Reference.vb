' SOAP client for the national NFeDistribuicaoDFe web service, which sends an XML request node and
' gets an XML response node back. It can be called synchronously through nfeDistDFeInteresse. It
' can also be called asynchronously through nfeDistDFeInteresseAsync, whose completion callback
' raises nfeDistDFeInteresseCompleted with a nfeDistDFeInteresseCompletedEventArgs. The Url and
' UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly flag. Default
' credentials that were switched on automatically for a localhost URL are switched off again when
' the URL moves to a remote host.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace br.gov.fazenda.nfe.www1
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NFeDistribuicaoDFeSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe")>  _
    Public Class NFeDistribuicaoDFe
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private nfeDistDFeInteresseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself switched on default credentials for a localhost
        ''' URL; any explicit set of UseDefaultCredentials makes it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, so changing that setting redirects the
            ' client without touching this code.
            Me.Url = My.MySettings.Default.NotaFiscal_br_gov_fazenda_nfe_www1_NFeDistribuicaoDFe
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
                ' This clears credentials only when moving from a local URL to a non-local one,
                ' and only if the constructor turned them on. It writes through MyBase so the flag
                ' is not marked explicit.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                MyBase.UseDefaultCredentials = value
                ' Marking the choice explicit stops later Url changes from overriding it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event nfeDistDFeInteresseCompleted As nfeDistDFeInteresseCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe/nfeDistDFeInteresse", RequestNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe", ResponseNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nfeDistDFeInteresse(ByVal nfeDadosMsg As System.Xml.XmlNode) As System.Xml.XmlNode
            ' Invoke serializes the node as the wrapped literal body named by the
            ' SoapDocumentMethod attribute, and results(0) holds the returned node.
            Dim results() As Object = Me.Invoke("nfeDistDFeInteresse", New Object() {nfeDadosMsg})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub nfeDistDFeInteresseAsync(ByVal nfeDadosMsg As System.Xml.XmlNode)
            Me.nfeDistDFeInteresseAsync(nfeDadosMsg, Nothing)
        End Sub
        
        Public Overloads Sub nfeDistDFeInteresseAsync(ByVal nfeDadosMsg As System.Xml.XmlNode, ByVal userState As Object)
            ' The callback delegate is created once, on the first async call, and reused
            ' afterwards.
            If (Me.nfeDistDFeInteresseOperationCompleted Is Nothing) Then
                Me.nfeDistDFeInteresseOperationCompleted = AddressOf Me.OnnfeDistDFeInteresseOperationCompleted
            End If
            Me.InvokeAsync("nfeDistDFeInteresse", New Object() {nfeDadosMsg}, Me.nfeDistDFeInteresseOperationCompleted, userState)
        End Sub
        
        Private Sub OnnfeDistDFeInteresseOperationCompleted(ByVal arg As Object)
            ' nfeDistDFeInteresseCompletedEvent is the backing field VB creates for the event; it
            ' is Nothing when no handler is attached, and then nothing is raised.
            If (Not (Me.nfeDistDFeInteresseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nfeDistDFeInteresseCompleted(Me, New nfeDistDFeInteresseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class nfeDistDFeInteresseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw Invoke results; element 0 is the response node.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' Throws if the call ended with an error or was cancelled, so Result only returns
                ' a node for a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature of handlers for nfeDistDFeInteresseCompleted; the sender is the client instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub nfeDistDFeInteresseCompletedEventHandler(ByVal sender As Object, ByVal e As nfeDistDFeInteresseCompletedEventArgs)
    
End Namespace
