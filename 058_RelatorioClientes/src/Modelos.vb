''' <summary>
''' One row of the customer report: the client's own columns.
''' </summary>
Public Class ClientesModel
    Public CodigoCliente As Integer
    Public RazaoSocial As String
    Public Sobrenome As String
    Public CgcCpf As String
    Public Rg_inscr As String
    Public Email As String
    Public emailNfe As String
    Public UltCompra As String
    Public classificação As String
    Public seguimento As String
    Public situação As String
    Public Regiao As String
End Class

''' <summary>
''' The address columns of a report row.
''' </summary>
Public Class EnderecosModel
    Public Codigo As Integer
    Public Rua As String
    Public Numero As String
    Public Complemento As String
    Public Bairro As String
    Public Cidade As String
    Public CEP As String
    Public Estado As String
    Public CodMunicípio As String
End Class

''' <summary>
''' The phone columns of a report row.
''' </summary>
Public Class TelefoneModel
    Public CodCli As Integer
    Public Codigo As Integer
    Public Telefone As String
End Class
