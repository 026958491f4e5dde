''' <summary>
''' Holds five public Decimal values shared program-wide, each starting at zero.
''' </summary>
Module mVariaveis_SAT
    Public Dinheiro_SAT, CartaoDebito_SAT, CartaoCredito_SAT, Cheque_SAT, Outros_SAT As Decimal
End Module
