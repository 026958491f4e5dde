' Holds one Natureza record; IcmsSobreIPI and both Calcular fields are Strings, not Booleans, so
' their values are unconstrained here.
Namespace Model
Public Class Natureza


    Public Código As String
    Public Descrição As String
    Public EntrSaída As String
    Public IcmsSobreIPI As String
    Public CalcularIPI As String
    Public CalcularIcms As String
    Public BaseCálculoIcms As Decimal
    Public BaseCálculoIPI As Decimal
    Public Mensagem As String


End Class
End Namespace
