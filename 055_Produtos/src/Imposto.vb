''' <summary>
''' Plain data holder with no logic: text properties for code, UF, description, type, validity
''' range, key, version and source, and Double properties Nacional, Estadual, Importado, Municipal
''' and EX.
''' </summary>
Public Class Imposto
    Public Property Codigo As String
    Public Property UF As String
    Public Property EX As Double
    Public Property Descricao As String
    Public Property Nacional As Double
    Public Property Estadual As Double
    Public Property Importado As Double
    Public Property Municipal As Double
    Public Property Tipo As String
    Public Property VigenciaInicio As String
    Public Property VigenciaFim As String
    Public Property Chave As String
    Public Property Versao As String
    Public Property Fonte As String
End Class
