''' <summary>
''' Carries company data, including BancoDeDados and NomeDoUsuario, as public fields only, and
''' nothing here fills or checks them. Every field is a String except the Integer Codigo, so
''' unassigned text reads as Nothing and Codigo as zero.
''' </summary>
Public Class cEmpresa_Variaveis
    Public Codigo As Integer
    Public Empresa As String
    Public cgc As String
    Public IEstadual As String
    Public Endereço As String
    Public Cidade As String
    Public Estado As String
    Public Cep As String
    Public Contato As String
    Public Fone As String
    Public Fax As String
    Public EndCobrança As String
    Public EndEntrega As String
    Public atualiza_pedido As String
    Public fantasia As String
    Public CodMunicipio As String
    Public numero As String
    Public bairro As String
    Public ibge As String
    Public Regime As String
    Public CCM As String
    Public BancoDeDados As String
    Public NomeDoUsuario As String
End Class
