''' <summary>
''' Like Imposto, but it has no Codigo or Municipal. UF, Descricao, Ex and the three rates are
''' public String fields rather than properties.
''' </summary>
Public Class ImpostoIBPT

    Public Descricao As String
    Public Ex As String
    Public Estadual As String
    Public Importado As String
    Public Nacional As String
    Public UF As String
    Public Property Tipo As String
    Public Property VigenciaInicio As String
    Public Property VigenciaFim As String
    Public Property Chave As String
    Public Property Versao As String
    Public Property Fonte As String

End Class
