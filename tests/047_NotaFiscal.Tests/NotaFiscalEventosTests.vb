Imports TestSupport
Imports Xunit

' The invoice form's handlers (reference tab, purpose, payment form, skipped numbers) and the first payment condition.
Partial Public Class NotaFiscalTests

    Private Const ChaveRef As String = "35141211222333000181550010000000011000000017"

    ' Nota Referência tab: the type enables the key fields, Incluir lists the typed NF-e, a double click brings it
    ' back into the fields and Alterar writes the change over that FaturaRef row.
    <Fact>
    Public Sub NotaReferenciaDigitadaAlteradaEListada()
        Dim f = Tela()
        C(Of TabControl)(f, "TabControl2").SelectedTab = C(Of TabPage)(f, "NotaReferência")
        Dim chave = C(Of TextBox)(f, "TxtChaveRef"), estado = C(Of TextBox)(f, "TxtEstadoRef")
        Assert.False(chave.Enabled)
        C(Of ComboBox)(f, "cboTipoNotaRef").SelectedItem = "NFe"
        Assert.True(chave.Enabled AndAlso estado.Enabled AndAlso C(Of TextBox)(f, "TxtCNPJRef").Enabled)
        Assert.False(C(Of TextBox)(f, "TxtNúmeroECF").Enabled)
        chave.Text = ChaveRef
        estado.Text = "SP"
        C(Of TextBox)(f, "TxtCNPJRef").Text = "11222333000181"
        C(Of Button)(f, "Button3").PerformClick()
        C(Of Button)(f, "Button19").PerformClick()
        Dim grade = C(Of DataGridView)(f, "DataGridViewNFeRef")
        grade.CurrentCell = grade.Rows(0).Cells(1)
        Partes.Chamar(grade, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        Assert.Equal(ChaveRef, chave.Text)
        Assert.Equal("11222333000181", C(Of TextBox)(f, "TxtCNPJRef").Text)
        estado.Text = "RJ"
        C(Of Button)(f, "Button12").PerformClick()
        Dim número = C(Of TextBox)(f, "NúmeroDaNota").Text
        Assert.Equal("RJ", Dados.Consultar("emp01.mdb", "select estado from faturaref where número=? and chave=?", número, ChaveRef))
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from faturaref where número=?", número)))
        Assert.Equal("RJ", grade.Rows(0).Cells("UF").Value.ToString)
        f.Dispose()
    End Sub

    ' A credit note paid by card: the purpose's type, the card company and the authorisation reach fatura.
    <Fact>
    Public Sub NotaDeCreditoPagaComCartao()
        Pedido()
        Dim f = AbrirPedido100()
        Caixas.Esperar()
        C(Of ComboBox)(f, "comboFinalidade").Text = "5 - Nota de crédito"
        C(Of ComboBox)(f, "ComboTipoNfCrédito").Text = "02 - Apropriação crédito presumido"
        C(Of ComboBox)(f, "ComboFormaPagto").Text = "03 - Cartão de Crédito"
        C(Of ComboBox)(f, "ComboCredenciadora").Text = "01 - Visa"
        C(Of TextBox)(f, "TextAutorização").Text = "778899"
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Dim número = "00000001"
        Assert.Equal("02", Dados.Consultar("emp01.mdb", "select TpNFCredito from fatura where número=?", número))
        Assert.Equal("01", Dados.Consultar("emp01.mdb", "select Credenciadora from fatura where número=?", número))
        Assert.Equal("778899", Dados.Consultar("emp01.mdb", "select Autorização from fatura where número=?", número))
        f.Dispose()
    End Sub

    ' Credit (5) and debit (6) notes list their own types; another purpose clears and disables the type. Only the card
    ' forms (03, 04) keep the card company and the authorisation.
    <Fact>
    Public Sub FinalidadeEFormaDePagamentoHabilitamSeusCampos()
        Dim f = Tela()
        Dim finalidade = C(Of ComboBox)(f, "comboFinalidade"), tipo = C(Of ComboBox)(f, "ComboTipoNfCrédito")
        finalidade.Text = "6 - Nota de débito"
        Assert.True(tipo.Enabled)
        Assert.Contains("04 - Multa e juros", tipo.Items.Cast(Of String))
        finalidade.Text = "5 - Nota de crédito"
        Assert.Contains("06 - Estorno de crédito indevido", tipo.Items.Cast(Of String))
        Assert.DoesNotContain("04 - Multa e juros", tipo.Items.Cast(Of String))
        tipo.SelectedIndex = 0
        finalidade.Text = "1 - Normal"
        Assert.False(tipo.Enabled)
        Assert.Equal("", tipo.Text)

        Dim forma = C(Of ComboBox)(f, "ComboFormaPagto"), credenciadora = C(Of ComboBox)(f, "ComboCredenciadora")
        Dim autorização = C(Of TextBox)(f, "TextAutorização")
        forma.Text = "04 - Cartão de Débito"
        Assert.True(credenciadora.Enabled AndAlso autorização.Enabled)
        credenciadora.SelectedIndex = 0
        autorização.Text = "123"
        forma.Text = "01 - Dinheiro"
        Assert.False(credenciadora.Enabled OrElse autorização.Enabled)
        Assert.Equal(-1, credenciadora.SelectedIndex)
        Assert.Equal("", autorização.Text)
        f.Dispose()
    End Sub

    ' A double click on an item of the grid shows it on the Item tab.
    <Fact>
    Public Sub ItemAbertoNaGrade()
        Pedido()
        Dim f = AbrirPedido100()
        Caixas.Esperar()
        Dim grade = C(Of DataGridView)(f, "DataGridView1")
        grade.CurrentCell = grade.Rows(1).Cells(1)
        Partes.Chamar(grade, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 1))
        Assert.Equal("Item", C(Of TabControl)(f, "TabControl2").SelectedTab.Name)
        Assert.Equal("P2", C(Of TextBox)(f, "ItemCodPro").Text)
        f.Dispose()
    End Sub

    ' Verificar Notas Puladas (Button17): the gaps of the chosen model's sequence; NFC-e numbers count apart.
    <Fact>
    Public Sub NotasPuladasDoModelo()
        Pedido()
        For Each n In {"00000001", "00000002", "00000005"}
            Fatura(n)
        Next
        Dados.Consultar("emp01.mdb", "insert into fatura (número, natureza, flag) values ('00000003', 'NFC-e', '0')")
        Dim f = Tela()
        Caixas.Textos.Clear()
        C(Of Button)(f, "Button17").PerformClick()
        Caixas.Esperar()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Notas Puladas:") AndAlso t.Contains("00000003") AndAlso t.Contains("00000004") AndAlso Not t.Contains("00000005"))
        Caixas.Textos.Clear()
        C(Of ComboBox)(f, "ComboModelo").Text = "65 - NFC-e"
        C(Of Button)(f, "Button17").PerformClick()
        Caixas.Esperar()
        Assert.Contains("Nenhuma Nota Pulada.", Caixas.Textos)
        f.Dispose()
    End Sub

    ' Closing the window ends the program as Sair does (EncerrarTela's End): this test reruns itself alone in a second
    ' runner, which closes the form and records whether the runner went on after it.
    <Fact>
    Public Sub FecharEncerraOPrograma()
        Dim registro = Dados.Pasta & "fechar.log"
        If Environment.GetEnvironmentVariable("NOTAFISCAL_FECHAR") = "S" Then
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() IO.File.AppendAllText(registro, "fim")
            Tela().Close()
            IO.File.AppendAllText(registro, "aberto")
        Else
            IO.File.Delete(registro)
            Dim info As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ NotaFiscalTests.dll -noshadow -method NotaFiscalTests.NotaFiscalTests.FecharEncerraOPrograma") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Dados.Pasta}
            info.EnvironmentVariables("NOTAFISCAL_FECHAR") = "S"
            Using p As Process = Process.Start(info)
                p.StandardOutput.ReadToEndAsync()
                If Not p.WaitForExit(120000) Then p.Kill()
            End Using
            Assert.Equal("fim", IO.File.ReadAllText(registro))
        End If
    End Sub

    ' The monitor stopped, so no answer comes: DANFE PDF (Button6), e-mail through it (Button7, email=ACBR) and Imprimir
    ' DANFE (Button8) each ask after 30 seconds whether to keep waiting, and No leaves the job.
    <Fact>
    Public Sub MonitorSemRespostaPerguntaSeAguarda()
        Dim g = ComMonitor()
        IO.File.AppendAllText(Dados.Pasta & "estoque.ini", "email=ACBR" & vbCrLf)
        Dados.PararMonitores()
        For Each botão In {"Button6_Click", "Button7_Click", "Button8_Click"}
            Caixas.Textos.Clear()
            Caixas.Respostas.Enqueue(DialogResult.No)
            Partes.Chamar(g, botão, Nothing, EventArgs.Empty)
            Assert.Equal({"O serviço ainda não respondeu. Continuar aguardando?"}, Caixas.Textos)
        Next
    End Sub

    ' The first payment condition (Button31, condições still empty): Gravar saves it.
    <Fact>
    Public Sub PrimeiraCondicao()
        Dim f = Tela()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is Global.NotaFiscal.FrmCondições Then
                                 Partes.Controle(Of TextBox)(x, "TxtDescrição").Text = "28 DIAS"
                                 Partes.Controle(Of TextBox)(x, "TxtPrazo1").Text = "28"
                                 Try
                                     Partes.Controle(Of Button)(x, "Button1").PerformClick()
                                 Finally
                                     x.Close()
                                 End Try
                             End If
                         End Sub
        C(Of Button)(f, "Button31").PerformClick()
        Assert.Equal("28", Dados.Consultar("emp01.mdb", "select prazo1 from condições where descrição='28 DIAS'"))
    End Sub
End Class
