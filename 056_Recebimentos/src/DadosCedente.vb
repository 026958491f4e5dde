' Holds a cedente's name, postal address and email plus its bank, agency, account, account digit,
' carteira and convenio, all as public Strings with no validation.
Imports DAO = Recebimentos.DAO

Public Class DadosCedente
    Public Nome As String
    Public Logradouro As String
    Public Número As String
    Public complemento As String
    Public bairro As String
    Public cep As String
    Public cidade As String
    Public estado As String
    Public email As String

    Public banco As String
    Public agencia As String
    Public conta As String
    Public digconta As String
    Public carteira As String
    Public convenio As String

End Class
