' One recorded occurrence of an invoice; its date and event numbers are kept as text.
Namespace Model
Public Class OcorrenciasNfe
    Public NúmeroDaNota As String
    Public Contador As Integer
    Public TipoEvento As String
    Public NúmeroEvento As String
    Public SeqEvento As String
    Public DataOcorrencia As String
    Public Ocorrencia As String
End Class
End Namespace
