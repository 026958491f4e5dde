' Tests the return-file screen, which reads bank return files, shows each title in dgvbaixamento
' and posts the payments to the receivables table. The constructor seeds three titles, one to be
' found by its number and two carrying bank numbers, plus occurrence descriptions per bank code,
' and deletes Retorno so each test sees the form create it again. Linha builds fixed-width lines,
' 400 characters wide for CNAB 400 and 240 for CNAB 240, and Abrir writes them into Retorno and
' loads them through the file dialog, so Tela has to run before Abrir.
Imports System.IO
Imports TestSupport
Imports Xunit
Imports R = LeituraDeRetornoRemessa

<Collection("Serial")>
Public Class RetornoTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        If Directory.Exists(Dados.Pasta & "Retorno") Then Directory.Delete(Dados.Pasta & "Retorno", True)
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (10, 'ALFA LTDA')")
        ' 01234567 has no bank number, 00000055 has 000000000777, and 00000009 has 0000000000888,
        ' which the CNAB 240 files carry.
        For Each t In {({"01234567", ""}), ({"00000055", "000000000777"}), ({"00000009", "0000000000888"})}
            Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento, obs, numbanco) values (?, 10, 1, '01/03/2024', 150, '10/03/2024', 'BOLETO', ?)", t(0), t(1))
        Next
        ' Each occurrence code is paired with a bank code (341, 237, 33 or 77) that matches the
        ' three-digit code the files carry.
        For Each o In {({"06", 341, "LIQUIDACAO NORMAL"}), ({"03", 237, "ENTRADA REJEITADA"}), ({"06", 33, "LIQUIDACAO"}), ({"06", 77, "PAGO"})}
            Dados.Consultar("bancos.mdb", "insert into ocorrencias (ocorrenciaCod, bancosCod, ocorrenciaDesc) values (?, ?, ?)", o(0), o(1), o(2))
        Next
        Caixas.Responder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is copied before any disposal changes Application.OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ' The form as the program starts it (its default instance), after its Load.
    Private Shared Function Tela() As R.frmRetorno
        Dim f = Partes.Formulário(Of R.frmRetorno)()
        f.Show()
        Return f
    End Function

    ' A line of a return file: each text at its 1-based position, blanks elsewhere.
    Private Shared Function Linha(largura As Integer, ParamArray campos() As Object) As String
        ' Worked example: Linha(400, 1, "1", 38, "1234567") starts from 400 blanks, puts "1" at
        ' index 0 and the seven digits at indices 37 to 43, because positions are 1-based.
        Dim l = New String(" "c, largura).ToCharArray()
        ' campos alternates position and text, so the loop steps by two. A text that runs past
        ' largura makes CopyTo throw.
        For i = 0 To campos.Length - 1 Step 2
            CStr(campos(i + 1)).CopyTo(0, l, CInt(campos(i)) - 1, CStr(campos(i + 1)).Length)
        Next
        Return New String(l)
    End Function

    ' Writes the file in Retorno\ and opens it through the form's file dialog.
    Private Shared Sub Abrir(f As R.frmRetorno, nome As String, ParamArray linhas() As String)
        ' Every line, the last one included, ends with CRLF.
        File.WriteAllText(Dados.Pasta & "Retorno/" & nome, String.Join(vbCrLf, linhas) & vbCrLf)
        Caixas.AoAbrir = Sub(d)
                             If d Is f Then Return
                             ' A bare name works because the file sits in Retorno.
                             ' BaixaArquivoDeOutraPasta types a full path instead.
                             d.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "Nome Arquivo").Text = nome
                             d.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                         End Sub
        f.btnProcurar.PerformClick()
    End Sub

    Private Shared Sub Itaú(f As R.frmRetorno)
        ' Bank code 341 sits at 77 of the header, and "9" starts the trailer. The detail puts the
        ' title at 38, the bank number at 86, occurrence 06 and its six-digit date at 109, and
        ' amounts at 153, 254, 267 and 280 with two implied decimals, so 0000000000250 reads as
        ' 2,50.
        Abrir(f, "itau.ret", Linha(400, 1, "02RETORNO01COBRANCA", 77, "341BANCO ITAU SA"),
              Linha(400, 1, "1", 38, "1234567", 86, "00012345", 108, "I", 109, "06150324", 147, "100324", 153, "0000000015000",
                    254, "0000000015000", 267, "0000000000250", 280, "0000000000000", 296, "150324", 319, "00", 325, "ALFA LTDA"),
              Linha(400, 1, "9"))
    End Sub

    Private Shared Function Célula(f As R.frmRetorno, linha As Integer, coluna As Integer) As String
        Return CStr(f.dgvbaixamento.Rows(linha).Cells(coluna).Value).Trim
    End Function

    <Fact>
    Public Sub AbreNoBancoDaEmpresa()
        Tela()
        Assert.Empty(Caixas.Textos)
        Assert.Contains("emp01.mdb", CStr(Partes.Membro(GetType(R.ModuloRetorno), "ConnectionString")))
        Assert.True(Directory.Exists(Dados.Pasta & "Retorno/Processados"))
    End Sub

    <Fact>
    Public Sub RetornoItaúMostraOsTítulos()
        Dim f = Tela()
        Itaú(f)
        Assert.Equal("Retorno (Itau)", f.Text)
        Assert.Equal(1, f.dgvbaixamento.Rows.Count)
        ' A title of 7 digits is padded to 8, as the receivables are numbered.
        Assert.Equal("ALFA LTDA|01234567|00012345|15/03/2024|150,00|150,00|2,50|0,00|06", String.Join("|", Enumerable.Range(0, 9).Select(Function(c) Célula(f, 0, c))))
        ' Column 9 shows the bancos.mdb text for occurrence 06 of bank 341.
        Assert.StartsWith("LIQUIDACAO NORMAL", Célula(f, 0, 9))
        ' The total paid is the 150,00 alone, without the 2,50 in column 6.
        Assert.Equal("150,00", f.lblTotalPago.Text.Trim)
    End Sub

    <Fact>
    Public Sub BaixaOsPagamentosEGuardaOArquivo()
        Dim f = Tela()
        Itaú(f)
        f.btnBaixar.PerformClick()
        ' 152,50 is the 150,00 paid plus the 2,50 read at 267, and valorpago receives the same
        ' sum.
        Assert.Contains("Operação Concluída, Foram Processados : 1 Registros, no Valor de R$ 152,50", f.txtOcorrencias.Text)
        Assert.Equal(#3/15/2024#, CDate(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='01234567'")))
        Assert.Equal(152.5, CDbl(Dados.Consultar("emp01.mdb", "select valorpago from recebimento where numerotitulo='01234567'")))
        ' The bank number from the file fills the empty numbanco, and the old obs is kept after "
        ' - ".
        Assert.Equal("00012345", Dados.Consultar("emp01.mdb", "select numbanco from recebimento where numerotitulo='01234567'"))
        Assert.EndsWith(" - BOLETO", CStr(Dados.Consultar("emp01.mdb", "select obs from recebimento where numerotitulo='01234567'")))
        ' After posting, the file has left Retorno and is found in Retorno\Processados.
        Assert.True(File.Exists(Dados.Pasta & "Retorno/Processados/itau.ret"))
        Assert.False(File.Exists(Dados.Pasta & "Retorno/itau.ret"))
    End Sub

    <Fact>
    Public Sub LimparEsvaziaATela()
        Dim f = Tela()
        Itaú(f)
        f.bntLimpar.PerformClick()
        Assert.Equal(0, f.dgvbaixamento.Rows.Count)
        Assert.Equal("", f.txtCaminho.Text)
        ' Clearing also restores the bare caption without the bank name.
        Assert.Equal("Retorno", f.Text)
    End Sub

    <Fact>
    Public Sub RejeiçãoBradescoDestacadaEAnotada()
        Dim f = Tela()
        ' Occurrence 03 at 109 maps to ENTRADA REJEITADA for bank 237, and reason code 24 at 319
        ' adds its own text to column 9.
        Abrir(f, "bradesco.ret", Linha(400, 1, "02RETORNO01COBRANCA", 77, "237BRADESCO"),
              Linha(400, 1, "1", 38, "55", 109, "03150324", 135, "000000000777", 147, "100324", 153, "0000000015000",
                    254, "0000000000000", 267, "0000000000000", 280, "0000000000000", 319, "24"),
              Linha(400, 1, "9"))
        Assert.Contains("Existem Titulos Rejeitados!" & vbCrLf & "Verifique Os Titulos Destacados", Caixas.Textos)
        Assert.Equal(Color.Red, f.dgvbaixamento.Rows(0).DefaultCellStyle.ForeColor)
        Assert.Contains("ENTRADA REJEITADA - ", Célula(f, 0, 9))
        Assert.Contains("Data de emissão inválida", Célula(f, 0, 9))
        ' Posting a rejected title writes "Rejeitado" into obs and leaves pagamento null.
        f.btnBaixar.PerformClick()
        Assert.Contains("Rejeitado", CStr(Dados.Consultar("emp01.mdb", "select obs from recebimento where numerotitulo='00000055'")))
        Assert.IsType(Of DBNull)(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='00000055'"))
    End Sub

    ' CNAB 240: the title without a number is found by its bank number.
    <Fact>
    Public Sub RetornoSantanderPeloNúmeroDoBanco()
        Dim f = Tela()
        ' Header, batch header, then segments T and U of one title. 033 at the start selects the
        ' layout, and segment U packs two dates at 138, of which column 11 shows the second.
        Abrir(f, "santander.ret", Linha(240, 1, "03300000", 143, "2"), Linha(240, 1, "03300011"),
              Linha(240, 1, "0330001300001", 14, "T", 16, "06", 41, "0000000000888", 70, "10032024", 78, "000000000015000", 144, "BETA SA"),
              Linha(240, 1, "0330001300002", 14, "U", 18, "000000000000000", 78, "000000000015000", 123, "000000000000000", 138, "1503202416032024"))
        Assert.Equal("Retorno (Santander)", f.Text)
        ' Column 1 shows 00000009, the title whose numbanco matches 0000000000888 read at 41.
        Assert.Equal("BETA SA|00000009|0000000000888|15/03/2024", String.Join("|", Enumerable.Range(0, 4).Select(Function(c) Célula(f, 0, c))))
        Assert.Equal("16/03/2024", Célula(f, 0, 11))
    End Sub

    ' A return file picked from another folder is posted and then moved to Retorno\Processados.
    <Fact>
    Public Sub BaixaArquivoDeOutraPasta()
        Dim f = Tela()
        Itaú(f)
        Directory.CreateDirectory(Dados.Pasta & "Retorno/Banco")
        ' Moving the file out of Retorno forces the dialog to pick it by full path.
        File.Move(Dados.Pasta & "Retorno/itau.ret", Dados.Pasta & "Retorno/Banco/itau.ret")
        Caixas.AoAbrir = Sub(d)
                             If d Is f Then Return
                             d.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "Nome Arquivo").Text = Dados.Pasta & "Retorno/Banco/itau.ret"
                             d.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                         End Sub
        f.btnProcurar.PerformClick()
        f.btnBaixar.PerformClick()
        Assert.Contains("Operação Concluída, Foram Processados : 1 Registros, no Valor de R$ 152,50", f.txtOcorrencias.Text)
        ' No message starting with "Erro" may appear: the move to Processados has to work from
        ' another folder too.
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
        Assert.True(File.Exists(Dados.Pasta & "Retorno/Processados/itau.ret"))
        Assert.False(File.Exists(Dados.Pasta & "Retorno/Banco/itau.ret"))
    End Sub

    ' CNAB 240 without a credit date: the payment is posted on the occurrence date.
    <Fact>
    Public Sub RetornoSantanderSemDataDeCrédito()
        Dim f = Tela()
        Abrir(f, "santander.ret", Linha(240, 1, "03300000", 143, "2"), Linha(240, 1, "03300011"),
              Linha(240, 1, "0330001300001", 14, "T", 16, "06", 41, "0000000000888", 70, "10032024", 78, "000000000015000", 144, "BETA SA"),
              Linha(240, 1, "0330001300002", 14, "U", 18, "000000000000000", 78, "000000000015000", 123, "000000000000000", 138, "15032024"))
        Assert.Equal("15/03/2024", Célula(f, 0, 11))
        f.btnBaixar.PerformClick()
        Assert.Contains("Operação Concluída, Foram Processados : 1 Registros, no Valor de R$ 150,00", f.txtOcorrencias.Text)
        Assert.Equal(#3/15/2024#, CDate(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='00000009'")))
    End Sub

    <Fact>
    Public Sub RetornoInterSóDaPrópriaEmpresa()
        ' Gives the company a CGC, so the CNPJ at position 19 of the file's second line can be
        ' compared with it.
        Dados.Consultar("empresa.mdb", "update empresa set cgc='11222333000181' where código='1'")
        Dim f = Tela()
        Dim inter = Function(cnpj As String) {Linha(240, 1, "07700000"), Linha(240, 1, "07700011", 19, cnpj),
              Linha(240, 1, "0770001300001", 16, "06", 41, "0000000000888", 70, "10032024", 78, "000000000015000", 144, "BETA SA", 175, "59"),
              Linha(240, 1, "0770001300002", 18, "000000000000000", 78, "000000000015000", 123, "000000000000000", 138, "1503202416032024")}
        ' A file for another CNPJ is refused with a message and leaves the grid empty.
        Abrir(f, "outra.ret", inter("99888777000166"))
        Assert.Contains("Arquivo não pertence a esta empresa: 99888777000166", Caixas.Textos)
        Assert.Equal(0, f.dgvbaixamento.Rows.Count)
        ' The matching CNPJ is accepted: code 077 sets the caption, and occurrence 06 for bank 77
        ' reads PAGO.
        Abrir(f, "inter.ret", inter("11222333000181"))
        Assert.Equal("Retorno (Banco Inter)", f.Text)
        Assert.Equal("00000009", Célula(f, 0, 1))
        Assert.StartsWith("PAGO", Célula(f, 0, 9))
    End Sub
End Class
