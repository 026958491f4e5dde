' Lists the records of the localização table in a grid and opens the CadLocal dialog to add or
' edit one. On load it reads the company code from the registry and resolves that company through
' BLL.Empresa into a SQL Server or Access connection string held in LocalModulo. Only then does it
' fill the grid, so AbreBancoDados must run before CarregaGrid. Both buttons set CadLocal's
' buttons and fields before showing it modally.
Imports System.Data.OleDb

Public Class Local

    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As New Model.Empresa

    Private Sub Local_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' GetSetting reads the per-user VB application settings; a missing value gives the
            ' empty default, not an exception.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        AbreBancoDados()
        CarregaGrid()

    End Sub

    Sub AbreBancoDados()

        ' Nothing here means no company row matched the code or the lookup failed; either way the
        ' program ends at once through End.
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
            End
        End If

        ' Only the exact value SQL selects SQL Server; anything else, including empty, falls to
        ' the Access file named in BancoDeDados. The stored password goes through CripSenha first,
        ' and Connect Timeout is 900 seconds.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
        Else
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & EMpresas.BancoDeDados & ";User Id=admin;Password=;"
        End If

    End Sub

    Sub CarregaGrid()

        ' Fill opens the closed connection itself and closes it again, so there is no explicit
        ' Open or Close; clearing Conexao afterwards only drops the reference.
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select Código, descrição  from localização "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "localização")

        DataGridView1.DataSource = ds.Tables("localização")
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' The widths assume the two selected columns, code first and description second.
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(1).Width = 520
        Conexao = Nothing

    End Sub

    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        ' With no rows there is no current row to copy, so the dialog is not opened.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Localização.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        ' Atualizar shown and Salvar hidden is the edit setup; btIncluir sets the opposite pair.
        CadLocal.btAtualizar.Visible = True
        CadLocal.btSalvar.Visible = False
        CadLocal.txtcódigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadLocal.txtCadLinha.Text = DataGridView1.CurrentRow.Cells(1).Value
        ' The trimmed original description goes into the shared ComparaLinha before the modal
        ' dialog runs.
        ComparaLinha = Trim(CadLocal.txtCadLinha.Text)
        CadLocal.ShowDialog()
    End Sub

    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        CadLocal.btSalvar.Visible = True
        CadLocal.btAtualizar.Visible = False
        ' Only the description is cleared for a new record.
        CadLocal.txtCadLinha.Text = ""
        CadLocal.ShowDialog()
    End Sub

End Class
