''' <summary>
''' Holds one duplicata line: customer, number, invoice, issue and due dates, amount and
''' salesperson, each kept in a private field behind a read-write property. The constructor takes
''' the customer and salesperson as numbers and stores them as text.
''' </summary>
Public Class ListaDuplicata
    Private m_cliente As String
    Private _Duplicata As String
    Private _NotaFiscal As String
    Private _Emissao As DateTime
    Private _Vencto As DateTime
    Private _Valor As Decimal
    Private _Vendedor As String

    Public Property cliente() As String
        Get
            Return m_cliente
        End Get
        Set(value As String)
            m_cliente = value
        End Set
    End Property

    Public Property Duplicata() As String
        Get
            Return _Duplicata
        End Get
        Set(value As String)
            _Duplicata = value
        End Set
    End Property

    Public Property NotaFiscal() As String
        Get
            Return _NotaFiscal
        End Get
        Set(value As String)
            _NotaFiscal = value
        End Set
    End Property

    Public Property Emissao() As DateTime
        Get
            Return _Emissao
        End Get
        Set(value As DateTime)
            _Emissao = value
        End Set
    End Property

    Public Property Vencto() As DateTime
        Get
            Return _Vencto
        End Get
        Set(value As DateTime)
            _Vencto = value
        End Set
    End Property

    Public Property Valor() As Decimal
        Get
            Return _Valor
        End Get
        Set(value As Decimal)
            _Valor = value
        End Set
    End Property

    Public Property Vendedor() As String
        Get
            Return _Vendedor
        End Get
        Set(value As String)
            _Vendedor = value
        End Set
    End Property

    ''' <summary>
    ''' The parameters _Duplicata, _NotaFiscal, _Vencto, _Valor and _Vendedor shadow the fields of
    ''' the same name, so the values are stored through the properties. Assigning to the bare names
    ''' here would change only the parameter.
    ''' </summary>
    Public Sub New(ByVal _Cliente As Double, ByVal _Duplicata As String, ByVal _NotaFiscal As String, ByVal _Emiissao As DateTime, ByVal _Vencto As DateTime, ByVal _Valor As Decimal, ByVal _Vendedor As Integer)
        ' CStr follows the current culture: a customer of 1523 becomes "1523", 1523.5 becomes
        ' "1523,5" under pt-BR, and a salesperson of 7 becomes "7".
        cliente = CStr(_Cliente)
        Me.Duplicata = _Duplicata
        Emissao = _Emiissao
        Me.NotaFiscal = _NotaFiscal
        Emissao = _Emiissao
        Vencto = _Vencto
        Valor = _Valor
        Vendedor = CStr(_Vendedor)
    End Sub
End Class
