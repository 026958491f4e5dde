' Holds a bank's agency, account and carteira codes as plain public string fields.
Namespace Model
Public Class Bancos
    Public agencia As String

    Public dac As String

    Public conta As String

    Public nomeDoBanco As String

    Public numeroDaCarteira As String

    Public codigoDaCarteira As String

    Public codigoDoBanco As String

End Class
End Namespace
