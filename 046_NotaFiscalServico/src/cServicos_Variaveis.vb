''' <summary>
''' Holds one Servicos row's code, description and Aliquota values as text.
''' </summary>
Public Class cServicos_Variaveis
    Friend Codigo_Servico As String
    Friend Descricao_Servico As String
    Friend Aliquota_Servico As String
End Class
