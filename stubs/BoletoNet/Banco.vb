' Stand-in for BoletoNet (Boleto.Net, not served by NuGet): Banco, by the code the parts give it, with the FEBRABAN
' barcode and digitable line and each bank's "campo livre" and nosso número digit for Bradesco (237), Itaú (341),
' Banco do Brasil (001), Caixa (104) and Santander (033).
Namespace BoletoNet

    Public Class Banco
        Public ReadOnly Property Codigo As Integer
        Public ReadOnly Property Digito As String
        Public ReadOnly Property Nome As String

        Public Sub New(codigo As Integer)
            Me.Codigo = codigo
            Select Case codigo
                Case 1 : Digito = "9" : Nome = "Banco do Brasil"
                Case 33 : Digito = "7" : Nome = "Santander"
                Case 104 : Digito = "0" : Nome = "Caixa Econômica Federal"
                Case 237 : Digito = "2" : Nome = "Bradesco"
                Case 341 : Digito = "7" : Nome = "Itaú"
                Case Else : Throw New Exception("Banco " & codigo & " não implementado.")
            End Select
        End Sub

        Friend ReadOnly Property CodigoTexto As String
            Get
                Return Codigo.ToString("000")
            End Get
        End Property

        ''' <summary>Works out the nosso número digit, the 25-digit campo livre, the barcode and the digitable line.</summary>
        Friend Sub ValidaBoleto(boleto As Boleto)
            Dim nn As String = SóDígitos(boleto.NossoNumero)
            If nn = "" Then Throw New Exception("Nosso número não informado.")
            Dim conta = boleto.Cedente.ContaBancaria
            Dim agência As String = SóDígitos(conta.Agencia)
            Dim númeroConta As String = SóDígitos(conta.Conta)
            Dim carteira As String = SóDígitos(boleto.Carteira)
            Dim campoLivre As String
            Select Case Codigo
                Case 237
                    If nn.Length > 11 Then Throw New Exception("Nosso número para o Bradesco deve ter até 11 dígitos.")
                    nn = Zeros(nn, 11)
                    boleto.DigitoNossoNumero = DigitoBradesco(Zeros(carteira, 2) & nn)
                    campoLivre = Zeros(agência, 4) & Zeros(carteira, 2) & nn & Zeros(númeroConta, 7) & "0"
                Case 341
                    If nn.Length > 8 Then Throw New Exception("Nosso número para o Itaú deve ter até 8 dígitos.")
                    nn = Zeros(nn, 8)
                    Dim cart As String = Zeros(carteira, 3)
                    Dim ag As String = Zeros(agência, 4), cc As String = Zeros(númeroConta, 5)
                    If {"126", "131", "146", "150", "168"}.Contains(cart) Then
                        boleto.DigitoNossoNumero = Modulo10(cart & nn).ToString()
                    Else
                        boleto.DigitoNossoNumero = Modulo10(ag & cc & cart & nn).ToString()
                    End If
                    campoLivre = cart & nn & boleto.DigitoNossoNumero & ag & cc & Modulo10(ag & cc).ToString() & "000"
                Case 1
                    If boleto.Cedente.Convenio.ToString().Length = 7 Then
                        ' Convênio of 7 digits: the nosso número is the convênio and 10 digits, with no check digit.
                        nn = boleto.Cedente.Convenio.ToString() & Zeros(Right(nn, 10), 10)
                        boleto.DigitoNossoNumero = ""
                        campoLivre = "000000" & nn & Zeros(carteira, 2)
                    Else
                        If nn.Length > 11 Then Throw New Exception("Nosso número para o Banco do Brasil deve ter até 11 dígitos.")
                        nn = Zeros(nn, 11)
                        boleto.DigitoNossoNumero = DigitoBancoBrasil(nn)
                        campoLivre = nn & Zeros(agência, 4) & Zeros(númeroConta, 8) & Zeros(carteira, 2)
                    End If
                Case 104
                    ' SIGCB: 17 digits, the first two being the kind of charge (1 registered, 2 not) and the issuer (4).
                    If nn.Length > 17 Then Throw New Exception("Nosso número para a Caixa deve ter até 17 dígitos.")
                    If nn.Length < 17 Then nn = Left(nn, 2) & Zeros(Mid(nn, 3), 15)
                    boleto.DigitoNossoNumero = DigitoCaixa(nn)
                    Dim beneficiário As String = Zeros(Right(SóDígitos(If(boleto.Cedente.Codigo <> "", boleto.Cedente.Codigo, conta.Conta)), 6), 6)
                    Dim semDígito As String = beneficiário & DigitoCaixa(beneficiário) & Mid(nn, 3, 3) & Mid(nn, 1, 1) & Mid(nn, 6, 3) & Mid(nn, 2, 1) & Mid(nn, 9, 9)
                    campoLivre = semDígito & DigitoCaixa(semDígito)
                Case 33
                    If nn.Length > 12 Then Throw New Exception("Nosso número para o Santander deve ter até 12 dígitos.")
                    nn = Zeros(nn, 12)
                    boleto.DigitoNossoNumero = DigitoSantander(nn)
                    Dim beneficiário As String = Zeros(Right(SóDígitos(If(boleto.Cedente.Codigo <> "", boleto.Cedente.Codigo, conta.Conta)), 7), 7)
                    campoLivre = "9" & beneficiário & nn & boleto.DigitoNossoNumero & "0" & Zeros(carteira, 3)
                Case Else
                    Throw New Exception("Banco " & Codigo & " não implementado.")
            End Select

            Dim fator As String = FatorVencimento(boleto.DataVencimento).ToString("0000")
            Dim valor As String = Zeros(CLng(Math.Round(boleto.ValorBoleto * 100)).ToString(), 10)
            Dim semDV As String = CodigoTexto & "9" & fator & valor & campoLivre
            Dim dv As String = DigitoCodigoBarras(semDV)
            boleto.CodigoBarra = semDV.Substring(0, 4) & dv & semDV.Substring(4)

            Dim campo1 As String = CodigoTexto & "9" & campoLivre.Substring(0, 5)
            Dim campo2 As String = campoLivre.Substring(5, 10)
            Dim campo3 As String = campoLivre.Substring(15, 10)
            campo1 &= Modulo10(campo1)
            campo2 &= Modulo10(campo2)
            campo3 &= Modulo10(campo3)
            boleto.LinhaDigitavel = campo1.Substring(0, 5) & "." & campo1.Substring(5) & " " &
                campo2.Substring(0, 5) & "." & campo2.Substring(5) & " " &
                campo3.Substring(0, 5) & "." & campo3.Substring(5) & " " & dv & " " & fator & valor
        End Sub

        ''' <summary>Days from 07/10/1997 to the due date; from 22/02/2025 the count starts again at 1000.</summary>
        Friend Shared Function FatorVencimento(vencimento As DateTime) As Integer
            Dim fator As Integer = CInt((vencimento.Date - New DateTime(1997, 10, 7)).TotalDays)
            If fator > 9999 Then fator = ((fator - 10000) Mod 9000) + 1000
            Return fator
        End Function

        Friend Shared Function SóDígitos(texto As String) As String
            Return New String(If(texto, "").Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

        Friend Shared Function Zeros(texto As String, tamanho As Integer) As String
            Return Right(texto.PadLeft(tamanho, "0"c), tamanho)
        End Function

        ''' <summary>Módulo 10: weights 2 and 1 from the right, the digits of each product added.</summary>
        Friend Shared Function Modulo10(número As String) As Integer
            Dim soma As Integer = 0, peso As Integer = 2
            For i As Integer = número.Length - 1 To 0 Step -1
                Dim p As Integer = (AscW(número(i)) - 48) * peso
                soma += p \ 10 + p Mod 10
                peso = If(peso = 2, 1, 2)
            Next
            Return (10 - soma Mod 10) Mod 10
        End Function

        ''' <summary>The sum of the digits weighted from the right by 2 up to peso máximo, then 2 again.</summary>
        Private Shared Function SomaModulo11(número As String, pesoMáximo As Integer) As Integer
            Dim soma As Integer = 0, peso As Integer = 2
            For i As Integer = número.Length - 1 To 0 Step -1
                soma += (AscW(número(i)) - 48) * peso
                peso = If(peso = pesoMáximo, 2, peso + 1)
            Next
            Return soma
        End Function

        ''' <summary>The barcode's general digit: módulo 11, weights 2 to 9; 0, 10 and 11 give 1.</summary>
        Private Shared Function DigitoCodigoBarras(número As String) As String
            Dim d As Integer = 11 - SomaModulo11(número, 9) Mod 11
            Return If(d = 0 OrElse d > 9, "1", d.ToString())
        End Function

        ''' <summary>Bradesco: módulo 11, weights 2 to 7 over carteira and nosso número; remainder 1 gives P.</summary>
        Private Shared Function DigitoBradesco(número As String) As String
            Dim resto As Integer = SomaModulo11(número, 7) Mod 11
            If resto = 0 Then Return "0"
            If resto = 1 Then Return "P"
            Return (11 - resto).ToString()
        End Function

        ''' <summary>Banco do Brasil: módulo 11, weights 9 to 2 from the right; the remainder is the digit, 10 gives X.</summary>
        Private Shared Function DigitoBancoBrasil(número As String) As String
            Dim soma As Integer = 0, peso As Integer = 9
            For i As Integer = número.Length - 1 To 0 Step -1
                soma += (AscW(número(i)) - 48) * peso
                peso = If(peso = 2, 9, peso - 1)
            Next
            Dim resto As Integer = soma Mod 11
            Return If(resto = 10, "X", resto.ToString())
        End Function

        ''' <summary>Caixa: módulo 11, weights 2 to 9; a result above 9 gives 0.</summary>
        Private Shared Function DigitoCaixa(número As String) As String
            Dim d As Integer = 11 - SomaModulo11(número, 9) Mod 11
            Return If(d > 9, "0", d.ToString())
        End Function

        ''' <summary>Santander: módulo 11, weights 2 to 9; remainder 0 or 1 gives 0, remainder 10 gives 1.</summary>
        Private Shared Function DigitoSantander(número As String) As String
            Dim resto As Integer = SomaModulo11(número, 9) Mod 11
            If resto = 0 OrElse resto = 1 Then Return "0"
            If resto = 10 Then Return "1"
            Return (11 - resto).ToString()
        End Function
    End Class

End Namespace
