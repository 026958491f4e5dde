' Groups an operation's flags, calculation bases and message as public fields; the two bases are
' Double, and the flags are strings.
Namespace Model
Public Class Natureza
    Public Código As String
    Public Descrição As String
    Public EntrSaìda As String
    Public IcmsSobreIpi As String
    Public CalcularIpi As String
    Public CalcularIcms As String
    Public BaseCálculoIcms As Double
    Public BaseCálculoIpi As Double
    Public Mensagem As String

End Class
End Namespace
