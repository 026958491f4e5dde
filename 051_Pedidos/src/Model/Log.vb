' Fields-only log record; Data is a DateTime while Hora is a separate String, so both must be
' filled.
Namespace Model
Public Class Log
    Public Data As DateTime
    Public Hora As String
    Public Usuario As String
    Public Tela As String
    Public Acao As String
    Public Motivo As String
    Public Instrucao1 As String
    Public Instrucao2 As String
    Public Documento As String
    Public Obs As String
End Class
End Namespace
