Namespace Model
Public Class Compras

    ''' <summary>
    ''' Número is String here but Double in Compras2; convert before matching.
    ''' </summary>
    Public Número As String
    Public DataPedido As Date
    Public CodFor As String
    Public Condições As String
    Public Obs As String
    Public DataPrevista As Date
    Public HoraPrevista As String
    Public DataRecebida As Date
    Public Contato As String
    Public situação As String
    Public comprador As String
End Class
End Namespace
