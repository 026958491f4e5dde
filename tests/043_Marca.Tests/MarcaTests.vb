' Drives the Marca list form and its CadMarca dialog against a freshly created emp01.mdb seeded
' with the brand ACME. It checks that new, repeated and altered brands reach both the table and
' the grid, and that a new brand is also written to a branch's database when the ini asks for it.
' Each test opens the list through Abrir, sets the dialog hook with Dialogo before clicking the
' list button that opens the dialog, and closes the list; Dispose then disposes the dialog kept in
' My.Forms.
Imports System.IO
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class MarcaTests
    Implements IDisposable

    ' The dialog closes and stays in My.Forms, owned by its list: it goes when the test ends.
    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of Marca.CadMarca)().Dispose()
    End Sub

    ' The list form as the program runs it: My.Forms.Marca, the instance CadMarca refreshes.
    Private Function Abrir() As Form
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of Marca.Marca)()
        lista.Show()
        Caixas.Esperar()
        Return lista
    End Function

    Private Shared Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    ' Drives the CadMarca dialog: types the brand and presses the button.
    Private Shared Sub Dialogo(texto As String, botão As String)
        Caixas.AoAbrir = Sub(f)
                             ' The hook fires for any opened form; only the CadMarca dialog is
                             ' handled.
                             If Not TypeOf f Is Marca.CadMarca Then Return
                             Partes.Controle(Of TextBox)(f, "txtCadMarca").Text = texto
                             Partes.Controle(Of Button)(f, botão).PerformClick()
                             ' The button may already have closed the dialog, so Close is called
                             ' only on one still open.
                             If Not f.IsDisposed Then f.Close()
                         End Sub
    End Sub

    Public Sub New()
        Dados.Criar()
        ' xUnit builds a new instance for each test, so every test starts from newly created data
        ' holding only ACME.
        Dados.Consultar("emp01.mdb", "insert into Marca (Marca) values ('ACME')")
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaDoRegistroELista()
        Dim lista = Abrir()
        Assert.Equal(1, Grade(lista).Rows.Count)
        Assert.Equal("ACME", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub CadastraMarca()
        Dim lista = Abrir()
        Dialogo("NOVA", "btSalvar")
        ' The hook is set first because the dialog opens inside this click.
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Marca where Marca='NOVA'")))
        ' ACME plus NOVA gives 2 rows, and OUTRA gives 3, so the grid is reloaded after each save.
        Assert.Equal(2, Grade(lista).Rows.Count)
        Dialogo("OUTRA", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(3, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub RecusaMarcaRepetida()
        Dim lista = Abrir()
        Dialogo("ACME", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        ' The repeat is refused with a message and the table still holds only ACME.
        Assert.Contains("Marca já cadastrada.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Marca")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraMarca()
        Dim lista = Abrir()
        Dialogo("NOVA", "btAtualizar")
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        ' Altering replaces the only brand instead of adding a row.
        Assert.Equal("NOVA", Dados.Consultar("emp01.mdb", "select Marca from Marca"))
        Assert.Equal("NOVA", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub ReplicaNasFiliais()
        ' emp02.mdb starts as a copy of emp01, so it has the same tables and also holds ACME.
        File.Copy(Path.Combine(Dados.Pasta, "emp01.mdb"), Path.Combine(Dados.Pasta, "emp02.mdb"))
        ' A second company is registered whose BancoDeDados is the copy's full path.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, BancoDeDados) values ('2', 'FILIAL', ?)", Path.Combine(Dados.Pasta, "emp02.mdb"))
        ' The ini is rewritten with only AtualizarLojas=S under [Produtos], the setting this test
        ' expects to spread a new brand to every company.
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[Produtos]" & vbCrLf & "AtualizarLojas=S" & vbCrLf)
        Dim lista = Abrir()
        Dialogo("REDE", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from Marca where Marca='REDE'")))
        ' The brand saved from company 1's list must also be in the branch's database.
        Assert.Equal(1, CInt(Dados.Consultar("emp02.mdb", "select count(*) from Marca where Marca='REDE'")))
        lista.Close()
    End Sub

End Class
