' Holds eight receipt and status values as plain strings, doing no parsing or checks, so dhRecbto
' stays unparsed text.
Imports System.Xml.Serialization
Namespace Model
Public Class InfNfe
    Public Property tpAmb As String
    Public Property verAplic As String
    Public Property chNFe As String
    Public Property dhRecbto As String
    Public Property nProt As String
    Public Property digVal As String
    Public Property cStat As String
    Public Property xMotivo As String
End Class
End Namespace
