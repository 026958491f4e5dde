' Plain public-field container.
Namespace Model
Public Class Compras2


    ''' <summary>
    ''' Número is Double here while Compras declares its Número as String, so matching the two needs
    ''' a conversion.
    ''' </summary>
    Public Número As Double
    Public CodProduto As String
    Public DataEntrega As String
    Public Quantidade As Decimal
    Public un As String
    Public Valor As Decimal
    Public ValIpi As Decimal
    Public IcmsSubst As Decimal
    Public DataRecebida As Date
    Public QtdeRecebida As Decimal
    Public contador As Double
    Public NotaFiscal As String
    Public Comprador As String
    Public Frete As Decimal
End Class
End Namespace
