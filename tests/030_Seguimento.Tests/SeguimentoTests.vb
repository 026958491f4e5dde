' Tests the Seguimento list and its CadSeguimento dialog against a fresh emp01.mdb that holds one
' ATACADO segment with code 5. The shared constructor adjusts the data folder once for the class.
' The instance constructor, which xUnit runs before every test, rebuilds the data. Dispose, run
' after every test, disposes the dialog instance and every open form so that no window carries
' over. Tests drive the dialog through NoCadastro and check codes, messages and grid rows. One
' test switches the part to a server connection by writing estoque.ini.
Imports System.IO
Imports TestSupport
Imports Xunit
Imports Seguimento

<Collection("Serial")>
Public Class SeguimentoTests
    Implements IDisposable

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into Seguimento (Seg_Codigo, Seg_Descrição) values (5, 'ATACADO')")
        Caixas.Responder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of CadSeguimento)().Dispose()
        ' OpenForms is copied to a list first, because disposing a form removes it from that
        ' collection while the loop is still reading it.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ' The list as the program starts it (My.Forms.Seguimento, the instance CadSeguimento refreshes).
    Private Shared Function Abrir() As Global.Seguimento.Seguimento
        Dim lista = Partes.Formulário(Of Global.Seguimento.Seguimento)()
        lista.Show()
        Return lista
    End Function

    Private Shared Function Linhas(lista As Global.Seguimento.Seguimento) As Integer
        ' The new-row placeholder is excluded, so the count equals the number of stored segments.
        Return lista.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Sub NoCadastro(ação As Action(Of CadSeguimento))
        Caixas.AoAbrir = Sub(f)
                             ' The handler ignores every form except CadSeguimento and hands that
                             ' one, typed, to the test's action.
                             If TypeOf f Is CadSeguimento Then ação(DirectCast(f, CadSeguimento))
                         End Sub
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaEListaOsSeguimentos()
        Dim lista = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Equal(1, Linhas(lista))
        Assert.Equal("ATACADO", lista.DataGridView1.Rows(0).Cells("Descrição").Value)
    End Sub

    ' A company code that empresa.mdb doesn't hold: the list says so and opens empty.
    <Fact>
    Public Sub EmpresaNãoCadastradaAvisaEAbreVazia()
        ' Emptying the empresa table leaves no record to match the company code, which leads to
        ' the read error and the empty grid.
        Dados.Consultar("empresa.mdb", "delete from empresa")
        Dim lista = Abrir()
        Assert.Contains("Erro Durante Leitura do Arquivo Empresa.mdb.", Caixas.Textos)
        Assert.Equal(0, Linhas(lista))
    End Sub

    <Fact>
    Public Sub CadastraComOPróximoCódigo()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       f.txtCadSeguimento.Text = "VAREJO"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' With 5 as the only code, VAREJO is expected at code 6. The second insert then expects
        ' INDÚSTRIA at 7.
        Assert.Equal("VAREJO", Dados.Consultar("emp01.mdb", "select Seg_Descrição from Seguimento where Seg_Codigo=6"))
        Assert.Equal(2, Linhas(lista))
        NoCadastro(Sub(f)
                       f.txtCadSeguimento.Text = "INDÚSTRIA"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal("INDÚSTRIA", Dados.Consultar("emp01.mdb", "select Seg_Descrição from Seguimento where Seg_Codigo=7"))
    End Sub

    <Fact>
    Public Sub DescriçãoVaziaOuRepetidaNãoGrava()
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       ' The same dialog receives three clicks in a row. An empty save comes
                       ' first, then ATACADO, which duplicates code 5. Sair closes the dialog. The
                       ' assertion checks the two messages in exactly that order.
                       f.btSalvar.PerformClick()
                       f.txtCadSeguimento.Text = "ATACADO"
                       f.btSalvar.PerformClick()
                       f.btSair.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        Assert.Equal({"Campo Obrigatório Não Preenchido (Descrição).", "Seguimento Já Cadastrado."}, Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Seguimento")))
    End Sub

    <Fact>
    Public Sub AlteraSeguimento()
        ' A second segment, VAREJO with code 7, makes the first rename attempt collide. Only the
        ' later rename to ATACADISTA is expected to be stored, on code 5, the row the dialog
        ' edits.
        Dados.Consultar("emp01.mdb", "insert into Seguimento (Seg_Codigo, Seg_Descrição) values (7, 'VAREJO')")
        Dim lista = Abrir()
        NoCadastro(Sub(f)
                       f.txtCadSeguimento.Text = "VAREJO"
                       f.btAtualizar.PerformClick()
                       f.txtCadSeguimento.Text = "ATACADISTA"
                       f.btAtualizar.PerformClick()
                   End Sub)
        lista.btAlterar.PerformClick()
        Assert.Equal({"Seguimento Já Cadastrado.", "Registro Atualizado Com Sucesso."}, Caixas.Textos)
        Assert.Equal("ATACADISTA", Dados.Consultar("emp01.mdb", "select Seg_Descrição from Seguimento where Seg_Codigo=5"))
        Assert.Equal("ATACADISTA", lista.DataGridView1.Rows(0).Cells("Descrição").Value)
    End Sub

    <Fact>
    Public Sub ExcluiSeguimento()
        Dim lista = Abrir()
        ' Excluir works on the list's current row, which is the only segment when the list opens.
        lista.btExcluir.PerformClick()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Seguimento")))
        Assert.Equal(0, Linhas(lista))
    End Sub

    <Fact>
    Public Sub SeguimentoDeClienteNãoSeExclui()
        ' A client whose seguimento is 5 refers to ATACADO, so the delete must be refused and the
        ' count must stay 1.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, seguimento) values (1, 'CLIENTE', 5)")
        Dim lista = Abrir()
        lista.btExcluir.PerformClick()
        Assert.Contains("Este Seguimento Possui Dados Cadastrados em Clientes, Não Pode Ser Excluído.", Caixas.Textos)
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from Seguimento")))
    End Sub

    ' With a server in estoque.ini [conexao] the part works on SQL Server (here the stand-in's Initial Catalog file),
    ' where the table gives the code.
    <Fact>
    Public Sub ServidorDoEstoqueIniGravaSemCódigo()
        ' The INI lines are written with CRLF endings. NomeDoBanco=emp01 is expected to reach the
        ' connection string as "Initial Catalog=emp01", as the next assertion checks.
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[conexao]" & vbCrLf & "servidor=localhost" & vbCrLf & "NomeDoBanco=emp01" & vbCrLf & "TipoBcoDados=SQL" & vbCrLf)
        Dim lista = Abrir()
        Assert.Contains("Initial Catalog=emp01", SeguimentoModulo.ConnectionString)
        NoCadastro(Sub(f)
                       f.txtCadSeguimento.Text = "VAREJO"
                       f.btSalvar.PerformClick()
                   End Sub)
        lista.btIncluir.PerformClick()
        ' The new row is expected to receive code 6, following the existing 5.
        Assert.Equal(6L, CLng(Dados.Consultar("emp01.mdb", "select Seg_Codigo from Seguimento where Seg_Descrição='VAREJO'")))
        Assert.Equal(2, Linhas(lista))
    End Sub

    ' Mono's preview draws only for an installed printer: the test prints the previewed document's first page itself.
    <Fact>
    Public Sub ImprimeComONomeDaEmpresa()
        Dim lista = Abrir()
        Dim página As Printing.PrintPageEventArgs = Nothing
        Caixas.AoAbrir = Sub(f)
                             If TypeOf f Is PrintPreviewDialog Then
                                 Dim documento = DirectCast(f, PrintPreviewDialog).Document
                                 ' PrintDocument measures in hundredths of an inch, so the
                                 ' 850×1100 bitmap is a letter page. The margin rectangle,
                                 ' starting at 100,100 with size 650×900, leaves a one-inch margin
                                 ' on every side (100+650=750, 100+900=1000).
                                 página = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
                                 ' The protected OnBeginPrint, OnPrintPage and OnEndPrint methods
                                 ' are called by name in the order a real print job uses, so the
                                 ' document's handlers run once for one page.
                                 Partes.Chamar(documento, "OnBeginPrint", New Printing.PrintEventArgs())
                                 Partes.Chamar(documento, "OnPrintPage", página)
                                 Partes.Chamar(documento, "OnEndPrint", New Printing.PrintEventArgs())
                                 f.Close()
                             ElseIf f IsNot lista Then
                                 f.DialogResult = DialogResult.OK
                             End If
                         End Sub
        lista.btImrimir.PerformClick()
        ' HasMorePages is false, so one page is enough. The page counter is expected at 2 after
        ' that page.
        Assert.False(página.HasMorePages)
        Assert.Equal(2, SeguimentoModulo.paginaAtual)
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", SeguimentoModulo.EmpresaRPT)
    End Sub
End Class
