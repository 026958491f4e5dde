' Lists cost centres and opens CadCentroCusto to add or edit one. On load, the company code comes
' from the user's registry settings. Its row in empresa.mdb, beside the executable, gives the path
' of the company database, and the grid is filled only once ConnectionString holds that path. All
' state lives in CentroCustoModulo's shared fields, so AbreBancoDados must run before CarregaGrid.
' The edit dialog finds the row's original values in ComparaCodigo and ComparaCentroCusto.
Imports System.Data.OleDb

Public Class CentroCusto

    Private Sub CentroCusto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Val of a missing or empty setting is 0. Code 0 matches no company, which leaves
        ' ConnectionString unset, so no grid is loaded.
        CódigoDaEmpresa = Val(GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", ""))
        AbreBancoDados()
        If ConnectionString <> "" Then CarregaGrid()
    End Sub

    Sub AbreBancoDados()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;")
        cmd = New OleDbCommand("select * from empresa where código=?", cn)
        cmd.Parameters.AddWithValue("?", CódigoDaEmpresa)
        Try
            cn.Open()
            ' CloseConnection ties cn to the reader. The Finally block still closes cn if opening
            ' or reading throws.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                ' BancoDeDados holds a full file path, which is placed directly into the Jet
                ' connection string.
                BancoDeDados = MyDR("BancoDeDados")
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            cn.Close()
        End Try
    End Sub

    Public Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select Código, descrição as Descrição from [Centro de Custo] "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "CentroCusto")
        ' The widths assume the two columns of the select: code at 80 pixels and description at
        ' 302.
        DataGridView1.DataSource = ds.Tables("CentroCusto")
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.Columns(0).Width = 80
        DataGridView1.Columns(1).Width = 302
    End Sub

    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        ' The same dialog serves both add and edit. Which of btSalvar or btAtualizar is visible
        ' decides the action, and add starts from blank boxes.
        CadCentroCusto.btSalvar.Visible = True
        CadCentroCusto.btAtualizar.Visible = False
        CadCentroCusto.txtCodigo.Text = ""
        CadCentroCusto.txtCadCentroCusto.Text = ""
        CadCentroCusto.ShowDialog()
    End Sub

    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Centro de Custo.", MsgBoxStyle.Information, "Garmevio")
            Return
        End If
        CadCentroCusto.btAtualizar.Visible = True
        CadCentroCusto.btSalvar.Visible = False
        CadCentroCusto.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
        CadCentroCusto.txtCadCentroCusto.Text = DataGridView1.CurrentRow.Cells(1).Value.ToString
        ' The original values are stored trimmed, so the dialog can tell whether the user changed
        ' the code or the name.
        ComparaCodigo = Trim(CadCentroCusto.txtCodigo.Text)
        ComparaCentroCusto = Trim(CadCentroCusto.txtCadCentroCusto.Text)
        CadCentroCusto.ShowDialog()
    End Sub
End Class
