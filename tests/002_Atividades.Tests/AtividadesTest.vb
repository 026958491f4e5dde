' Tests the activity register, a form that lists the company's activities and adds, edits, deletes
' and prints them. Abrir rebuilds the databases with the single activity ATACADO and shows the
' form. Each fact drives the form's buttons, and through Caixas.AoAbrir the CadAtividade edit
' form, then checks the messages in Caixas.Textos and the rows of the atividade table.
Imports Xunit
Imports Atividades

<Collection("Serial")>
Public Class AtividadesTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As Atividades.Atividades
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into atividade (Atividade) values ('ATACADO')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Atividades.Atividades)()
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' The default filter 1=1 is always true, so Contar() counts every activity.
    ''' </summary>
    Private Function Contar(Optional filtro As String = "1=1") As Long
        Return CLng(Dados.Consultar("emp01.mdb", "select count(*) from atividade where " & filtro))
    End Function

    <Fact>
    Public Sub ListaAsAtividadesDaEmpresa()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal("ATACADO", f.DataGridView1.Rows(0).Cells(1).Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub SemAEmpresaSóAvisa()
        Dados.Criar()
        ' The empresa table is emptied and ConnectionString is cleared, so the form cannot read
        ' the company when it loads.
        Dados.Consultar("empresa.mdb", "delete from empresa")
        Caixas.Responder()
        ConnectionString = ""
        Dim erros As New List(Of Exception)
        ' Exceptions escaping a Windows Forms handler on the UI thread raise
        ' Application.ThreadException. Collecting them shows that the failure ends in a message
        ' and not in an unhandled error.
        Dim anotar As Threading.ThreadExceptionEventHandler = Sub(o, a) erros.Add(a.Exception)
        AddHandler Application.ThreadException, anotar
        Dim f = Partes.Formulário(Of Atividades.Atividades)()
        f.Show()
        ' The handler is removed right after Show, so nothing later is recorded here.
        RemoveHandler Application.ThreadException, anotar
        Assert.Contains("Erro Durante Leitura do Arquivo Empresa.mdb.", Caixas.Textos)
        Assert.Empty(erros)
        f.Close()
    End Sub

    <Fact>
    Public Sub IncluiUmaAtividade()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is CadAtividade Then
                                 DirectCast(c, CadAtividade).txtCadAtividade.Text = "VAREJO"
                                 DirectCast(c, CadAtividade).btSalvar.PerformClick()
                             End If
                         End Sub
        f.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, Contar("Atividade='VAREJO'"))
        ' Rows are counted without the grid's new-row placeholder: ATACADO plus VAREJO gives 2.
        Assert.Equal(2, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraUmaAtividade()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is CadAtividade Then
                                 DirectCast(c, CadAtividade).txtCadAtividade.Text = "ATACADISTA"
                                 DirectCast(c, CadAtividade).btAtualizar.PerformClick()
                             End If
                         End Sub
        f.btAlterar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        ' ATACADO was the first and only row, so it is expected under Código 1.
        Assert.Equal("ATACADISTA", Dados.Consultar("emp01.mdb", "select Atividade from atividade where Código=1"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AtividadeRepetidaNãoGrava()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is CadAtividade Then
                                 DirectCast(c, CadAtividade).txtCadAtividade.Text = "ATACADO"
                                 DirectCast(c, CadAtividade).btSalvar.PerformClick()
                                 ' The refused save leaves the edit form open, so it is closed
                                 ' here.
                                 c.Close()
                             End If
                         End Sub
        f.btIncluir.PerformClick()
        Assert.Contains("Atividade Já Cadastrada.", Caixas.Textos)
        Assert.Equal(1L, Contar())
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiSóSemFornecedor()
        Dim f = Abrir()
        ' forn_ramo '1' ties the supplier to activity 1, which blocks the first delete. Once the
        ' supplier is removed, the second delete goes through.
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao, forn_ramo) values (1, 'X', '1')")
        f.btExcluir.PerformClick()
        Assert.Contains("Esta Atividade Possui Dados Cadastrados em Fornecedores, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1L, Contar())
        Dados.Consultar("emp01.mdb", "delete from fornecedores")
        f.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, Contar())
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeAListaComAEmpresa()
        Dim f = Abrir()
        Dim previa As Boolean = False
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is PrintPreviewDialog Then
                                 ' The pause lets the preview finish before it is closed.
                                 Caixas.Esperar(500)
                                 previa = True
                                 c.Close()
                             ElseIf c IsNot f Then
                                 c.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.btImrimir.PerformClick()
        Assert.True(previa)
        ' The report globals are expected to hold the title and the company name read from
        ' empresa.mdb.
        Assert.Equal("Lista de Atividades", RelatorioTitulo)
        Assert.Equal(Dados.Consultar("empresa.mdb", "select Empresa from empresa where código='1'"), EmpresaRPT)
        f.Close()
    End Sub
End Class
