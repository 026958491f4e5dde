' Stand-in for BoletoNet's ArquivoRemessa (Boleto.Net, not served by NuGet): the CNAB400 remittance file of the
' titles to register, in the layouts of Bradesco (237), Itaú (341) and Banco do Brasil (001): a header record, one
' detail record a title and a trailer, 400 characters each, numbered in positions 395-400.
Imports System.IO
Imports System.Text

Namespace BoletoNet

    Public Enum TipoArquivo
        CNAB240
        CNAB400
    End Enum

    Public Class ArquivoRemessa
        Private ReadOnly tipo As TipoArquivo

        Public Sub New(tipoArquivo As TipoArquivo)
            tipo = tipoArquivo
        End Sub

        ''' <summary>Writes the file to arquivo and closes it.</summary>
        Public Sub GerarArquivoRemessa(numeroConvenio As String, banco As Banco, cedente As Cedente, boletos As Boletos, arquivo As Stream, numeroArquivoRemessa As Integer)
            ' This stub writes only CNAB400 remittances for banks 001, 237 and 341, and throws
            ' NotImplementedException for any other file type or bank. Boleto.Net itself also
            ' writes CNAB240 remittances, and CNAB400 files for other banks such as Santander and
            ' Caixa.
            If tipo <> TipoArquivo.CNAB400 Then Throw New NotImplementedException("Remessa " & tipo.ToString() & " não implementada.")
            If Not {1, 237, 341}.Contains(banco.Codigo) Then Throw New NotImplementedException("Remessa CNAB400 não implementada para o banco " & banco.Codigo & ".")
            Using escritor As New StreamWriter(arquivo, Encoding.GetEncoding("ISO-8859-1"))
                Dim sequência As Integer = 1
                escritor.Write(Header(banco, cedente, numeroArquivoRemessa) & Format(sequência, "000000") & vbCrLf)
                For Each b As Boleto In boletos
                    sequência += 1
                    escritor.Write(Detalhe(banco, cedente, b) & Format(sequência, "000000") & vbCrLf)
                Next
                sequência += 1
                escritor.Write("9" & Space(393) & Format(sequência, "000000") & vbCrLf)
            End Using
        End Sub

        ''' <summary>Alphanumeric field: upper case, cut or filled with spaces on the right.</summary>
        Private Shared Function A(texto As String, tamanho As Integer) As String
            ' CNAB fields take no accents: each letter is written without its mark (Ç as C, Ã as A).
            Dim semAcento As String = New String(If(texto, "").Normalize(Text.NormalizationForm.FormD).
                Where(Function(c) Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark).ToArray())
            Return Left(semAcento.ToUpper().PadRight(tamanho), tamanho)
        End Function

        ''' <summary>Numeric field: digits only, cut or filled with zeros on the left.</summary>
        Private Shared Function N(texto As String, tamanho As Integer) As String
            Return Banco.Zeros(Banco.SóDígitos(texto), tamanho)
        End Function

        Private Shared Function Valor(v As Decimal, tamanho As Integer) As String
            Return N(CLng(Math.Round(v * 100)).ToString(), tamanho)
        End Function

        Private Shared Function Data(d As DateTime) As String
            Return d.ToString("ddMMyy")
        End Function

        ''' <summary>01 for a CPF (11 digits), 02 for a CNPJ.</summary>
        Private Shared Function TipoInscrição(documento As String) As String
            Return If(Banco.SóDígitos(documento).Length <= 11, "01", "02")
        End Function

        Private Shared Function Header(banco As Banco, cedente As Cedente, numeroRemessa As Integer) As String
            Dim conta = cedente.ContaBancaria
            Select Case banco.Codigo
                Case 237
                    Return "01REMESSA01" & A("COBRANCA", 15) & N(cedente.Codigo, 20) & A(cedente.Nome, 30) & "237" & A("BRADESCO", 15) &
                        Data(DateTime.Today) & Space(8) & "MX" & N(numeroRemessa.ToString(), 7) & Space(277)
                Case 341
                    Return "01REMESSA01" & A("COBRANCA", 15) & N(conta.Agencia, 4) & "00" & N(conta.Conta, 5) & N(conta.DigitoConta, 1) & Space(8) &
                        A(cedente.Nome, 30) & "341" & A("BANCO ITAU SA", 15) & Data(DateTime.Today) & Space(294)
                Case Else
                    Return "01REMESSA01" & A("COBRANCA", 8) & Space(7) & N(conta.Agencia, 4) & N(conta.DigitoAgencia, 1) & N(conta.Conta, 8) &
                        N(conta.DigitoConta, 1) & "000000" & A(cedente.Nome, 30) & A("001BANCODOBRASIL", 18) & Data(DateTime.Today) &
                        N(numeroRemessa.ToString(), 7) & Space(22) & N(cedente.Convenio.ToString(), 7) & Space(258)
            End Select
        End Function

        Private Shared Function Detalhe(banco As Banco, cedente As Cedente, b As Boleto) As String
            Dim conta = cedente.ContaBancaria
            Dim sacado As Sacado = b.Sacado
            Dim e As Endereco = sacado.Endereco
            Dim carteira As String = If(b.Carteira <> "", b.Carteira, cedente.Carteira)
            Dim espécie As String = N(If(b.EspecieDocumento Is Nothing, "1", b.EspecieDocumento.Codigo), 2)
            Dim títuloComum As String = Data(b.DataVencimento) & Valor(b.ValorBoleto, 13)
            Dim valores As String = Valor(b.JurosMora, 13) & If(b.ValorDesconto > 0, Data(b.DataDesconto), "000000") & Valor(b.ValorDesconto, 13) & Valor(0, 13) & Valor(b.Abatimento, 13)
            Dim inscrição As String = TipoInscrição(sacado.CPFCNPJ) & N(sacado.CPFCNPJ, 14)
            Select Case banco.Codigo
                Case 237
                    Dim nn As String = N(b.NossoNumero, 11)
                    Dim dígito As String = b.DigitoNossoNumero
                    If dígito = "" Then
                        Dim cálculo As New Boleto With {.NossoNumero = nn, .Carteira = carteira, .Cedente = cedente, .Sacado = sacado, .DataVencimento = b.DataVencimento, .ValorBoleto = b.ValorBoleto}
                        banco.ValidaBoleto(cálculo)
                        dígito = cálculo.DigitoNossoNumero
                    End If
                    Return "1" & "00000" & "0" & "00000" & "0000000" & "0" &
                        "0" & N(carteira, 3) & N(conta.Agencia, 5) & N(conta.Conta, 7) & N(conta.DigitoConta, 1) &
                        A(b.NumeroDocumento, 25) & "000" & If(b.PercMulta > 0, "2", "0") & Valor(b.PercMulta, 4) &
                        nn & A(dígito, 1) & Valor(0, 10) & "2" & "N" & Space(10) & " " & "2" & Space(2) & "01" &
                        A(b.NumeroDocumento, 10) & títuloComum & "000" & "00000" & espécie & "N" & Data(b.DataDocumento) & "00" & "00" &
                        valores & inscrição & A(sacado.Nome, 40) & A(e.End, 40) & Space(12) & N(e.CEP, 8) & Space(60)
                Case 341
                    Return "1" & TipoInscrição(cedente.CPFCNPJ) & N(cedente.CPFCNPJ, 14) & N(conta.Agencia, 4) & "00" & N(conta.Conta, 5) &
                        N(conta.DigitoConta, 1) & Space(4) & "0000" & A(b.NumeroDocumento, 25) & N(b.NossoNumero, 8) & Valor(0, 13) &
                        N(carteira, 3) & Space(21) & "I" & "01" & A(b.NumeroDocumento, 10) & títuloComum & "341" & "00000" & espécie & "N" &
                        Data(b.DataDocumento) & "00" & "00" & valores & inscrição & A(sacado.Nome, 30) & Space(10) & A(e.End, 40) &
                        A(e.Bairro, 12) & N(e.CEP, 8) & A(e.Cidade, 15) & A(e.UF, 2) & Space(30) & Space(4) & "000000" & "00" & " "
                Case Else
                    Return "7" & TipoInscrição(cedente.CPFCNPJ) & N(cedente.CPFCNPJ, 14) & N(conta.Agencia, 4) & N(conta.DigitoAgencia, 1) &
                        N(conta.Conta, 8) & N(conta.DigitoConta, 1) & N(cedente.Convenio.ToString(), 7) & A(b.NumeroDocumento, 25) &
                        N(b.NossoNumero, 17) & "00" & "00" & Space(3) & " " & Space(3) & "000" & "0" & "000000" & Space(5) & N(carteira, 2) & "01" &
                        A(b.NumeroDocumento, 10) & títuloComum & "001" & "0000" & " " & espécie & "N" & Data(b.DataDocumento) & "00" & "00" &
                        valores & inscrição & A(sacado.Nome, 37) & Space(3) & A(e.End, 40) & A(e.Bairro, 12) & N(e.CEP, 8) & A(e.Cidade, 15) &
                        A(e.UF, 2) & Space(40) & "  " & " "
            End Select
        End Function
    End Class

End Namespace
