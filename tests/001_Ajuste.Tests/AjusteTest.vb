' Tests the product lookup that FrmAjuste opens from its search button, each fact starting from a
' freshly created company database. Abrir rebuilds the data and shows FrmAjuste. Procurar hooks
' Caixas.AoAbrir so that, once btProcurar opens the lookup, a fact's action sets filters on it,
' the codes in its grid are collected and the lookup is closed. Each fact then compares those
' codes, the line list, or the code handed back to FrmAjuste.
Imports Xunit
Imports Ajuste

''' <summary>
''' The Serial collection keeps xUnit from running these facts in parallel with others of the
''' collection. That matters because they share the databases Dados.Criar rebuilds and the messages
''' kept in Caixas.
''' </summary>
<Collection("Serial")>
Public Class AjusteTest

    ''' <summary>
    ''' A shared constructor runs once, before the class is first used, so the folder is set before
    ''' any fact's Abrir.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As FrmAjuste
        Dados.Criar()
        ' Inserted in this order, the two lines get the numbers the products below use: 1 for
        ' FERRAGENS and 2 for ELETRICA.
        Dados.Consultar("emp01.mdb", "insert into linha (linha_descricao) values ('FERRAGENS'), ('ELETRICA')")
        ' P1 (FERRAGENS, 10 before) and P2 (ELETRICA, 0 before) share the reference PARAF-10 and a
        ' description starting with PARAF. P3 (ELETRICA, 5 before) differs in both, so each filter
        ' below leaves a different code.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_linha, estoque_anterior, entradas, saídas, estoque_referência, estoque_tabela) values " &
                        "('P1', 'PARAFUSO', 1, 10, 0, 0, 'PARAF-10', 2.5), ('P2', 'PARAFUSO ZINCADO', 2, 0, 0, 0, 'PARAF-10', 3), ('P3', 'FIO', 2, 5, 0, 0, 'X', 1)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of FrmAjuste)()
        f.Show()
        Return f
    End Function

    ''' <summary>Opens the lookup from the start, runs acao on it, and returns the codes the grid listed.</summary>
    Private Function Procurar(f As FrmAjuste, acao As Action(Of procuraprodutos)) As List(Of String)
        Dim codigos As New List(Of String)
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is procuraprodutos Then
                                 Dim p = DirectCast(c, procuraprodutos)
                                 acao(p)
                                 ' A lookup whose grid was never bound adds no codes, so an action
                                 ' that never searches yields an empty list.
                                 If p.DataGridViewProcuraProduto.DataSource IsNot Nothing Then
                                     ' Column 0 is read as the product code, the value the facts
                                     ' compare with P1, P2 or P3.
                                     codigos.AddRange(p.DataGridViewProcuraProduto.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                                 End If
                                 ' This closes the lookup when the action left it open, after its
                                 ' grid has been read. A lookup the action already closed, for
                                 ' example by a double click, is left alone.
                                 If p.Visible Then p.Close()
                             End If
                         End Sub
        f.btProcurar.PerformClick()
        ' Disposing the instance Partes.Formulário hands out means a second Procurar in the same
        ' fact gets a new lookup.
        Partes.Formulário(Of procuraprodutos)().Dispose()
        Return codigos
    End Function

    <Fact>
    Public Sub EncheAsListasDeFiltro()
        Dim f = Abrir()
        Dim itens As New List(Of String)
        Procurar(f, Sub(p) itens.AddRange(p.txtLinha.Items.Cast(Of Object).Select(Function(i) CStr(i))))
        ' The list holds an empty entry first, then the line names in alphabetical order rather
        ' than insertion order, since FERRAGENS was inserted first.
        Assert.Equal({"", "ELETRICA", "FERRAGENS"}, itens)
        Assert.Empty(Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ProcuraPelaLinhaEDescrição()
        Dim f = Abrir()
        Dim codigos = Procurar(f, Sub(p)
                                      p.txtLinha.Text = "ELETRICA"
                                      p.txtProcurarPor.Text = "paraf"
                                      ' Character 13 (Enter) sent to the text box's KeyPress
                                      ' handler runs the search without the button. The lower-case
                                      ' "paraf" still finds P2, and ELETRICA drops P1.
                                      Partes.Chamar(p, "txtProcurarPor_KeyPress", p.txtProcurarPor, New KeyPressEventArgs(ChrW(13)))
                                  End Sub)
        Assert.Equal({"P2"}, codigos)
        f.Close()
    End Sub

    <Fact>
    Public Sub FiltrosValemTambémComReferênciaEEstoqueZero()
        Dim f = Abrir()
        Dim codigos = Procurar(f, Sub(p)
                                      p.txtLinha.Text = "FERRAGENS"
                                      p.txtProcurarPor.Text = "PARAF"
                                      ' With the reference/barcode box checked, PARAF matches the
                                      ' reference PARAF-10 of P1 and P2, and the FERRAGENS line
                                      ' leaves only P1.
                                      p.CheckProcurarREFCodBarras.Checked = True
                                      p.btProcurar.PerformClick()
                                  End Sub)
        Assert.Equal({"P1"}, codigos)
        ' This is a new lookup with no line chosen. "paraf" matches P1 and P2, and hiding zero
        ' stock drops P2, whose starting stock, entries and exits are all 0.
        codigos = Procurar(f, Sub(p)
                                  p.txtProcurarPor.Text = "paraf"
                                  p.CheckNaoListarZero.Checked = True
                                  p.btProcurar.PerformClick()
                              End Sub)
        Assert.Equal({"P1"}, codigos)
        f.Close()
    End Sub

    <Fact>
    Public Sub LinhaExcluídaDepoisDeAbertaNãoQuebraAPesquisa()
        Dim f = Abrir()
        Dim erro As Exception = Nothing
        Dim codigos = Procurar(f, Sub(p)
                                      ' The line is deleted after the lookup filled its list, so
                                      ' the combo still offers FERRAGENS but no line row matches
                                      ' it any more.
                                      Dados.Consultar("emp01.mdb", "delete from linha where linha_descricao='FERRAGENS'")
                                      p.txtLinha.Text = "FERRAGENS"
                                      Try : p.btProcurar.PerformClick() : Catch ex As Exception : erro = ex : End Try
                                  End Sub)
        Assert.Null(erro)
        Assert.Empty(codigos)
        Assert.Empty(Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ProcuraPeloCódigoDeBarras()
        Dim f = Abrir()
        ' Only P3 gets a barcode, and the search text below is a part of it, so the checked box
        ' matches a partial barcode.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_codbarras='7891234567895' where estoque_codigo='P3'")
        Dim codigos = Procurar(f, Sub(p)
                                      p.txtProcurarPor.Text = "7891234"
                                      p.CheckProcurarREFCodBarras.Checked = True
                                      p.btProcurar.PerformClick()
                                  End Sub)
        Assert.Equal({"P3"}, codigos)
        f.Close()
    End Sub

    <Fact>
    Public Sub DevolveOCódigoEscolhido()
        Dim f = Abrir()
        Procurar(f, Sub(p)
                        p.txtProcurarPor.Text = "FIO"
                        p.btProcurar.PerformClick()
                        ' The private double-click handler, called while the grid holds only P3,
                        ' is expected to put that code into FrmAjuste's txtCodigo.
                        Partes.Chamar(p, "DataGridViewProcuraProduto_DoubleClick")
                    End Sub)
        Assert.Equal("P3", f.txtCodigo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub F5LimpaAPesquisa()
        Dim f = Abrir()
        Dim linha As String = Nothing
        Dim codigos = Procurar(f, Sub(p)
                                      p.txtLinha.Text = "FERRAGENS"
                                      p.btProcurar.PerformClick()
                                      ' F5 goes to the form's KeyDown handler. The line box is
                                      ' read inside the action, before Procurar closes the lookup.
                                      Partes.Chamar(p, "procuraprodutos_KeyDown", p, New KeyEventArgs(Keys.F5))
                                      linha = p.txtLinha.Text
                                  End Sub)
        Assert.Equal("", linha)
        Assert.Empty(codigos)
        f.Close()
    End Sub
End Class
