''' <summary>
''' Holds one payment's document, due date as text and decimal amount; the parameterless constructor
''' leaves all three unset for later assignment.
''' </summary>
Public Class Pagamentos
    Public Property Documento As String
    Public Property Vencimento As String
    Public Property Valor As Decimal
    Public Sub New()

    End Sub
    Public Sub New(ByVal _Doc As String, ByVal _Vencimento As String, ByVal _Valor As Decimal)

        Documento = _Doc
        Vencimento = _Vencimento
        Valor = _Valor

    End Sub


End Class
