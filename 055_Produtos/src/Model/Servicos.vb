' Holds String Codpro, Servico and obs, plus three Decimal values, Valor1 to Valor3.
Namespace Model

    Public Class Serviços
        Public Codpro As String
        Public Servico As String
        Public Valor1 As Decimal
        Public Valor2 As Decimal
        Public Valor3 As Decimal
        Public obs As String

    End Class

End Namespace
