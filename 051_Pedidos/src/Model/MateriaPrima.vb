' Fields-only record linking a product code to a material and a Decimal quantity.
Namespace Model
Public Class MateriaPrima
    Public Codpro As String
    Public MatPrima As String
    Public Qte As Decimal
End Class
End Namespace
