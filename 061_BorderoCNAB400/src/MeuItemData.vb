Public Class MeuItemData

    'Método construtor
    Public Sub New(ByVal NovoValor As Object, _
      ByVal NovaDescricao As String)
        Valor = NovoValor
        Descricao = NovaDescricao
    End Sub

    'Método sobrescrito
    Public Overrides Function ToString() As String
        'Retorna as descrições
        Return Descricao
    End Function

    'Campos p/ valor e descrição
    Public Valor As Object
    Public Descricao As String
End Class
