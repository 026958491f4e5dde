' Lists every vendedores row in a read-only grid sorted by nome. A double click writes the chosen
' code into CadastrodeFuncionarios.txtcodigo, calls LocalizaFuncionario with it, then closes this
' window.
Imports System.Data.OleDb

''' <summary>
''' The employee browser that ExplorarTransp / F5 opens: lists vendedores, and a double click on a row loads that
''' employee into CadastrodeFuncionarios through LocalizaFuncionario.
''' </summary>
Public Class ProcuradeFuncionarios
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}

    Public Sub New()
        Text = "Procura de Funcionários"
        Size = New Size(700, 400)
        Controls.Add(DataGridView1)
    End Sub

    Private Sub ProcuradeFuncionarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Tabela As New DataTable
        Dim Adaptador As New OleDbDataAdapter("select código, nome, nomecompleto, cargo, Telefone, cidade, estado from vendedores order by nome", New OleDbConnection(ConnectionString))
        ' Fill opens and closes the connection itself, so none stays open after loading.
        Adaptador.Fill(Tabela)
        DataGridView1.DataSource = Tabela
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' RowIndex -1 is the header row, which has no código cell to read.
        If e.RowIndex < 0 Then Exit Sub
        CadastrodeFuncionarios.txtcodigo.Text = DataGridView1.Rows(e.RowIndex).Cells("código").Value
        CadastrodeFuncionarios.LocalizaFuncionario(CInt(CadastrodeFuncionarios.txtcodigo.Text))
        Close()
    End Sub

End Class
