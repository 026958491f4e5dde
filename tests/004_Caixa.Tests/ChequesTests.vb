Imports Xunit
Imports Caixa
Imports TestSupport

Partial Public Class CaixaTests

    ''' <summary>Order 7 (20,00), the payment method Cheque (third row of the receipt grid) and the term 30/60.</summary>
    Private Shared Sub PedidoEmCheque()
        Dados.Consultar("emp01.mdb", "insert into formapagto (descriçãopagto, valor, cupom, tipo) values ('Cheque', 0, '02', 'CHE')")
        Dados.Consultar("emp01.mdb", "insert into condições (descrição, prazo1, prazo2) values ('30/60', '30', '60')")
        Pedido(7, 2)
    End Sub

    ''' <summary>Double click on the receipt grid's Cheque row: the cheque's value box.</summary>
    Private Shared Sub DuploCliqueEmCheque(r As TelaRecebimento)
        r.DataGridViewTelaRecebimento.CurrentCell = r.DataGridViewTelaRecebimento.Rows(2).Cells(0)
        r.DataGridViewTelaRecebimento_cellDoubleClick(Nothing, Nothing)
    End Sub

    ''' <summary>An order paid by two cheques: Parcelar ?, term 30/60, Enter on the first note copies bank and agency to
    ''' the second cheque, Confirma closes both boxes; then Confirmar records each cheque in caixa.</summary>
    <Fact>
    Public Sub ReceberEmDoisChequesGravaCadaChequeNoCaixa()
        PedidoEmCheque()
        Dim f = Abrir()
        Dim abertas As New List(Of Form), habilitada As Boolean, recebido As String = Nothing, confirmar As Boolean
        Dim vigia As New Timer With {.Interval = 3000}, presas As Integer
        ' A box left open after Confirma is ended here (and counted) so that the test fails instead of waiting on it.
        AddHandler vigia.Tick, Sub()
                                   vigia.Stop()
                                   For Each a As Form In abertas.Where(Function(x) x.Visible).ToList()
                                       presas += 1
                                       a.DialogResult = DialogResult.Cancel
                                   Next
                               End Sub
        Caixas.AoAbrir =
            Sub(t)
                If TypeOf t Is TelaRecebimento Then
                    Dim r = CType(t, TelaRecebimento)
                    DuploCliqueEmCheque(r)
                    habilitada = r.Enabled : recebido = r.txtRecebido.Text : confirmar = r.cmdConfirmarPagamento.Enabled
                    r.cmdConfirmarPagamento.PerformClick()
                ElseIf TypeOf t Is frmTelaValorCheque Then
                    abertas.Add(t)
                    CType(t, frmTelaValorCheque).cmdParcelasChe.PerformClick()
                ElseIf TypeOf t Is Cheque Then
                    abertas.Add(t)
                    Dim c = CType(t, Cheque)
                    c.CmbCondições.SelectedIndex = 0
                    c.TxtBanco1.Text = "001" : c.TxtNumCh1.Text = "100" : c.TxtAgência1.Text = "1234" : c.TxtCCorrente1.Text = "55667"
                    c.TxtChObs1.Text = "cheque um"
                    Partes.Chamar(c, "Cheque_Campo_KeyDown", c.TxtChObs1, New KeyEventArgs(Keys.Enter))
                    c.TxtChObs2.Text = "cheque dois"
                    c.BtnChConfirma.PerformClick()
                    vigia.Start()
                End If
            End Sub
        f.BtnReceber.PerformClick()
        vigia.Dispose()
        Assert.Equal(2, abertas.Count)
        Assert.Equal(0, presas)
        Assert.DoesNotContain(abertas, Function(c) c.Visible)
        Assert.True(habilitada)
        Assert.Equal("20,00", recebido)
        Assert.True(confirmar)
        Dim sql As String = "select count(*) from caixa where recebimento='Cheque' and documento='7' and valor=10 and vencto=? and banco='001' and agência='1234' and obs=?"
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", sql, Today.AddDays(30), "cheque um")))
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", sql, Today.AddDays(60), "cheque dois")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
    End Sub

    ''' <summary>The cheque form left with Sair gives no cheque to record: the cheque confirmed on the value box is one
    ''' entry of the whole amount.</summary>
    <Fact>
    Public Sub ChequeSemParcelarÉUmLançamento()
        PedidoEmCheque()
        Dim f = Abrir()
        Caixas.AoAbrir =
            Sub(t)
                If TypeOf t Is TelaRecebimento Then
                    DuploCliqueEmCheque(CType(t, TelaRecebimento))
                    CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
                ElseIf TypeOf t Is frmTelaValorCheque Then
                    CType(t, frmTelaValorCheque).cmdParcelasChe.PerformClick()
                    CType(t, frmTelaValorCheque).cmdConfirmarPagCHE.PerformClick()
                ElseIf TypeOf t Is Cheque Then
                    CType(t, Cheque).CmbCondições.SelectedIndex = 0
                    CType(t, Cheque).BtnChSair.PerformClick()
                End If
            End Sub
        f.BtnReceber.PerformClick()
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='7' and recebimento='Cheque'")))
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
        Assert.Empty(Caixas.Textos)
    End Sub

    ''' <summary>20,00 in three cheques (term 30/60/90): the first cheque takes the cent the rounding leaves, so the
    ''' cheques recorded in caixa add up to the order.</summary>
    <Fact>
    Public Sub TrêsChequesSomamOValorDoPedido()
        Dados.Consultar("emp01.mdb", "insert into formapagto (descriçãopagto, valor, cupom, tipo) values ('Cheque', 0, '02', 'CHE')")
        Dados.Consultar("emp01.mdb", "insert into condições (descrição, prazo1, prazo2, prazo3) values ('30/60/90', '30', '60', '90')")
        Pedido(7, 2)
        Dim f = Abrir()
        Caixas.AoAbrir =
            Sub(t)
                If TypeOf t Is TelaRecebimento Then
                    DuploCliqueEmCheque(CType(t, TelaRecebimento))
                    CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
                ElseIf TypeOf t Is frmTelaValorCheque Then
                    CType(t, frmTelaValorCheque).cmdParcelasChe.PerformClick()
                ElseIf TypeOf t Is Cheque Then
                    Dim c = CType(t, Cheque)
                    c.CmbCondições.SelectedIndex = 0
                    c.TxtBanco1.Text = "001" : c.TxtNumCh1.Text = "100" : c.TxtAgência1.Text = "1234" : c.TxtCCorrente1.Text = "55667"
                    c.BtnChConfirma.PerformClick()
                End If
            End Sub
        f.BtnReceber.PerformClick()
        Assert.Equal(3, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7' and recebimento='Cheque'")))
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from caixa where documento='7'")))
    End Sub

End Class
