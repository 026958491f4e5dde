' Checks that FrmMenu's filters and buttons follow the report chosen in its list, that the
' supplier search and code field cope with a supplier that has only a code, and that the payables
' report still writes its workbook when a second company with no database type is listed. Each
' test opens the form through the shared Abrir, or an inline setup like it, and closes it at the
' end so no form stays in Application.OpenForms.
Imports Xunit

Partial Public Class GeradorRelatorioTests

    Private Sub Escolher(f As FrmMenu, código As String)
        ' FindIndex gives the first entry whose text starts with código, so "05" picks the entry
        ' beginning with "05"; with no match it gives -1, which clears the selection instead of
        ' failing.
        f.ComboRelatório.SelectedIndex = f.ComboRelatório.Items.Cast(Of Object).ToList().FindIndex(Function(x) CStr(x).StartsWith(código))
    End Sub

    ''' <summary>Reports chosen one after another: the brand option and the type list are set up anew; report 05 frees the export button.</summary>
    <Fact>
    Public Sub OsFiltrosSeguemORelatórioEscolhido()
        Dim f = Abrir()
        Escolher(f, "05")
        Escolher(f, "09")
        Assert.True(f.CheckMarca.Enabled)
        ' Going 22, 02, 22 builds the type list for report 22 twice; four items rather than eight
        ' shows the list is emptied before it is filled again.
        Escolher(f, "22")
        Escolher(f, "02")
        Escolher(f, "22")
        Assert.Equal(4, f.ComboTipoRelatório.Items.Count)
        ' The button is turned on by hand so the click below goes through whatever state report 22
        ' left; the asserts then show report 05 only answers with a notice and keeps the button
        ' usable.
        f.ButtonExcel.Enabled = True
        Escolher(f, "05")
        f.ButtonExcel.PerformClick()
        Assert.Contains("Não disponível.", Caixas.Textos)
        Assert.True(f.ButtonExcel.Enabled)
        f.Close()
    End Sub

    ''' <summary>A supplier with no name is picked in the search; Enter on an empty supplier code says it is not found.</summary>
    <Fact>
    Public Sub FornecedorSemRazãoSocial()
        Dim f = Abrir()
        ' Only forn_codigo is set, so the supplier's name column stays null.
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo) values (3)")
        Dim erro As Exception = Nothing
        ' Runs for each form opened during the click. An exception is kept and the search form is
        ' closed, so the click returns and the test fails on the assert instead of hanging.
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x IsNot ExplorarFornecedores Then Return
                             Try
                                 Dim grade = Partes.Controle(Of DataGridView)(x, "DataGridView1")
                                 grade.CurrentCell = grade.Rows(0).Cells(0)
                                 Partes.Chamar(x, "DataGridView1_DoubleClick", grade, EventArgs.Empty)
                             Catch ex As Exception
                                 erro = ex
                                 x.Close()
                             End Try
                         End Sub
        f.Button6.PerformClick()
        Assert.Null(erro)
        Assert.Equal("3", f.txtCodFor.Text)
        f.txtCodFor.Text = ""
        ' The Enter handler is called directly, with an empty code in the box.
        Partes.Chamar(f, "txtCodFor_KeyDown", f.txtCodFor, New KeyEventArgs(Keys.Enter))
        Assert.Contains("Fornecedor não encontrado.", Caixas.Textos)
        f.Close()
    End Sub

    ''' <summary>An Access company in the list is no branch of the payables report, which still comes out.</summary>
    <Fact>
    Public Sub ContasAPagarComUmaEmpresaAccess()
        Fechar()
        ' Company 1 becomes a SQL company on localhost, while company 2 is inserted without
        ' TipoBcoDados, so the list holds one company of each kind.
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', Servidor='localhost' where código='1'")
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, NomeDoBanco, ativo) values ('2', 'LOJA 2 LTDA', 'LOJA 2', 'emp02', 'S')")
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao) values (3, 'PAPELARIA BETA')")
        Dados.Consultar("emp01.mdb", "insert into documentos (documento, descrição) values ('1', 'BOLETO')")
        Dados.Consultar("emp01.mdb", "insert into pagamento (numerotitulo, idfornecedor, tipo, emissao, vencimento, valor) values ('NF-1', 3, 1, ?, ?, 150)", New Date(2026, 1, 5), New Date(2026, 1, 15))
        ' Removing the output folder lets Single below find only the workbook this click wrote.
        If IO.Directory.Exists(Pasta) Then IO.Directory.Delete(Pasta, True)
        Caixas.Responder()
        Dim f = Partes.Formulário(Of FrmMenu)()
        f.Show()
        f.DataInicial.Value = New Date(2026, 1, 1)
        f.DataFinal.Value = New Date(2026, 1, 31)
        Escolher(f, "22")
        f.ComboTipoRelatório.SelectedIndex = 0
        f.ButtonExcel.PerformClick()
        Assert.Contains("PAPELARIA BETA", Planilha(IO.Directory.GetFiles(Pasta, "Pagamentos_Filial*.xlsx").Single()))
        f.Close()
    End Sub
End Class
