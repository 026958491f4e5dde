Namespace Model
Public Class Fornecedor
    ''' <summary>
    ''' Double although the column is an auto-integer; convert to an integer type before using it as
    ''' a key or formatting it as text.
    ''' </summary>
    Public forn_codigo As Double 'AutoInteiro ChavePrimaria
    Public forn_razao As String 'Varchar(40)
    Public forn_fantasia As String 'Varchar(40)
    ''' <summary>
    ''' 18 characters fit a formatted CNPJ: 14 digits plus 4 separators.
    ''' </summary>
    Public forn_cgc As String 'Varchar(18)
    Public forn_inscr As String 'Varchar(18)
    Public forn_inscrM As String 'Varchar(18)
    Public forn_contato As String 'Varchar(30)
    Public forn_endereço As String 'Varchar(50)
    Public forn_bairro As String 'Varchar(40)
    Public forn_cidade As String 'Varchar(40)
    Public forn_cep As String 'Varchar(10)
    Public forn_estado As String 'Varchar(3)
    Public forn_tel As String 'Varchar(15)
    Public forn_tel2 As String 'Varchar(15)
    Public forn_fax As String 'Varchar(15)
    Public forn_situação As String 'Varchar(1)
    Public forn_ramo As String 'Varchar(20)
    Public forn_datacadastro As Date
    Public forn_usuario As String 'Varchar(30)
    Public forn_obs As String 'Varchar(70)
    Public forn_email As String 'Varchar(30)
    Public forn_página As String 'Varchar(30)
    Public forn_ramal1 As String 'Varchar(6)
    Public forn_ramal2 As String 'Varchar(6)
    Public forn_num As String 'Varchar(6)
    Public forn_complemento As String 'Varchar(50)
    Public forn_celular As String


End Class
End Namespace
