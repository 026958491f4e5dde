''' <summary>
''' Holds the current invoice number and series read from Posicao_Nota.
''' </summary>
Public Class cPosicaoNota_Variaveis

    Public NumNotaAtual As String
    Public NumSerieAtual As String

End Class
