' Defines the delegate signature that handlers for the displayQuotationByClient completion event
' must match.
Option Strict On
Option Explicit On


Namespace WebServiceWelranex
   
    ''' <summary>
    ''' Any Sub taking the sender object and these event arguments can be attached.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub displayQuotationByClientCompletedEventHandler(ByVal sender As Object, ByVal e As displayQuotationByClientCompletedEventArgs)
    
End Namespace
