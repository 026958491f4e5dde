' Exercises the supplier form CadFornecedores over one seeded company. Abrir creates suppliers 3,
' 5 and 9, plus three titles of 100,00 and one entry invoice of 250,00, all for supplier 5. Tests
' move through records with the navigation buttons or with LocalizaFornecedor, which also reloads
' the titles and invoices grids. They then read grid cells and labels, which carry comma decimals.
Imports System.IO
Imports Xunit

<Collection("Serial")>
Public Class FornecedoresTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As CadFornecedores
        Dados.Criar()
        For Each codigo In {3, 5, 9}
            Valor("insert into fornecedores (forn_codigo, forn_razao, forn_cgc, forn_cep, forn_situação) values (?, ?, '11.222.333/0001-81', '13015-001', 'N')", codigo, "FORNECEDOR " & codigo)
        Next
        Valor("insert into Documentos (Documento, Descrição) values ('1', 'DUPLICATA')")
        ' Fields are number|due date|payment date: A is past due and unpaid, B is due in the
        ' future, and C was paid on its due date.
        For Each título In {"A|2000-01-10|", "B|2099-01-10|", "C|2000-02-10|2000-02-10"}
            Dim p = título.Split("|"c)
            ' An empty payment field is stored as DBNull, which is how A and B stay unpaid.
            Valor("insert into Pagamento (NumeroTitulo, Tipo, IdFornecedor, Emissao, Valor, Vencimento, Pagamento) values (?, 1, 5, #01/01/2000#, 100, ?, ?)", p(0), CDate(p(1)), If(p(2) = "", CObj(DBNull.Value), CDate(p(2))))
        Next
        Valor("insert into Entradas (Nfiscal, CodFor, Natur, Emissão, Valor) values ('123', 5, '1102', #01/02/2000#, 250)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of CadFornecedores)()
        f.Show()
        Return f
    End Function

    Private Function Valor(sql As String, ParamArray valores() As Object) As Object
        Return Dados.Consultar("emp01.mdb", sql, valores)
    End Function

    Private Function Títulos(f As CadFornecedores) As String
        ' Joins column 0, the title number, in grid order and skips the blank new row.
        Return String.Join(",", f.DataFicha.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
    End Function

    <Fact>
    Public Sub AbreNaEmpresa()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Contains(Dados.Pasta & "emp01.mdb", FornecedoresModulo.ConnectionString.Replace("\", "/"))
        Assert.Equal({"Todos", "À Vencer", "Vencidos", "Pagos"}, f.txtSaldoFicha.Items.Cast(Of String).ToArray())
        f.Close()
    End Sub

    <Fact>
    Public Sub NavegaPelosFornecedores()
        Dim f = Abrir()
        ' The codes are 3, 5 and 9, so Anterior from the last record reaches 5 and Próximo returns
        ' to 9.
        f.BtnÚltimo.PerformClick()
        Assert.Equal("FORNECEDOR 9", f.txtRazaoSocial.Text)
        f.BtnAnterior.PerformClick()
        Assert.Equal("5", f.txtCodigo.Text)
        Assert.Equal("FORNECEDOR 5", f.txtRazaoSocial.Text)
        ' Only the digits are compared, so whatever separators the box shows do not matter.
        Assert.Equal("11222333000181", f.txtCNPJ.Text.Where(AddressOf Char.IsDigit).ToArray())
        ' With forn_situação 'N', the Inativo box is expected to be ticked.
        Assert.True(f.CheckJuridica.Checked AndAlso f.Inativo.Checked)
        f.BtnPróximo.PerformClick()
        Assert.Equal("9", f.txtCodigo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub MostraOsTítulosDoFornecedor()
        Dim f = Abrir()
        f.LocalizaFornecedor(5)
        f.TabControl2.SelectedTab = f.TabFicha
        ' The click handler is called directly, because setting SelectedTab alone is not relied on
        ' to load the titles.
        f.tabcontrol2_click(f.TabControl2, EventArgs.Empty)
        Assert.Equal("A,B,C", Títulos(f))
        ' All three titles, paid C included, add up to 300,00.
        Assert.Equal("300,00", f.LblSaldo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub FiltraOsTítulos()
        Dim f = Abrir()
        f.LocalizaFornecedor(5)
        f.txtSaldoFicha.SelectedItem = "Vencidos"
        ' Vencidos takes both past-due titles, including the paid C, listed C before A, for a
        ' total of 200,00.
        Assert.Equal("C,A", Títulos(f))
        Assert.Equal("200,00", f.LblSaldo.Text)
        f.txtSaldoFicha.SelectedItem = "À Vencer"
        Assert.Equal("B", Títulos(f))
        f.txtSaldoFicha.SelectedItem = "Pagos"
        Assert.Equal("C", Títulos(f))
        Assert.Equal("100,00", f.LblSaldo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub MostraAsNotasDeEntrada()
        Dim f = Abrir()
        f.LocalizaFornecedor(5)
        Assert.Equal("123", f.DataNotaFiscal.Rows(0).Cells(0).Value)
        Assert.Equal("250,00", f.DataNotaFiscal.Rows(0).Cells("Valor").Value)
        f.LocalizaFornecedor(3)
        ' Supplier 3 has no entries, so only the new-row placeholder may remain.
        Assert.False(f.DataNotaFiscal.Rows.Cast(Of DataGridViewRow).Any(Function(r) Not r.IsNewRow))
        f.Close()
    End Sub

    <Fact>
    Public Sub AbreOsCódigosOriginais()
        Dim f = Abrir()
        File.Delete(Dados.Pasta & "codorigfor.ex")
        f.CódigoOriginal.PerformClick()
        Assert.Contains("Módulo não encontrado.", Caixas.Textos)
        ' When run, the script creates its own path plus '.iniciado', so that file's presence
        ' proves the button started it.
        File.WriteAllText(Dados.Pasta & "codorigfor.ex", "#!/bin/sh" & vbLf & "touch ""$0.iniciado""" & vbLf)
        Process.Start("chmod", "+x """ & Dados.Pasta & "codorigfor.ex""").WaitForExit()
        ' The marker is removed first, so a leftover from an earlier run cannot pass the check.
        File.Delete(Dados.Pasta & "codorigfor.ex.iniciado")
        f.CódigoOriginal.PerformClick()
        Caixas.Esperar(1000)
        Assert.True(File.Exists(Dados.Pasta & "codorigfor.ex.iniciado"))
        File.Delete(Dados.Pasta & "codorigfor.ex")
        f.Close()
    End Sub
End Class
