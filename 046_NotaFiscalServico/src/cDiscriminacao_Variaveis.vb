''' <summary>
''' Holds one Discriminacao_Servico value read from the discriminacao table.
''' </summary>
Public Class cDiscriminacao_Variaveis
    Friend Discriminacao_Servico As String
End Class
