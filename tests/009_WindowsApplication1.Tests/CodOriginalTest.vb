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
                                 linhas.Add(p.DataGridView1.Rows.Count)
                                 p.txtdescricao.Text = "d'avila"
                                 linhas.Add(p.DataGridView1.Rows.Count)
                                 Partes.Chamar(p, "DataGridView1_DoubleClick")
                             End If
                         End Sub
        f.btProcurar.PerformClick()
        Assert.Equal({3, 1}, linhas)
        Assert.Equal(("3", "BETA D'AVILA"), (f.txtcodigo.Text, f.txtcliente.Text))
        Assert.Empty(Caixas.Textos)
        f.Close()
    End Sub
End Class
