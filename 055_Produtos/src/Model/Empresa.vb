' Plain data holder with only public String fields and no logic. A blank line splits them into two
' groups: the company's own details from Código to Regime, and a second set from BancoDeDados to
' ativo.
Namespace Model

    Public Class Empresa

        Public Código As String
        Public Empresa As String
        Public cgc As String
        Public IEstadual As String
        Public Endereço As String
        Public Numero As String
        Public Bairro As String
        Public Cidade As String
        Public Estado As String
        Public Cep As String
        Public Contato As String
        Public Fone As String
        Public Fax As String
        Public EndCobrança As String
        Public EndEntrega As String
        Public Atualiza_Pedido As String
        Public Ibge As String
        Public Fantasia As String
        Public CodMunicipio As String
        Public Regime As String

        ''' <summary>
        ''' Porta and ativo are String here like every other field, so a number or flag placed in
        ''' them stays text until parsed.
        ''' </summary>
        Public BancoDeDados As String
        Public NomeDoUsuario As String
        Public Servidor As String
        Public NomeDoBanco As String
        Public Usuario As String
        Public Senha As String
        Public TipoDataSQL As String
        Public TipoBcoDados As String
        Public Porta As String
        Public ativo As String

    End Class

End Namespace
