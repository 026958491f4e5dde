' Exercises the customer search behind the client original-code screen. Abrir seeds three clients
' and shows the screen. Each test answers the ProcuraCliente window through a Caixas.AoAbrir
' callback that filters the grid and double-clicks to return the chosen client. One test removes
' empresa.mdb to check that a failed read closes the search and reports an error.
Imports Xunit
Imports WindowsApplication1

<Collection("Serial")>
Public Class CodOriginalTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Function Abrir() As CodigoOriginaldoCliente
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial) values (1, 'ZETA COMERCIO'), (2, 'ALFA LTDA'), (3, 'BETA D''AVILA')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of CodigoOriginaldoCliente)()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub ProcuraEDevolveOClienteEscolhido()
        Dim f = Abrir()
        Dim linhas As New List(Of Integer)
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is ProcuraCliente Then
                                 Dim p = DirectCast(c, ProcuraCliente)
                                 ' The window opens with all three clients. Typing "d'avila"
                                 ' leaves one, so the filter has to ignore case and cope with the
                                 ' apostrophe.
                                 linhas.Add(p.DataGridView1.Rows.Count)
                                 p.txtdescricao.Text = "d'avila"
                                 linhas.Add(p.DataGridView1.Rows.Count)
                                 ' This handler is called without event arguments. It must put
                                 ' code 3 and the name with the apostrophe back on the screen
                                 ' without raising any message.
                                 Partes.Chamar(p, "DataGridView1_DoubleClick")
                             End If
                         End Sub
        f.btProcurar.PerformClick()
        Assert.Equal({3, 1}, linhas)
        Assert.Equal(("3", "BETA D'AVILA"), (f.txtcodigo.Text, f.txtcliente.Text))
        Assert.Empty(Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ProcuraComColchetesNoNome()
        Dim f = Abrir()
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial) values (4, 'CASA [CENTRO]')")
        Dim linhas As New List(Of Integer)
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is ProcuraCliente Then
                                 Dim p = DirectCast(c, ProcuraCliente)
                                 Try
                                     ' The brackets in the typed text are matched literally, so
                                     ' one row remains and is returned. An exception records -1
                                     ' and closes the window so the click can return.
                                     p.txtdescricao.Text = "[centro]"
                                     linhas.Add(p.DataGridView1.Rows.Count)
                                     Partes.Chamar(p, "DataGridView1_DoubleClick")
                                 Catch ex As Exception
                                     linhas.Add(-1)
                                     p.Close()
                                 End Try
                             End If
                         End Sub
        f.btProcurar.PerformClick()
        Assert.Equal({1}, linhas)
        Assert.Equal(("4", "CASA [CENTRO]"), (f.txtcodigo.Text, f.txtcliente.Text))
        f.Close()
    End Sub

    <Fact>
    Public Sub SemEmpresaMdbAProcuraFecha()
        Dim f = Abrir()
        ' Deleting empresa.mdb and clearing the connection string forces the search to fail when
        ' it reads the client table.
        IO.File.Delete(Dados.Pasta & "empresa.mdb")
        Module1.ConnectionString = Nothing
        Dim vista As Boolean = False
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is ProcuraCliente Then
                                 ' After 1.5 s the timer checks whether the search window is still
                                 ' showing. If it is, vista is set and the window is closed so the
                                 ' test cannot hang. The test expects the window to have closed
                                 ' itself before then.
                                 Dim t As New Timer With {.Interval = 1500}
                                 AddHandler t.Tick, Sub()
                                                        t.Stop()
                                                        If c.Visible Then vista = True : c.Close()
                                                    End Sub
                                 t.Start()
                             End If
                         End Sub
        f.btProcurar.PerformClick()
        Assert.False(vista)
        Assert.Contains("Erro Durante Leitura da Tabela Clientes.", Caixas.Textos)
        f.Close()
    End Sub
End Class
