' Drives the Local list form and its CadLocal dialog against a freshly created emp01.mdb seeded
' with one location. It checks that including, refusing a repeated and altering a location reach
' both the table and the grid. Each test opens the list through Abrir, sets the dialog hook with
' Dialogo before clicking the list button that opens the dialog, and closes the list; Dispose then
' disposes the dialog instance kept in My.Forms.
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class LocalTests
    Implements IDisposable

    ' The dialog closes and stays in My.Forms, owned by its list: it goes when the test ends.
    Public Sub Dispose() Implements IDisposable.Dispose
        Partes.Formulário(Of Local.CadLocal)().Dispose()
    End Sub

    Private Function Abrir() As Form
        Caixas.Responder()
        Dim lista = Partes.Formulário(Of Local.Local)()
        lista.Show()
        Caixas.Esperar()
        Return lista
    End Function

    Private Shared Function Grade(lista As Form) As DataGridView
        Return Partes.Controle(Of DataGridView)(lista, "DataGridView1")
    End Function

    ' Drives the CadLocal dialog: types the description and presses the button.
    Private Shared Sub Dialogo(texto As String, botão As String)
        Caixas.AoAbrir = Sub(f)
                             ' The hook fires for any opened form; only the CadLocal dialog is
                             ' handled.
                             If Not TypeOf f Is Local.CadLocal Then Return
                             Partes.Controle(Of TextBox)(f, "txtCadLinha").Text = texto
                             Partes.Controle(Of Button)(f, botão).PerformClick()
                             ' The button may already have closed the dialog, so Close is called
                             ' only on one still open.
                             If Not f.IsDisposed Then f.Close()
                         End Sub
    End Sub

    Public Sub New()
        Dados.Criar()
        ' xUnit builds a new instance for each test, so every test starts from newly created data
        ' holding only PRATELEIRA A.
        Dados.Consultar("emp01.mdb", "insert into localização (descrição) values ('PRATELEIRA A')")
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaDoRegistroELista()
        Dim lista = Abrir()
        ' The grid starts with exactly the seeded row; Cells(1) holds its description.
        Assert.Equal(1, Grade(lista).Rows.Count)
        Assert.Equal("PRATELEIRA A", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

    <Fact>
    Public Sub EmpresaSemBancoDeDadosUsaEmp01DaPasta()
        ' With BancoDeDados null the form still lists the seeded row from emp01.mdb in the folder.
        Dados.Consultar("empresa.mdb", "update empresa set BancoDeDados = null")
        Dim lista = Abrir()
        Assert.Equal(1, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub IncluiLocal()
        Dim lista = Abrir()
        ' The hook is set before clicking btIncluir because the dialog opens inside that click.
        Dialogo("GAVETA", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from localização where descrição='GAVETA'")))
        ' One seeded row plus GAVETA gives 2 rows, and PRATELEIRA B gives 3, so the grid is
        ' reloaded after each save.
        Assert.Equal(2, Grade(lista).Rows.Count)
        Dialogo("PRATELEIRA B", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Equal(3, Grade(lista).Rows.Count)
        lista.Close()
    End Sub

    <Fact>
    Public Sub RecusaLocalRepetido()
        Dim lista = Abrir()
        Dialogo("PRATELEIRA A", "btSalvar")
        Partes.Controle(Of Button)(lista, "btIncluir").PerformClick()
        Assert.Contains("Local Já Cadastrado.", Caixas.Textos)
        ' The repeat is refused with a message and the table still holds only the seeded row.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from localização")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub AlteraLocal()
        Dim lista = Abrir()
        Dialogo("PRATELEIRA B", "btAtualizar")
        Partes.Controle(Of Button)(lista, "btAlterar").PerformClick()
        ' Altering replaces the description of the only row instead of adding one.
        Assert.Equal("PRATELEIRA B", Dados.Consultar("emp01.mdb", "select descrição from localização"))
        Assert.Equal("PRATELEIRA B", Grade(lista).Rows(0).Cells(1).Value)
        lista.Close()
    End Sub

End Class
