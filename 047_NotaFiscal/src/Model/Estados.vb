' State tax record found by Sigla. AliqInterna is used inside the company's state, Icms across
' states, and Margem is written on each item.
Namespace Model
Public Class Estados
    Public Sigla As String
    Public Estado As String
    Public AliqInterna As Decimal
    Public atualização As Date
    Public Icms As Decimal
    Public SitTributária As String
    Public FCP As Decimal
    Public Transporte As Decimal
    Public IEST As String
    Public Margem As Decimal
    Public Protocolo As String
End Class
End Namespace
