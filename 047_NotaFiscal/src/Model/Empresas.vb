' Holds one company row as public fields, filled by the DAO's AtualizaCampos. Every field is a
' String except código. Fantasia and CodMunicipio are never assigned by that mapping, so they stay
' Nothing.
Namespace Model
Public Class Empresas
    Public código As Integer

    Public Empresa As String

    Public cgc As String

    Public Iestadual As String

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

    Public ibge As String

    Public bairro As String

    Public Numero As String

    Public Fantasia As String

    Public CodMunicipio As String

    Public Regime As String

    Public BancoDeDados As String

End Class
End Namespace
