Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace WebServiceWelranex

    ''' <summary>
    ''' The identification (number, its code such as CNPJ and a description) of a legal or natural
    ''' person in the quotation request.
    ''' </summary>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>
    Public Class CargoIdentificationType

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property id As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property code As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public Property description As String
    End Class

End Namespace
