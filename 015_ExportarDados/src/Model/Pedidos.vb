' Plain data record with one public field per order column and no behavior; every value-type field
' starts at its default (0, False or DateTime.MinValue) until it is set. número and lançamento are
' Integers here, unlike the Double fields of the same names in Caixa and Orça_itens, so copying
' between them needs a conversion that can overflow.
Imports Microsoft.VisualBasic

Namespace Model
    Public Class Pedidos
        Public número As Integer
        Public lançamento As Integer
        Public produto As String
        Public Descrição As String
        Public referência As String
        Public cliente As Integer
        Public vendedor As Integer
        Public qte As Decimal
        Public valor As Decimal
        Public desconto As Decimal
        Public acrescimo As Decimal
        Public custo As Decimal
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
        Public ItemCompra As String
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
        Public NumNota As String
        Public Representante As Integer
        Public Volume As String
        Public Descrição2 As String
        ''' <summary>
        ''' Faturar, Faturado and Pendente are independent Decimals; nothing here keeps them
        ''' consistent with each other or with qte.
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
        Public DataRecebida As DateTime
        Public DataRecebidaPor As String
        Public DataRecebidaDoc As String
        Public NotaFiscal As String
        ''' <summary>
        ''' Emissão, FaturaEmissão, FaturaEntrega and DataOcorrências are strings, while data, hora,
        ''' DatadeEntrega and DataRecebida are DateTime.
        ''' </summary>
        Public Emissão As String
        Public Orçamento As String
        ''' <summary>
        ''' Cancelado and DataCancelado are separate fields, so the flag can be True while the date
        ''' still holds DateTime.MinValue.
        ''' </summary>
        Public Cancelado As Boolean
        Public DataCancelado As DateTime
        Public FormaPagto As Integer
        Public comanda As String
        Public CustoPedido As Decimal
        Public FreteCobrado As Decimal
        Public Rastreio As String
        Public Alerta As String
        Public impresso As String
        Public FaturaEntrega As String
        Public FaturaEmissão As String
        Public Ocorrências As String
        Public DataOcorrências As String
        Public ValorEmbalagem As Decimal
        Public Serviço As Decimal
        Public chave As String
        Public motivo As String
        Public correio As String
        Public faltas As Decimal
        Public canceladoObs As String
    End Class
End Namespace
