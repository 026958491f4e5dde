' Plain record of Codpro, MatPrima and Qte, all three kept as text.
Namespace Model
Public Class MatériaPrima
    Public Codpro As String
    Public MatPrima As String
    Public Qte As String
End Class
End Namespace
