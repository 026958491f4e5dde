' Operation-type record; IcmsSobreIPI, CalcularIPI and CalcularIcms are String flags rather than
' Boolean, while both calculation bases are Decimal.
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
