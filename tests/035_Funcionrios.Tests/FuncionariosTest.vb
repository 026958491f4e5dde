Imports Xunit

<Collection("Serial")>
Public Class FuncionariosTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As CadastrodeFuncionarios
        Dados.Criar()
        Caixas.Responder()
        Dim f = Partes.Formulário(Of CadastrodeFuncionarios)()
        f.Show()
        Return f
    End Function

    Private Sub Gravar(codigo As Integer, nome As String)
        ' The ? placeholders are filled in order: code, name, then the name with " DA SILVA"
        ' appended as the full name. Every row gets cargo VENDEDOR and comissão 3.5.
        Dados.Consultar("emp01.mdb", "insert into vendedores (código, nome, nomecompleto, cargo, comissão) values (?, ?, ?, 'VENDEDOR', 3.5)", codigo, nome, nome & " DA SILVA")
    End Sub

    Private Sub Localizar(f As CadastrodeFuncionarios, codigo As Integer)
        ' The Integer is converted to the box's text, and the KeyPress handler then receives
        ' ChrW(13) as if Enter had been pressed.
        f.txtcodigo.Text = codigo
        Partes.Chamar(f, "txtcodigo_KeyPress", f.txtcodigo, New KeyPressEventArgs(ChrW(13)))
    End Sub

    Private Function Valor(sql As String) As Object
        Return Dados.Consultar("emp01.mdb", sql)
    End Function

    <Fact>
    Public Sub AbreNaEmpresa()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        ' Backslashes are turned into forward slashes so that the connection string can be
        ' compared with the data folder path.
        Assert.Contains(Dados.Pasta & "emp01.mdb", FuncionariosModulo.ConnectionString.Replace("\", "/"))
        ' Salvar starts out disabled; nothing has been found or created yet.
        Assert.False(f.Salvar.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub LocalizaPeloCódigo()
        Dim f = Abrir()
        Gravar(2, "JOÃO")
        Localizar(f, 2)
        Assert.Equal("JOÃO DA SILVA", f.txtnomecompleto.Text)
        ' Comissão 3.5 is expected to appear as "3,50", with two decimals and a comma.
        Assert.Equal("3,50", f.txtcomissao.Text)
        Assert.Equal("Editar", FuncionariosModulo.Tela)
        ' Code 9 is not in the table, so the lookup reports that the employee is not registered.
        Localizar(f, 9)
        Assert.Contains("Funcionario Não Cadastrado.", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub CadastraUmFuncionário()
        Dim f = Abrir()
        f.Novo.PerformClick()
        f.txtapelido.Text = "MARIA"
        f.txtnomecompleto.Text = "MARIA SOUZA"
        f.txtcomissao.Text = "2,5"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' On the empty table Novo gives code 1. The "2,5" typed into the box is expected to be
        ' stored as 2.5.
        Assert.Equal(2.5, CDbl(Valor("select comissão from vendedores where código=1 and nome='MARIA'")))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraUmFuncionário()
        Dim f = Abrir()
        Gravar(2, "JOÃO")
        Localizar(f, 2)
        f.txtrgcargo.Text = "GERENTE"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal("GERENTE", Valor("select cargo from vendedores where código=2"))
        ' Only cargo was edited, so comissão must still be the 3.5 that Gravar wrote.
        Assert.Equal(3.5, CDbl(Valor("select comissão from vendedores where código=2")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiUmFuncionário()
        Dim f = Abrir()
        Gravar(2, "JOÃO")
        Localizar(f, 2)
        f.Excluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Valor("select count(*) from vendedores")))
        ' After the delete, the code box is enabled again, ready for a new lookup.
        Assert.True(f.txtcodigo.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub LimpaATela()
        Dim f = Abrir()
        Gravar(2, "JOÃO")
        Localizar(f, 2)
        f.Limpar.PerformClick()
        ' The concatenation is empty only when both boxes are empty.
        Assert.Equal("", f.txtnomecompleto.Text & f.txtcodigo.Text)
        Assert.True(f.txtcodigo.Enabled AndAlso Not f.Salvar.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub FormataOTelefone()
        Dim f = Abrir()
        f.txttelefone.Text = "12345678"
        ' The protected OnKeyDown is called with Enter so that the box's key handling runs. Eight
        ' digits, 12345678, are padded with three leading zeros to 00012345678.
        ' EliminaPontoseBarras strips the mask characters before the comparison.
        Partes.Chamar(f.txttelefone, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("00012345678", f.EliminaPontoseBarras(f.txttelefone.Text))
        f.txttelefone.Text = "1234567"
        ' Seven digits fall below the eight-digit minimum and bring the warning.
        Partes.Chamar(f.txttelefone, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Contains("Número de Telefone Incorreto (Menor que 8 Digitos).", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ProcuraEEscolheUmFuncionário()
        Dim f = Abrir()
        Gravar(2, "JOÃO")
        Gravar(5, "ANA")
        f.ExplorarTransp.PerformClick()
        Dim lista = Partes.Formulário(Of ProcuradeFuncionarios)()
        ' The search grid's row 0 is expected to be ANA, code 5, even though JOÃO has the lower
        ' code 2. Choosing it fills the main form.
        Partes.Chamar(lista, "DataGridView1_CellDoubleClick", lista.DataGridView1, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("ANA DA SILVA", f.txtnomecompleto.Text)
        Assert.Equal("5", f.txtcodigo.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeALista()
        Dim f = Abrir()
        Gravar(2, "JOÃO")
        f.btImprimir.PerformClick()
        Dim relatório = Partes.Formulário(Of Imprimir)()
        Assert.True(relatório.Visible)
        ' Mono previews only with a printer installed: the page is drawn here on a bitmap by the same handlers.
        Using g = Graphics.FromImage(New Bitmap(850, 1100))
            ' The handlers are called with Nothing as the sender on a letter page, 850×1100, that
            ' has one-inch margins.
            Dim página As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            Partes.Chamar(relatório, "Relatorio_BeginPrint", Nothing, New Printing.PrintEventArgs())
            Partes.Chamar(relatório, "Relatorio_PrintPage", Nothing, página)
            Partes.Chamar(relatório, "Relatorio_EndPrint", Nothing, New Printing.PrintEventArgs())
            Assert.False(página.HasMorePages)
        End Using
        ' After one page with HasMorePages false, the report's page counter is expected at 2.
        Assert.Equal(2, CInt(Partes.Membro(relatório, "paginaAtual")))
        relatório.Close()
        f.Close()
    End Sub

    ' --- rules the jobs rest on

    <Fact>
    Public Sub SemNomeNãoGravaENovoTomaOPróximoCódigo()
        Dim f = Abrir()
        Gravar(7, "JOÃO")
        ' With code 7 stored, Novo is expected to prepare code 8. The empty save is refused and
        ' leaves the count at 1, and PEDRO is then saved at 8.
        f.Novo.PerformClick()
        f.Salvar.PerformClick()
        Assert.Contains("Campo Não Preenchido.", Caixas.Textos)
        Assert.Equal(1L, CLng(Valor("select count(*) from vendedores")))
        f.txtapelido.Text = "PEDRO"
        f.Salvar.PerformClick()
        Assert.Equal("PEDRO", Valor("select nome from vendedores where código=8"))
        f.Close()
    End Sub
End Class
