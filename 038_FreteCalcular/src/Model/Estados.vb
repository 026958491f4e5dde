' Plain record with no methods; its numeric fields are Decimal except Transporte, which is a
' Double.
Namespace Model

Public Class Estados
    Public Sigla As String
    Public Estado As String
    Public Icms As Decimal
    Public atualização As Date
    Public SitTributária As String
    Public AliqInterna As Decimal
    Public FCP As Decimal
    Public Transporte As Double
    Public IEST As String
    Public Margem As Decimal
End Class
End Namespace
