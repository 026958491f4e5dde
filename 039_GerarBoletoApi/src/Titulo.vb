''' <summary>
''' Carries a title's status text and its payment or write-off date.
''' </summary>
Public Class Titulo
    Public situacao As String
    Public dataPagtoBaixa As Date
End Class
