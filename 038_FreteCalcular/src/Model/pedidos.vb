' Plain record with no methods. Unlike Orça_itens, número and lançamento here are Integer rather
' than Double, so values copied between the two types go through a narrowing conversion that
' throws OverflowException when it overflows. Date fields such as data, hora and DatadeEntrega
' default to Date.MinValue.
Namespace Model

Public Class pedidos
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
    Public data As Date
    Public Pagto As Integer
    Public Operação As Integer
    Public status As String
    Public hora As Date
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
    Public DatadeEntrega As Date
    Public comissao As Decimal
    Public tabela As String
    Public ComissRepres As Decimal
    Public TipoPedido As String
    Public StatusPedido As String
    Public NumNota As String
    Public Representante As Integer
    ''' <summary>
    ''' Volume is a String, separate from the Decimal VolumeAltura, VolumeLargura,
    ''' VolumeProfundidade and VolumeTotal fields, and nothing here keeps them in step.
    ''' </summary>
    Public Volume As String
    Public Descrição As String
    Public Descrição2 As String
    ''' <summary>
    ''' Faturar, Faturado and Pendente are independent fields; no code here checks that Pendente
    ''' equals Faturar minus Faturado.
    ''' </summary>
    Public Faturar As Decimal
    Public Faturado As Decimal
    Public Pendente As Decimal
    Public localização As String
    Public PesoBruto As Decimal
    Public DadosEntrega As String
    Public PesoProduto As Decimal
    Public VolumeAltura As Decimal
    Public VolumeLargura As Decimal
    Public VolumeProfundidade As Decimal
    Public PesoEmbalagem As Decimal
    Public VolumeTotal As Decimal
    Public DataRecebida As Date
    Public DataRecebidaPor As String
    Public DataRecebidaDoc As String
    Public NotaFiscal As String
    ''' <summary>
    ''' Emissão, NotaFiscal and Orçamento are Strings, although other date-like fields such as
    ''' DataRecebida are Date.
    ''' </summary>
    Public Emissão As String
    Public Orçamento As String
    Public Cancelado As Boolean
    Public DataCancelado As Date
    Public CanceladoObs As String
    Public CustoPedido As Decimal
    Public FormaPagto As Integer
    Public ValorEmbalagem As Decimal
End Class
End Namespace
