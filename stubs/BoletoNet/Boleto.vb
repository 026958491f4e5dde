' Stand-in for BoletoNet (Boleto.Net, not served by NuGet): the slip's data as the parts fill it - Boleto, Boletos,
' Cedente, ContaBancaria, Sacado, Endereco, EspecieDocumento(_Itau) and the banks' Instrucao classes. Valida works out
' the nosso número digit, the barcode and the digitable line by the bank's rules (see Banco).
Namespace BoletoNet

    Public Class Endereco
        Public Property [End] As String = ""
        Public Property Numero As String = ""
        Public Property Bairro As String = ""
        Public Property Cidade As String = ""
        Public Property CEP As String = ""
        Public Property UF As String = ""
    End Class

    Public Class Sacado
        Public Property CPFCNPJ As String
        Public Property Nome As String
        Public Property Endereco As New Endereco

        Public Sub New(cpfcnpj As String, nome As String)
            Me.CPFCNPJ = cpfcnpj
            Me.Nome = nome
        End Sub
    End Class

    Public Class ContaBancaria
        Public Property Agencia As String = ""
        Public Property DigitoAgencia As String = ""
        Public Property Conta As String = ""
        Public Property DigitoConta As String = ""
    End Class

    Public Class Cedente
        Public Property CPFCNPJ As String
        Public Property Nome As String
        Public Property Codigo As String = ""
        Public Property Convenio As Long
        Public Property Carteira As String = ""
        Public Property ContaBancaria As New ContaBancaria

        Public Sub New(cpfcnpj As String, nome As String, agencia As String, conta As String)
            Me.New(cpfcnpj, nome, agencia, "", conta, "")
        End Sub

        Public Sub New(cpfcnpj As String, nome As String, agencia As String, digitoAgencia As String, conta As String, digitoConta As String)
            Me.CPFCNPJ = cpfcnpj
            Me.Nome = nome
            ContaBancaria.Agencia = agencia
            ContaBancaria.DigitoAgencia = digitoAgencia
            ContaBancaria.Conta = conta
            ContaBancaria.DigitoConta = digitoConta
        End Sub
    End Class

    ''' <summary>The kind of document the slip charges, by the bank's code (1 duplicata mercantil, 2 nota promissória).</summary>
    Public Class EspecieDocumento
        Public Property Codigo As String
        Public Property Sigla As String

        ''' <summary>
        ''' Unlike Boleto.Net, where the bank code picks the bank's own table of document kinds and
        ''' their siglas, this stub ignores codigoBanco. Only codes 1 and 2 get a sigla of their
        ''' own. Any other code, or text that Val reads as 0, gives "OU", so "01" gives DM and "04"
        ''' gives OU.
        ''' </summary>
        Public Sub New(codigoBanco As Integer, codigo As String)
            Me.Codigo = codigo
            Select Case Val(codigo)
                Case 1 : Sigla = "DM"
                Case 2 : Sigla = "NP"
                Case Else : Sigla = "OU"
            End Select
        End Sub
    End Class

    Public Class EspecieDocumento_Itau
        Inherits EspecieDocumento

        Public Sub New(codigo As Integer)
            MyBase.New(341, CStr(codigo))
        End Sub
    End Class

    Public MustInherit Class Instrucao
        Public Property Descricao As String = ""
    End Class

    Public Class Instrucao_Bradesco
        Inherits Instrucao
    End Class

    Public Class Instrucao_Itau
        Inherits Instrucao
    End Class

    Public Class Instrucao_BancoBrasil
        Inherits Instrucao
    End Class

    Public Class Instrucao_Caixa
        Inherits Instrucao
    End Class

    Public Class Instrucao_Santander
        Inherits Instrucao
    End Class

    Public Class Boleto
        Public Property DataVencimento As DateTime
        Public Property ValorBoleto As Decimal
        Public Property Carteira As String = ""
        Public Property NossoNumero As String = ""
        Public Property Cedente As Cedente
        Public Property EspecieDocumento As EspecieDocumento
        Public Property NumeroDocumento As String = ""
        Public Property DataDocumento As DateTime = DateTime.Today
        Public Property DataProcessamento As DateTime = DateTime.Today
        Public Property Sacado As Sacado
        Public Property LocalPagamento As String = ""
        Public Property Aceite As String = "N"
        Public Property Especie As String = "R$"
        Public Property PercMulta As Decimal
        Public Property DataMulta As DateTime
        Public Property PercJurosMora As Decimal
        Public Property JurosMora As Decimal
        Public Property DataJurosMora As DateTime
        Public Property ValorDesconto As Decimal
        Public Property DataDesconto As DateTime
        Public Property Abatimento As Decimal
        Public Property ApenasRegistrar As Boolean
        Public Property Instrucoes As New List(Of Instrucao)

        ''' <summary>The check digit of the nosso número, worked out by Valida.</summary>
        Public Property DigitoNossoNumero As String = ""

        Friend Banco As Banco
        ''' <summary>The 44 digits of the barcode and the formatted digitable line, worked out by Valida.</summary>
        Friend CodigoBarra As String = ""
        Friend LinhaDigitavel As String = ""

        Public Sub New()
        End Sub

        Public Sub New(dataVencimento As DateTime, valorBoleto As Decimal, carteira As String, nossoNumero As String, cedente As Cedente, especieDocumento As EspecieDocumento)
            Me.DataVencimento = dataVencimento
            Me.ValorBoleto = valorBoleto
            Me.Carteira = carteira
            Me.NossoNumero = nossoNumero
            Me.Cedente = cedente
            Me.EspecieDocumento = especieDocumento
        End Sub

        ''' <summary>Checks the slip and works out the nosso número digit, the barcode and the digitable line.</summary>
        Public Sub Valida()
            If Banco Is Nothing Then Throw New Exception("Banco não informado.")
            If Cedente Is Nothing Then Throw New Exception("Cedente não informado.")
            If Sacado Is Nothing Then Throw New Exception("Sacado não informado.")
            If String.IsNullOrEmpty(Carteira) Then Throw New Exception("Carteira não informada.")
            Banco.ValidaBoleto(Me)
        End Sub
    End Class

    Public Class Boletos
        Inherits List(Of Boleto)
    End Class

End Namespace
