' Holds twenty identification values, every one a String property, so numeric codes, dates and
' check digits are stored as given text; cDV is not computed from the other fields and must be set
' by the caller.
Imports System.Xml.Serialization
Namespace Model
Public Class ideNfe
    Public Property cUF As String
    Public Property cNF As String
    Public Property natOp As String
    Public Property indPag As String
    Public Property _mod As String
    Public Property serie As String
    Public Property nNF As String
    Public Property dhEmi As String
    Public Property tpNF As String
    Public Property idDest As String
    Public Property cMunFG As String
    Public Property tpImp As String
    Public Property tpEmis As String
    Public Property cDV As String
    Public Property tpAmb As String
    Public Property finNFe As String
    Public Property indFinal As String
    Public Property indPres As String
    Public Property procEmi As String
    Public Property verProc As String

End Class
End Namespace
