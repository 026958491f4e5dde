' Holds a supplier record as public fields with no behavior, using the forn_ prefix of the
' Fornecedores table columns. forn_codigo is a Double, and the report's supplier lookup also
' passes its code through Val, which returns a Double. forn_datacadastro is the only Date field,
' and every other field is a String.
Namespace Model
Public Class Fornecedor
    Public forn_codigo As Double
    Public forn_razao As String
    Public forn_fantasia As String
    Public forn_cgc As String
    Public forn_inscr As String
    Public forn_inscrM As String
    Public forn_contato As String
    Public forn_endereço As String
    Public forn_bairro As String
    Public forn_cidade As String
    Public forn_cep As String
    Public forn_estado As String
    Public forn_tel As String
    Public forn_tel2 As String
    Public forn_fax As String
    Public forn_situação As String
    Public forn_ramo As String
    Public forn_datacadastro As Date
    Public forn_usuario As String
    Public forn_obs As String
    Public forn_email As String
    Public forn_página As String
    Public forn_ramal1 As String
    Public forn_ramal2 As String
    Public forn_num As String
    Public forn_complemento As String
    Public forn_celular As String
End Class
End Namespace
