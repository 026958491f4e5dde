' Plain data holder for a bank account: bank and branch ids, account number and check digit,
' limit, balance, remittance and batch fields, and the branch and bank names kept alongside.
Namespace Model
Public Class ContaCorrente

    Public IdBanco As Integer
    Public IdAgencia As Integer
    Public Conta As String
    Public Limite As Decimal
    Public ContaMovimento As String
    Public CodigoDaEmpresa As String
    Public NomeDaEmpresa As String
    Public DigitoConta As String
    Public RazaoContaCorrente As String
    Public IdEmpresa As String
    Public UltimaRemessa As String
    Public Lote As String
    Public Saldo As Decimal
    Public DataConciliada As String
    Public CodAgencia As String
    Public DCAgencia As String
    Public NomeAgencia As String
    Public Banco As String
    Public NomeBanco As String
    Public Apelido As String
    Public contacorrente As String

End Class
End Namespace
