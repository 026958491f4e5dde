' Lists brands from the Marca table and opens the CadMarca dialog to add or edit one. On load it
' takes the company and user codes from the registry, then defineConnectionString builds the
' connection string from the conexao section of estoque.ini, or falls back to AbreBancoDados,
' which reads the company's Access file path from empresa.mdb. CarregaGrid needs that string, so
' it runs last. All state lives in MarcaModulo's public fields.
Imports System.Data.OleDb

Public Class Marca

    Private Sub Marca_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' CInt fails on the empty default, so a missing company setting lands in the Catch,
            ' shows the message and ends the program.
            CódigoDaEmpresa = CInt(GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", ""))
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        Call defineConnectionString()

        'efetuar Conexao com Banco de Dados e Carregar Grid...
        Call CarregaGrid()

    End Sub

    Sub defineConnectionString()

        ' Each key is read from estoque.ini with its own buffer size and trimmed.
        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        ' Without a server the type is cleared, so the Access branch is taken even when the ini
        ' names SQL.
        If Trim(Servidor) = "" Then
            TipoBcoDados = ""
        End If

        ' A prefix test: any type beginning with SQL selects SQL Server. The password is used
        ' exactly as read from the ini, without CripSenha.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor & ""
        Else
            Call AbreBancoDados()
        End If

    End Sub

    Sub AbreBancoDados()

        Dim Conexao_local As New OleDbConnection(ConnectionStringEmpresa)

        ' OleDb binds the ? placeholder by position; the parameter name below is only a label.
        MySql = " select * from empresa where código=?"
        cmd = New OleDbCommand(MySql, Conexao_local)
        cmd.Parameters.AddWithValue("código", CódigoDaEmpresa)

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader; the Finally closes it in every
            ' case anyway.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                BancoDeDados = MyDR.Item("BancoDeDados")
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Else
                ' Here and in the Catch only a message is shown, so ConnectionString keeps
                ' whatever value it had before.
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch MyerError As Exception
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao_local.Close()
        End Try

    End Sub

    Public Sub CarregaGrid()

        ' Fill opens and closes the connection on its own; clearing Conexao later only drops the
        ' reference.
        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select código as Código, Marca from Marca "

        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        da.Fill(ds, "Marca")

        DataGridView1.DataSource = ds.Tables("Marca")
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(1).Width = 332

        Conexao = Nothing

    End Sub

    Private Sub btAlterar_Click(sender As System.Object, e As System.EventArgs) Handles btAlterar.Click

        ' Without rows there is no current row to load, so only a notice is shown.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Marca.", MsgBoxStyle.Information, "Garmevio")
        Else
            'CARREGA REGISTRO NA TELA DE CADASTRO...
            CadMarca.btAtualizar.Visible = True
            CadMarca.btSalvar.Visible = False

            CadMarca.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
            CadMarca.txtCadMarca.Text = DataGridView1.CurrentRow.Cells(1).Value
            ' The trimmed original brand name is left in the shared ComparaMarca before the dialog
            ' opens.
            ComparaMarca = Trim(CadMarca.txtCadMarca.Text)

            CadMarca.ShowDialog()
        End If

    End Sub

    Private Sub btIncluir_Click(sender As System.Object, e As System.EventArgs) Handles btIncluir.Click

        'EXIBE O BOTAO SALVAR
        CadMarca.btSalvar.Visible = True
        CadMarca.btAtualizar.Visible = False
        ' Both fields are cleared so values from an earlier edit do not carry into the new record.
        CadMarca.txtCadMarca.Text = ""
        CadMarca.txtCodigo.Text = ""

        CadMarca.ShowDialog()
    End Sub

End Class
