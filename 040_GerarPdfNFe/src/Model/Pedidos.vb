' Represents an order line as public fields rather than properties, holding customer, product,
' pricing, tax and status data without any behaviour; nothing is validated or derived.
Namespace Model
Public Class Pedidos
    Public número As Integer
    Public lançamento As Integer
    Public produto As String
    Public referência As String
    Public cliente As Integer
    Public vendedor As Integer
    Public qte As Decimal
    Public valor As Decimal
    Public desconto As Decimal
    Public acrescimo As Decimal
    Public custo As Decimal
    ''' <summary>
    ''' Unset, data, hora and DatadeEntrega read as DateTime.MinValue, and cupom reads as False.
    ''' </summary>
    Public data As DateTime
    Public Pagto As Integer
    Public Operação As Integer
    Public status As String
    Public hora As DateTime
    Public nome As String
    Public Transporte As Integer
    Public Condição As Integer
    Public obs As String
    Public SeuPedido As String
    Public flag As String
    Public cupom As Boolean
    Public PerIcms As Decimal
    Public ValIcms As Decimal
    Public PerIpi As Decimal
    Public ValIpi As Decimal
    Public DatadeEntrega As DateTime
    Public comissao As Decimal
    Public tabela As String
    Public ComissRepres As Decimal
    Public TipoPedido As String
    Public StatusPedido As String
    ''' <summary>
    ''' NumNota is text while número is Integer, so the two keep separate formats.
    ''' </summary>
    Public NumNota As String
    Public Representante As Integer
End Class
End Namespace
