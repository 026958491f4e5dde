' Plain customer record. Verifica_Cliente shows its fields, shows CPF when Pessoa is "F", and uses
' emailNfe in place of Email when emailNfe is not blank.
Namespace Model
Public Class Clientes
    Public CodigoCliente As Integer
    Public RazaoSocial As String
    Public Sobrenome As String
    Public CgcCpf As String
    Public Rg_inscr As String
    Public Pessoa As String
    Public Email As String
    Public emailNfe As String
    Public suframa As String
    Public HorarioEntrega As String
    Public ObsNota As String
    Public ConsumidorFinal As Boolean
End Class
End Namespace
