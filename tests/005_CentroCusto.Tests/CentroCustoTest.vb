Imports Xunit
Imports CentroCusto

''' <summary>
''' Tests in the "Serial" collection never run in parallel, and all of them rewrite the same
''' emp01.mdb.
''' </summary>
<Collection("Serial")>
Public Class CentroCustoTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' The seeded code 10 is the only row, so tests can rely on it sitting at grid row 0 and on
    ''' counts starting at one.
    ''' </summary>
    Private Function Abrir() As CentroCusto.CentroCusto
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into [Centro de Custo] (Código, Descrição) values (10, 'ADMINISTRATIVO')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of CentroCusto.CentroCusto)()
        f.Show()
        Return f
    End Function

    Private Sub Preencher(codigo As String, descricao As String, atualizar As Boolean)
        ' The handler must be set before the click that opens the dialog. Sair is pressed only
        ' when saving or updating has not already disposed the dialog.
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is CadCentroCusto Then
                                 Dim cad = DirectCast(c, CadCentroCusto)
                                 cad.txtCodigo.Text = codigo
                                 cad.txtCadCentroCusto.Text = descricao
                                 If atualizar Then cad.btAtualizar.PerformClick() Else cad.btSalvar.PerformClick()
                                 If Not cad.IsDisposed Then cad.btSair.PerformClick()
                             End If
                         End Sub
    End Sub

    ''' <summary>
    ''' The filter is pasted into the SQL as is, and the default 1=1 counts every row.
    ''' </summary>
    Private Function Contar(Optional filtro As String = "1=1") As Long
        Return CLng(Dados.Consultar("emp01.mdb", "select count(*) from [Centro de Custo] where " & filtro))
    End Function

    <Fact>
    Public Sub ListaOsCentrosDeCusto()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal("ADMINISTRATIVO", f.DataGridView1.Rows(0).Cells(1).Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub IncluiUmCentroDeCusto()
        Dim f = Abrir()
        Preencher("20", "VENDAS", False)
        f.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, Contar("Código=20 and Descrição='VENDAS'"))
        ' Two rows: the seeded code 10 plus the new code 20.
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraADescriçãoDoSelecionado()
        Dim f = Abrir()
        Preencher("10", "ADMINISTRAÇÃO", True)
        f.btAlterar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal("ADMINISTRAÇÃO", Dados.Consultar("emp01.mdb", "select Descrição from [Centro de Custo] where Código=10"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraOCódigoDoSelecionado()
        Dim f = Abrir()
        Preencher("15", "ADMINISTRATIVO", True)
        f.btAlterar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, Contar("Código=15 and Descrição='ADMINISTRATIVO'"))
        ' No row left at code 10 shows that the update renamed the row instead of adding one.
        Assert.Equal(0L, Contar("Código=10"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RecusaCódigoOuDescriçãoRepetidos()
        Dim f = Abrir()
        Preencher("10", "OUTRO", False)
        f.btIncluir.PerformClick()
        Assert.Contains("Código Já Cadastrado.", Caixas.Textos)
        Preencher("30", "ADMINISTRATIVO", False)
        f.btIncluir.PerformClick()
        Assert.Contains("Centro de Custo Já Cadastrado.", Caixas.Textos)
        ' Code 20 is inserted behind the form, and CarregaGrid reloads the grid so that row 1 can
        ' be selected for Alterar. Textos is cleared so the exact-match assertion sees only the
        ' update's message.
        Dados.Consultar("emp01.mdb", "insert into [Centro de Custo] (Código, Descrição) values (20, 'VENDAS')")
        f.CarregaGrid()
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(1).Cells(0)
        Caixas.Textos.Clear()
        Preencher("20", "ADMINISTRATIVO", True)
        f.btAlterar.PerformClick()
        Assert.Equal({"Centro de Custo Já Cadastrado."}, Caixas.Textos)
        Assert.Equal(1L, Contar("Descrição='ADMINISTRATIVO'"))
        f.Close()
    End Sub
End Class
