' Form start-up reads the company and user codes from the registry, uses empresa.mdb to find the
' company's own database, and opens the shared Conexao on it. The user then lists one state's NCM
' rules in the grid and opens IncluirNCM to add a rule or change the selected one. AbreBancoDados
' must finish before anything uses ConnectionString.
Imports System.Data.OleDb

Public Class ImportarDados

    Private Sub ImportarDados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetSetting reads the program's registry settings and falls back to "" when the key is
        ' absent.
        CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        ArquivoIni = App_Path() & "estoque.ini"
        ' This has to run before the connection below, because it is what fills ConnectionString.
        AbreBancoDados()
        ' IncluirNCM runs its commands on this connection, so it stays open while the program runs.
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
    End Sub

    ''' <summary>
    ''' Points ConnectionString at the company's own database, named in empresa.mdb.
    ''' </summary>
    Sub AbreBancoDados()
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand("select * from empresa where código=?", ConexaoEmpresa)
        ' Val turns the code text into a number; an empty or non-numeric code gives 0, which
        ' normally matches no row and leads to the message below.
        cmd.Parameters.AddWithValue("?", Val(CódigoDaEmpresa))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' The BancoDeDados column is used as the full Data Source path of the company
                ' database.
                BancoDeDados = MyDR("BancoDeDados")
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the state's NCM rules; IncluirNCM runs it when it goes back.
    ''' </summary>
    Friend Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Mysql = "select Estado, NCM, Nacional, Importada, CFOP, CSON, Protocolo, MVA, ipi from synezapro where estado = ? order by NCM"
        da = New OleDbDataAdapter(Mysql, ConnectionString)
        ' The state text is trimmed before it is bound, so " SP " matches "SP".
        da.SelectCommand.Parameters.AddWithValue("?", Trim(txtEstado.Text))
        dt = New DataTable
        da.Fill(dt)
        ' Grid column order follows the select list, and btAlterar reads the cells by these
        ' positions.
        DataGridView1.DataSource = dt
    End Sub

    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        ' ws_opção is set before the modal dialog opens, so the mode is already in place when
        ' IncluirNCM starts.
        ws_opção = "Incluir"
        ' For a new rule, only the state is filled in ahead of time.
        IncluirNCM.txtEstado.Text = Trim(txtEstado.Text)
        IncluirNCM.ShowDialog()
    End Sub

    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        ' With an empty grid there is no current row, and nothing is opened.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ws_opção = "Alterar"
        With DataGridView1.CurrentRow
            ' Cell indexes 0 to 8 follow the select order Estado … ipi; appending "" turns DBNull
            ' or Nothing into an empty string.
            IncluirNCM.txtEstado.Text = .Cells(0).Value & ""
            IncluirNCM.TxtNCM.Text = .Cells(1).Value & ""
            IncluirNCM.TxtNacional.Text = .Cells(2).Value & ""
            IncluirNCM.TxtImportada.Text = .Cells(3).Value & ""
            IncluirNCM.TxtCFOP.Text = .Cells(4).Value & ""
            ' The CSON column goes into TxtCSOSN.
            IncluirNCM.TxtCSOSN.Text = .Cells(5).Value & ""
            IncluirNCM.TxtProtocolo.Text = .Cells(6).Value & ""
            IncluirNCM.txtMVA.Text = .Cells(7).Value & ""
            IncluirNCM.txtPercIPI.Text = .Cells(8).Value & ""
        End With
        IncluirNCM.ShowDialog()
    End Sub
End Class
