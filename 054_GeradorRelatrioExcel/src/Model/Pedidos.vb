' Wide record of public fields that keeps quantities, prices, taxes, weights and dimensions as
' Decimal, codes as Integer, and references and statuses as String. It has no methods, so any
' relation between fields, such as among Faturar, Faturado and Pendente or between Cancelado and
' DataCancelado, holds only if the filling code keeps it.
Imports Independentsoft.Office.Odf.Painless

Namespace Model


Public Class Pedidos

    Public número As Integer
    Public lançamento As Integer
    Public produto As String
    Public referência As String
    Public cliente As Integer
    Public vendedor As Integer
    ''' <summary>
    ''' Decimal keeps money and quantity sums free of binary floating-point rounding; unset values
    ''' read as zero.
    ''' </summary>
    Public qte As Decimal
    Public valor As Decimal
    Public desconto As Decimal
    Public acrescimo As Decimal
    Public custo As Decimal
    ''' <summary>
    ''' data and hora are both Date values, so hora also carries a date part; DataCancelado is
    ''' declared DateTime, which is the same type as Date in Visual Basic.
    ''' </summary>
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
    ''' <summary>
    ''' cupom and Cancelado default to False, while the many string fields default to Nothing until
    ''' set.
    ''' </summary>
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
    Public Volume As String
    Public Descrição As String
    Public Descrição2 As String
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
    ''' Emissão is a String even though other date fields in this class are Date, so it must be
    ''' parsed before any date arithmetic.
    ''' </summary>
    Public Emissão As String
    Public Orçamento As String
    Public Cancelado As Boolean
    Public DataCancelado As DateTime
    Public CanceladoObs As String
    Public CustoPedido As Decimal
    Public FormaPagto As Integer
    Public ItemCompra As String
    Public Alerta As String
    Public Impresso As String
    Public ValorEmbalagem As Decimal

End Class

End Namespace
