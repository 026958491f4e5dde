' One event against an invoice number, counted by the Integer Contador; DataOcorrencia is text,
' not Date.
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
