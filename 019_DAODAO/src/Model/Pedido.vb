' One flat class serves both a table row and a web-shop order, so which fields get filled depends
' on the source. Unset dates stay at Date.MinValue, numbers at 0, Booleans at False and strings at
' Nothing, and readers have to treat those defaults as "not given".
Namespace Global.Model
''' <summary>
''' One row of the Pedidos table, and the web-shop order read from the store's XML with its
''' customer (ModelCliente), address (ModelEndereço) and items (ModelItensDoPedido).
''' EndEntrega is a StringBuilder that the readers append to.
''' </summary>
Public Class Pedido
    ''' <summary>
    ''' The order number is a Double, the same type the BLL order and quote lookups take.
    ''' </summary>
    Public número As Double
    Public lançamento As Integer
    Public produto As String
    Public referência As String
    Public Descrição As String
    Public cliente As Integer
    Public vendedor As Integer
    Public qte As Decimal
    Public valor As Decimal
    Public desconto As Decimal
    Public acrescimo As Decimal
    Public custo As Decimal
    Public data As Date
    Public hora As Date
    Public DataAlteração As Date
    Public DatadeEntrega As Date
    Public Pagto As Integer
    Public Parcelas As String
    Public Operação As Integer
    Public Condição As Integer
    Public Transporte As Integer
    Public status As String
    Public Situação As String
    Public nome As String
    Public email As String
    Public Fone1 As String
    Public Fone2 As String
    Public obs As String
    Public Anotações As String
    Public SeuPedido As String
    Public Requisição As Integer
    Public flag As String
    Public cupom As Boolean
    Public Lote As String
    Public PerIcms As Decimal
    Public ValIcms As Decimal
    Public PerIpi As Decimal
    Public ValIpi As Decimal
    Public EstoqueFalta As String
    Public EstoqueGarmevio As String
    Public faltaspedidas As String
    Public EtiquetaCorreio As String
    Public NomeEntrega As String
    ''' <summary>
    ''' EndEntrega and the separate RuaEntrega to CepEntrega fields are filled on their own; nothing
    ''' here keeps them in step.
    ''' </summary>
    Public EndEntrega As New System.Text.StringBuilder
    Public RuaEntrega As String
    Public NumeroEntrega As String
    Public ComplementoEntrega As String
    Public BairroEntrega As String
    Public CidadeEntrega As String
    Public EstadoEntrega As String
    Public CepEntrega As String
    Public CPFEntrega As String
    Public RgEntrega As String
    ''' <summary>
    ''' The totals are stored values; nothing here computes them from ModelItensDoPedido.
    ''' </summary>
    Public TotalDoPedido As Decimal
    Public TotalDeItens As Decimal
    Public TipoPagamento As String
    ''' <summary>
    ''' The customer, address and item list are created with every Pedido, so readers can fill them
    ''' without null checks; the item list starts empty.
    ''' </summary>
    Public ModelCliente As New Clientes
    Public ModelEndereço As New Endereco
    Public ModelItensDoPedido As New List(Of ItensDoPedido)
End Class
End Namespace
